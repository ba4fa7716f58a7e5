Namespace Gui
Public Class SeleccionarFecha
    Public Event Seleccion(Al As Date)
    Sub New(header_text As String)
        ' This call is required by the designer.
        InitializeComponent()
        Me.Text = header_text
        Me.Icon = My.Resources.reportes
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub SeleccionarFecha_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The picker starts from the session's last chosen cut-off date.
        dtAl.Value = Sesion.fecha_al
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' The date is stored before the event is raised, so the next dialog opens with it.
        Sesion.fecha_al = dtAl.Value
        RaiseEvent Seleccion(dtAl.Value)
        Me.Close()
    End Sub
End Class
End Namespace
