' Lets the user pick one user from a combo bound to Usuario.lista, and reports that user's id
' through the Seleccion event when Aceptar is clicked.
Namespace Gui
Public Class SeleccionarUsuario
    Public Event Seleccion(usuario As Integer)

    Public Sub New(ByVal header_text As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Text = header_text
        Icon = My.Resources.q3

        Dim u_data_view As DataView = New DataView(Usuario.lista)
        With comboUsuarios
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = u_data_view
        End With

    End Sub
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Sends the value of the id column, as set by ValueMember.
        RaiseEvent Seleccion(comboUsuarios.SelectedValue)
        Me.Close()
    End Sub
End Class
End Namespace
