' Holds three shared values whose setters raise a private PropertyChanged event only when the
' stored value actually changes. Code outside the module can only listen through
' SubscribeToPropertyChanged, because the event is private. ForceNotifyPropertyChanged re-raises
' the event for a named property with its current value.
Imports System.Reflection

Public Module GlobalVariables
Private Delegate Sub PropertyChangedHandler(propertyName As String, propertyValue As Object)
Private Event PropertyChanged As PropertyChangedHandler

Private _TimeString As String = Nothing
Private _InvestmentMoney As Double = 0.0
Private _Time As Integer = 0

''' <summary>
''' Compares with the default equality comparer and writes through ByRef. For Double this means NaN
''' equals NaN, so assigning NaN twice raises only one event.
''' </summary>
Private Function SetIfChanged(Of T)(ByVal newValue As T, ByRef fieldToUpdate As T) As Boolean
    If EqualityComparer(Of T).Default.Equals(newValue, fieldToUpdate) Then Return False ' no change
    fieldToUpdate = newValue
    Return True ' changed
End Function
Public Property TimeString() As String
Get
Return _TimeString
End Get
Set(AVal As String)
    If SetIfChanged(AVal, _TimeString) Then RaiseEvent PropertyChanged("TimeString", AVal)
End Set
End Property
Public Property InvestmentMoney() As Double
Get
Return _InvestmentMoney
End Get
Set(AVal As Double)
    If SetIfChanged(AVal, _InvestmentMoney) Then RaiseEvent PropertyChanged("InvestmentMoney", AVal)
End Set
End Property
Public Property Time() As Integer
Get
Return _Time
End Get
Set(AVal As Integer)
    If SetIfChanged(AVal, _Time) Then RaiseEvent PropertyChanged("Time", AVal)
End Set
End Property

Friend Sub SubscribeToPropertyChanged(callback As Action(Of String, Object))
' Each call adds a new wrapper and nothing removes it, so subscribing the same callback twice
' delivers every change twice.
AddHandler PropertyChanged, New PropertyChangedHandler(Sub(name, value) callback(name, value))
End Sub
Friend Sub ForceNotifyPropertyChanged(propertyName As String)
' The lookup is case-sensitive. An unknown name yields Nothing and raises no event. GetValue takes
' Nothing because the module's properties are static.
Dim prop = GetType(GlobalVariables).GetProperty(propertyName, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
If prop IsNot Nothing Then RaiseEvent PropertyChanged(propertyName, prop.GetValue(Nothing))
End Sub

End Module
