' Supplies an empty public constructor for the partial application class.
Namespace My
    Partial Friend Class MyApplication

        Public Sub New()
        End Sub

    End Class
End Namespace
