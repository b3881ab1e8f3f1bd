''' <summary>
''' Checks that GlobalVariables keeps assigned values and reports changes to subscribers, with
''' Subscribe recording every reported name and value in arrival order for comparison.
''' </summary>
Public Class GlobalVariablesTests
    Private Shared Function Subscribe() As List(Of (String, Object))
        Dim seen As New List(Of (String, Object))
        GlobalVariables.SubscribeToPropertyChanged(Sub(name, value) seen.Add((name, value)))
        Return seen
    End Function

    <Fact>
    Public Sub KeepsTheValues()
        GlobalVariables.TimeString = "09:30"
        GlobalVariables.InvestmentMoney = 12.5
        GlobalVariables.Time = 42
        Assert.Equal("09:30", GlobalVariables.TimeString)
        Assert.Equal(12.5, GlobalVariables.InvestmentMoney)
        Assert.Equal(42, GlobalVariables.Time)
    End Sub

    <Fact>
    Public Sub ReportsChangesButNotTheSameValue()
        Dim seen = Subscribe()
        GlobalVariables.TimeString = "10:15"
        ' The repeated assignment is expected to add nothing, so only one TimeString entry
        ' appears.
        GlobalVariables.TimeString = "10:15"
        GlobalVariables.InvestmentMoney = 1.5
        ' NaN is set twice but expected once, so the repeat must count as unchanged even though
        ' NaN = NaN is False.
        GlobalVariables.InvestmentMoney = Double.NaN
        GlobalVariables.InvestmentMoney = Double.NaN
        Assert.Equal({("TimeString", CObj("10:15")), ("InvestmentMoney", 1.5), ("InvestmentMoney", Double.NaN)}, seen)
    End Sub

    <Fact>
    Public Sub ForceNotifyReportsKnownNamesOnly()
        ' Set before subscribing, so only the forced notification below should record Time,
        ' carrying the current value 7.
        GlobalVariables.Time = 7
        Dim seen = Subscribe()
        GlobalVariables.ForceNotifyPropertyChanged("Time")
        GlobalVariables.ForceNotifyPropertyChanged("")
        GlobalVariables.ForceNotifyPropertyChanged("Unknown")
        Assert.Equal({("Time", CObj(7))}, seen)
    End Sub
End Class
