Imports Grooper.Core

''' <summary>
''' Does the host's part: loads the script onto a Data Type and validates each argument.
''' </summary>
Module Program

    Sub Main(Args As String())
        Dim Type As New DataType
        Dim Script As New NodeScript.ScriptingSession
        Script.Initialize(Type)
        For Each Arg In Args
            Console.WriteLine(Arg & If(Type.Validate(New DataInstance With {.Value = Arg}), " valid", " invalid"))
        Next
        Script.Uninitialize()
    End Sub

End Module
