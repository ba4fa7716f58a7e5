' Dialog that edits a date range starting from Sesion.rango_del and Sesion.rango_al, optionally
' stores it back in Sesion, and passes both dates to Seleccion subscribers.
Namespace Gui
Public Class SeleccionarRango

    Public Event Seleccion(Del As Date, Al As Date)
    Private actualizarSesion As Boolean = True

    Public Sub New(header_text As String, Optional actualizarSesion As Boolean = True)
        InitializeComponent()

        Me.Text = header_text
        Me.actualizarSesion = actualizarSesion
        Me.Icon = My.Resources.reportes

    End Sub

    Private Sub SeleccionarRango_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.dtDel.Value = Sesion.rango_del
        Me.dtAl.Value = Sesion.rango_al
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' When false, Sesion keeps its earlier range and only the event carries the new dates.
        If actualizarSesion Then
            Sesion.rango_del = Me.dtDel.Value
            Sesion.rango_al = Me.dtAl.Value
        End If
        Me.Close()
        RaiseEvent Seleccion(Me.dtDel.Value, Me.dtAl.Value)
    End Sub


End Class
End Namespace
