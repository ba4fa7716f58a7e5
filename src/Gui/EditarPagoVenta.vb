' Edits how an existing sale was paid: cash, card, check, dollars with their exchange rate, and
' the change given in pesos and dollars. The constructor copies the sale's values into the
' controls and locks the form when the sale is printed and the user lacks permission. Each field's
' Validated handler writes its value back into m_venta, but only once Load has set inicializado.
' Change amounts are recalculated through get_vuelto from the amount tendered and the payment.
' guardar recalculates both change values, persists the sale with update(False) and closes the
' form.
Imports DORSANIA.General.Controles.Edicion

Namespace Gui
Public Class EditarPagoVenta
    Inherits FormEdicion

    Private m_venta As Venta

    Sub New(ByRef _venta As Venta, ByRef padre As FormEdicion)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        Me.Size = New Size(595, 325)

        ' The form edits this same Venta instance directly, so handlers change the caller's object
        ' before guardar runs.
        m_venta = _venta

        Me.Tag = padre

        txtEfectivo.Formato = Constantes.FMoneda
        txtTarjeta.Formato = Constantes.FMoneda
        txtCheque.Formato = Constantes.FMoneda
        txtPagoVuelto.Formato = Constantes.FMoneda

        txtDolares.Formato = "$#,##0.00;($#,##0.00)"
        txtVueltoDolares.Formato = "$#,##0.00;($#,##0.00)"

        txtTasa.Formato = Constantes.FMoneda

        cargar_cbb()

        With m_venta
            txtEfectivo.Numero = .pago_efectivo
            txtTarjeta.Numero = .pago_tarjeta
            txtCheque.Numero = .pago_cheque

            txtDolares.Numero = .pago_dolares

            txtNumCheque.Text = .detalle_cheque

            ' Setting SelectedValue can raise SelectedIndexChanged, but inicializado is still
            ' False here, so the handler does not overwrite proveedor_tarjeta or comision_tarjeta.
            cbbTarjeta.SelectedValue = .proveedor_tarjeta

            txtDetalleTarjeta.Text = .detalle_tarjeta

            txtTasa.Numero = .tasa_dolares

            lblVuelto.moneda(Constantes.FMoneda) = .vuelto_efectivo
            ' The sale stores only the change, so the tendered amount is rebuilt as change plus
            ' payment. For example, a payment of 80 with change of 20 shows 100 as tendered.
            txtPagoVuelto.Numero = .vuelto_efectivo + .pago_efectivo

            lblVueltoDolares.moneda("$#,##0.00;($#,##0.00)") = .vuelto_dolares
            txtVueltoDolares.Numero = .vuelto_dolares + .pago_dolares
        End With

        ' Both conditions are evaluated because the code uses And, so the permission lookup runs
        ' even for unprinted sales. The group caption explains why editing is blocked.
        If m_venta.impresa And Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.ModificarPagoVentaImpresa) Then
            grPago.Enabled = False
            btnAceptar.Enabled = False
            grPago.Text = "No se puede editar porque no tiene el permiso para modificar pagos de ventas impresas"
        End If

        Icon = My.Resources.caja

    End Sub

    Private Sub EditarPagoVenta_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = "Pago " & m_venta.get_serie_numero
        ' Set only after the constructor has loaded the controls, so the change handlers ignore
        ' events raised while the form is being filled.
        inicializado = True
    End Sub

    Private Sub cargar_cbb()
        ' DisplayMember and ValueMember are both "id", so the combo shows the provider id and
        ' returns that same id as SelectedValue.
        Dim dv As New DataView(ProveedorTarjeta.lista_completa)
        With cbbTarjeta
            .DataSource = dv
            .DisplayMember = "id"
            .ValueMember = "id"
        End With
    End Sub

    Protected Overrides Sub guardar()
        ' The change is taken from the text fields, not from m_venta.pago_efectivo or
        ' pago_dolares, so it matches what is on screen at save time.
        m_venta.vuelto_efectivo = m_venta.get_vuelto(txtPagoVuelto.Numero, txtEfectivo.Numero)
        m_venta.vuelto_dolares = m_venta.get_vuelto(txtVueltoDolares.Numero, txtDolares.Numero)

        m_venta.update(False)

        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Me.guardar()
    End Sub

#Region "Cambio de pagos"

    Private Sub txtEfectivo_Validated(sender As Object, e As EventArgs) Handles txtEfectivo.Validated
        If inicializado Then
            m_venta.pago_efectivo = txtEfectivo.Numero
            ' The cash change depends on the payment, so it is recalculated and redisplayed each
            ' time the cash amount is accepted.
            m_venta.vuelto_efectivo = m_venta.get_vuelto(txtPagoVuelto.Numero, m_venta.pago_efectivo)
            lblVuelto.moneda = m_venta.vuelto_efectivo
        End If
    End Sub

    Private Sub txtTarjeta_Validated(sender As Object, e As EventArgs) Handles txtTarjeta.Validated
        If inicializado Then
            m_venta.pago_tarjeta = txtTarjeta.Numero
        End If
    End Sub

    Private Sub txtCheque_Validated(sender As Object, e As EventArgs) Handles txtCheque.Validated
        If inicializado Then
            m_venta.pago_cheque = txtCheque.Numero
        End If
    End Sub

    Private Sub cbbTarjeta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTarjeta.SelectedIndexChanged
        If inicializado Then
            ' Changing the provider also reloads comision_tarjeta from that provider, so the
            ' commission always belongs to the selected provider.
            m_venta.proveedor_tarjeta = cbbTarjeta.SelectedValue

            Dim p As New ProveedorTarjeta(m_venta.proveedor_tarjeta)

            m_venta.comision_tarjeta = p.comision

        End If
    End Sub

    Private Sub txtDolares_Validated(sender As Object, e As EventArgs) Handles txtDolares.Validated
        If inicializado Then
            m_venta.pago_dolares = txtDolares.Numero
            m_venta.vuelto_dolares = m_venta.get_vuelto(txtVueltoDolares.Numero, m_venta.pago_dolares)
            lblVueltoDolares.moneda("$#,##0.00;($#,##0.00)") = m_venta.vuelto_dolares
        End If
    End Sub

    Private Sub txtTasa_Validated(sender As Object, e As EventArgs) Handles txtTasa.Validated
        If inicializado Then
            m_venta.tasa_dolares = txtTasa.Numero
        End If
    End Sub

    Private Sub txtNumCheque_Validated(sender As Object, e As EventArgs) Handles txtNumCheque.Validated
        If inicializado Then
            m_venta.detalle_cheque = txtNumCheque.Text
        End If
    End Sub

    Private Sub txtPagoVuelto_Validated(sender As Object, e As EventArgs) Handles txtPagoVuelto.Validated
        If inicializado Then
            ' Here the tendered amount changed while the payment stayed the same, so only the
            ' change is recalculated.
            m_venta.vuelto_efectivo = m_venta.get_vuelto(txtPagoVuelto.Numero, m_venta.pago_efectivo)
            lblVuelto.moneda = m_venta.vuelto_efectivo
        End If
    End Sub

    Private Sub txtVueltoDolares_Validated(sender As Object, e As EventArgs) Handles txtVueltoDolares.Validated
        If inicializado Then
            m_venta.vuelto_dolares = m_venta.get_vuelto(txtVueltoDolares.Numero, m_venta.pago_dolares)
            lblVueltoDolares.moneda("$#,##0.00;($#,##0.00)") = m_venta.vuelto_dolares
        End If
    End Sub

#End Region

    Private Sub btnEfectivo_Click(sender As Object, e As EventArgs) Handles btnEfectivo.Click
        ' Setting Numero does not update m_venta by itself. Focusing the field means its Validated
        ' handler will store the amount when the user leaves the field.
        txtEfectivo.Numero = m_venta.manejar_pagos(Pago.Efectivo)
        txtEfectivo.Focus()
        txtEfectivo.SelectAll()
    End Sub

    Private Sub btnTarjeta_Click(sender As Object, e As EventArgs) Handles btnTarjeta.Click
        txtTarjeta.Numero = m_venta.manejar_pagos(Pago.Tarjeta)
        txtTarjeta.Focus()
        txtTarjeta.SelectAll()
    End Sub

    Private Sub btnCheque_Click(sender As Object, e As EventArgs) Handles btnCheque.Click
        txtCheque.Numero = m_venta.manejar_pagos(Pago.Cheque)
        txtCheque.Focus()
        txtCheque.SelectAll()
    End Sub

    Private Sub btnDolares_Click(sender As Object, e As EventArgs) Handles btnDolares.Click
        txtDolares.Numero = m_venta.manejar_pagos(Pago.Dolares)
        txtDolares.Focus()
        txtDolares.SelectAll()
    End Sub

    Private Sub lblPago_Click(sender As Object, e As EventArgs) Handles lblPago.Click
        ' Clicking the label moves the user straight to the tendered field, and SelectAll lets
        ' them type over the current value.
        txtPagoVuelto.Focus()
        txtPagoVuelto.SelectAll()
    End Sub

    Private Sub lblPagoDolares_Click(sender As Object, e As EventArgs) Handles lblPagoDolares.Click
        txtVueltoDolares.Focus()
        txtVueltoDolares.SelectAll()
    End Sub

    Private Sub txtDetalleTarjeta_Validated(sender As Object, e As EventArgs) Handles txtDetalleTarjeta.Validated
        If inicializado Then
            ' The card detail is stored as plain text, with no check against the selected
            ' provider.
            m_venta.detalle_tarjeta = txtDetalleTarjeta.Text
        End If
    End Sub

End Class
End Namespace
