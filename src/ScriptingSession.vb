' Marks each instance of the attached data type valid only when its 17-character value passes a
' weighted modulo-11 check. Initialize must run first, because assigning the WithEvents field
' hooks the validation handler.
Imports Grooper
Imports Grooper.Core

Public Class ScriptingSession
    Inherits Grooper.ScriptObject

    Private WithEvents DataType As Grooper.Core.DataType

    Private Root As Grooper.GrooperRoot

    Public Overrides Function Initialize(Item As GrooperNode) As Boolean
        ' Item is converted to DataType here, and the assignment attaches the Handles clause
        ' below.
        DataType = Item
        Root = Item.Root
        Return True
    End Function

    Public Overrides Function Uninitialize() As Boolean
        Return True
    End Function

    Private Sub DataType_ValidateDataInstance(sender As Object, e As DataType.InstanceEventArgs) Handles DataType.ValidateDataInstance
        e.IsValid = ValidateVIN(e.Instance)
    End Sub

    Private Function ValidateVIN(Instance As Grooper.Core.DataInstance) As Boolean

        Dim LetterValues As New List(Of Integer) From {1, 2, 3, 4, 5, 6, 7, 8, 0, 1, 2, 3, 4, 5, 0, 7, 0, 9, 2, 3, 4, 5, 6, 7, 8, 9 }
        ' Position 8 has weight 0, so the check character never affects its own sum.
        Dim PositionWeights As New List(Of Integer) From {8, 7, 6, 5, 4, 3, 2, 10, 0, 9, 8, 7, 6, 5, 4, 3, 2 }

        Dim Values(16) As Integer

        'Is Instance 17 Characters Long
        If Instance.Value.Length <> 17 Then Return False

        'Loop Through Characters In Instance
        Dim i = 0
        For Each c As Char In Instance.Value
            If c >= "A"c And c <= "Z"c Then
                ' Letters look up the table by their offset from A, then take the weight of their
                ' position.
                Values(i) = LetterValues(Asc(c) - Asc("A")) * PositionWeights(i)
            Else
                Values(i) = (Asc(c) - Asc("0")) * PositionWeights(i)
            End If
            i += 1
        Next

        Dim Remainder = Values.Sum Mod 11
        ' Remainder 10 gives X, and remainder 3 gives the digit 3.
        Dim VINCheck As Char = If(Remainder = 10, "X"c, Chr(48 + Remainder))

        'Instance Value with Validation

        If Instance.Value.Chars(8) <> VINCheck Then Return False

        Return True

    End Function

End Class
