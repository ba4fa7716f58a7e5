''' <summary>
''' Lists the problems importar_hojas_errores found in the work sheets to import; nothing is
''' imported while there are any.
''' </summary>
Public Class ImportarHojasErrores

    Public Sub New(ByVal errores As DataTable)
        InitializeComponent()
        dgvErrores.DataSource = errores
        Me.Text = String.Format("Errores en las hojas a importar ({0})", errores.Rows.Count)
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

End Class
