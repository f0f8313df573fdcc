Imports Grooper.Core
Imports Xunit

Public Class ScriptingSessionTests

    <Theory>
    <InlineData("1M8GDM9AXKP042788", True)>
    <InlineData("11111111111111111", True)>
    <InlineData("1M8GDM9A1KP042788", False)>
    <InlineData("", False)>
    Public Sub DataTypeValidatesByVINCheckDigit(Value As String, Expected As Boolean)
        Dim Type As New DataType
        ' Call lets this statement begin with New; Initialize must run first so the script handles
        ' Type's validation event.
        Call New NodeScript.ScriptingSession().Initialize(Type)
        ' Validate raises that event and returns IsValid, which stays False unless a handler sets
        ' it.
        Assert.Equal(Expected, Type.Validate(New DataInstance With {.Value = Value}))
    End Sub

End Class
