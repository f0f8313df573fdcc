' Stand-in for the document-processing host, which can't be had here: only the members the
' script calls, and the validation the host fires on a Data Type.
Public MustInherit Class ScriptObject
    Public MustOverride Function Initialize(Item As GrooperNode) As Boolean
    Public MustOverride Function Uninitialize() As Boolean
End Class

Public Class GrooperNode
    Public Property Root As GrooperRoot
End Class

Public Class GrooperRoot
End Class

Namespace Core

    Public Class DataInstance
        Public Property Value As String
    End Class

    Public Class DataType
        Inherits GrooperNode

        Public Event ValidateDataInstance(sender As Object, e As InstanceEventArgs)

        ''' <summary>
        ''' Validates Instance as the host does: its handlers decide IsValid.
        ''' </summary>
        Public Function Validate(Instance As DataInstance) As Boolean
            Dim e As New InstanceEventArgs With {.Instance = Instance}
            RaiseEvent ValidateDataInstance(Me, e)
            Return e.IsValid
        End Function

        Public Class InstanceEventArgs
            Inherits EventArgs
            Public Property Instance As DataInstance
            Public Property IsValid As Boolean
        End Class

    End Class

End Namespace
