Namespace Gui
''' <summary>
''' Asks for the e-mail address a document is sent to. The combo starts on the given address and
''' also offers the other addresses passed in; Aceptar raises Seleccion with the address typed or
''' chosen, and refuses an address that doesn't look like one.
''' </summary>
Public Class SeleccionarCorreo
    Public Event Seleccion(ByVal correo As String)
    ' The address chosen, for callers that read it after ShowDialog.
    Public correo As String

    Public Sub New(ByVal correo As String, ByVal otros As IEnumerable(Of String))
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not IsNothing(otros) Then
            For Each o In otros
                If Not String.IsNullOrEmpty(o) AndAlso Not cbbCorreo.Items.Contains(o) Then cbbCorreo.Items.Add(o)
            Next
        End If
        If Not String.IsNullOrEmpty(correo) AndAlso Not cbbCorreo.Items.Contains(correo) Then cbbCorreo.Items.Insert(0, correo)
        cbbCorreo.Text = correo
        Icon = My.Resources.caja
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim correo As String = cbbCorreo.Text.Trim
        If Not Regex.IsMatch(correo, "^[^@\s]+@[^@\s]+\.[^@\s]+$") Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Correo"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbbCorreo.Focus()
            Exit Sub
        End If
        Me.correo = correo
        Me.DialogResult = DialogResult.OK
        Me.Close()
        RaiseEvent Seleccion(correo)
    End Sub
End Class
End Namespace
