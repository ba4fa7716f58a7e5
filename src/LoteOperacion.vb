Public Class LoteOperacion

    ''' <summary>
    ''' Display text for the filter choice that means every lot, kept apart from any real lot value.
    ''' </summary>
    Public Const FiltroTodos As String = "< todos >"

End Class
