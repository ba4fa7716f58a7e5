' Asks the user for a discount as a percentage, an amount, or both. The constructor formats the
' amount field from session parameters and hides the field the chosen mode does not use. When the
' user accepts, the dialog always raises Seleccion with both values. It also raises SeleccionModo
' with the single value that matches the mode. The Validated handlers zero the other field
' whenever one gets a positive value, so at most one of them is nonzero.
Imports DORSANIA.General

Namespace Gui
Public Class SeleccionarDescuento
    Public Sub New(header_text As String, Optional ver As mostrar = mostrar.Porcentaje)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtMonto.Formato = Venta.FPrecioUnitario(False)
        txtMonto.decimales = Sesion.parametros.decimales_precio_unitario_ventas
        txtMonto.Numero = 0
        txtPorcentaje.Valor = 0
        modo = ver
        Select Case modo
            Case mostrar.Monto
                txtPorcentaje.Hide()
            Case mostrar.Porcentaje
                txtMonto.Hide()
        End Select
        Me.Text = header_text
        Icon = My.Resources.caja
    End Sub
    Public Enum mostrar
        Porcentaje = 1
        Monto = 2
        Ambos = 3
    End Enum

    Event Seleccion(porcentaje As Decimal, monto As Decimal)
    Event SeleccionModo(descuento As Decimal, modo As mostrar)
    Dim modo As mostrar

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        RaiseEvent Seleccion(txtPorcentaje.Valor, txtMonto.Numero)
        ' In Ambos mode neither check matches, so only Seleccion is raised.
        If modo = mostrar.Monto Then
            RaiseEvent SeleccionModo(txtMonto.Numero, modo)
        End If
        If modo = mostrar.Porcentaje Then
            RaiseEvent SeleccionModo(txtPorcentaje.Valor, modo)
        End If
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub txtPorcentaje_Validated(sender As Object, e As EventArgs) Handles txtPorcentaje.Validated
        ' For example, typing 10 percent after an amount of 50 leaves the amount at 0.
        If txtPorcentaje.Valor > 0 Then
            txtMonto.Numero = 0
        End If
    End Sub

    Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If txtMonto.Numero > 0 Then
            txtPorcentaje.Valor = 0
        End If
    End Sub
End Class
End Namespace
