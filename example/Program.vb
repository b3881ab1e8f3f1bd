''' <summary>
''' Demonstrates change notifications: a console subscriber prints each reported name and value
''' while properties are set, repeated and force-notified by name.
''' </summary>
Module Program
    Sub Main()
        GlobalVariables.SubscribeToPropertyChanged(Sub(name, value) Console.WriteLine($"{name} = {value}"))
        GlobalVariables.TimeString = "09:30"
        GlobalVariables.InvestmentMoney = 1000.0
        GlobalVariables.Time = 42
        GlobalVariables.Time = 42 ' unchanged: prints nothing
        GlobalVariables.ForceNotifyPropertyChanged("InvestmentMoney")
        GlobalVariables.ForceNotifyPropertyChanged("Unknown") ' ignored
    End Sub
End Module
