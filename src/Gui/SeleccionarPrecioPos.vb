' Shows a small dialog where a sale line's unit price, and optionally its discount and quantity,
' can be edited and confirmed. Each constructor picks the layout: the full one sizes the form for
' all three fields and records the starting price and discount, while the short one hides discount
' and quantity. Validated handlers compare the fields with the recorded values and set their
' Modified flags. On accept, those flags decide whether a permission check, and possibly an
' authorizing user, is needed before both selection events are raised and the form closes.
Imports DORSANIA.General.Objetos

Namespace Gui
Public Class SeleccionarPrecioPos
    Public Event Seleccion(ByVal precio As Decimal, ByVal descuento As Decimal, ByVal cantidad As Decimal)
    Public Event SeleccionPrecio(ByVal nuevo As Decimal)
    ''' <summary>
    ''' Starting values captured by the full constructor, which the Validated handlers compare
    ''' against to mark a field as changed; the short constructor leaves them at zero.
    ''' </summary>
    Private precioOriginal As Decimal
    Private descuentoOriginal As Decimal

    Public Sub New _
        (ByVal header_text As String, ByVal precioActual As Decimal, ByVal descuentoActual As Decimal, ByVal cantidadActual As Decimal, Optional icono As Icon = Nothing)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Size = New Drawing.Size(360, 205)

        Me.labelDescuento.Visible = True
        Me.txtDescuento.Visible = True

        Me.txtPrecio.Minimo = 0
        Me.txtPrecio.Formato = Venta.FPrecioUnitario(False)
        Me.txtPrecio.decimales = Sesion.parametros.decimales_precio_unitario_ventas
        Me.txtPrecio.numero = precioActual

        Me.txtCantidad.Minimo = 0.01D
        Me.txtCantidad.Formato = "###,###,##0;-###,###,##0"
        Me.txtCantidad.numero = cantidadActual

        Me.txtDescuento.Formato = Constantes.FMoneda
        ' The discount amount is set together with the line total (quantity times price, e.g. 3
        ' units at 10 give 30).
        Me.txtDescuento.setMonto(descuentoActual, cantidadActual * precioActual)

        Me.precioOriginal = precioActual
        Me.descuentoOriginal = descuentoActual

        Me.Text = header_text

        If IsNothing(icono) Then
            icono = My.Resources.caja
        End If

        Me.Icon = icono

        AddHandler Me.txtPrecio.Validated, AddressOf Me.txtPrecio_Validated
        AddHandler Me.txtDescuento.Validated, AddressOf Me.txtDescuento_Validated
        AddHandler Me.txtDescuento.Validating, AddressOf Me.txtDescuento_Validating
    End Sub

    ''' <summary>
    ''' Price-only layout; precioOriginal stays 0 here, so any nonzero price left in the field is
    ''' flagged as modified.
    ''' </summary>
    Public Sub New _
        (ByVal header_text As String, ByVal esDolares As Boolean, Optional icono As Icon = Nothing)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Size = New Drawing.Size(360, 150)

        Me.labelDescuento.Visible = False
        Me.txtDescuento.Visible = False

        Me.labelCantidad.Visible = False
        Me.txtCantidad.Visible = False


        Me.txtPrecio.Minimo = 0
        Me.txtPrecio.decimales = Sesion.parametros.decimales_precio_unitario_ventas
        Me.txtPrecio.Formato = Venta.FPrecioUnitario(esDolares)

        Me.Text = header_text

        If IsNothing(icono) Then
            icono = My.Resources.caja
        End If

        Me.Icon = icono

        AddHandler Me.txtPrecio.Validated, AddressOf Me.txtPrecio_Validated
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' A changed price needs the ModificarPrecios permission; without it another user must
        ' authorize, and any dialog result other than Yes leaves this form open with no event
        ' raised.
        If Me.txtPrecio.Modified And Not Permiso.permitido(Tarea.Tareas.ModificarPrecios) Then
            Using s = New SeleccionarUsuarioPermiso("Autorizar el cambio de precios", Tarea.Tareas.ModificarPrecios)
                s.ShowDialog(Me)

                If s.DialogResult <> Windows.Forms.DialogResult.Yes Then
                    MessageBox.Show("No tiene permitido modificar precios.", Application.ProductName, MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                    Exit Sub
                End If
            End Using
        End If

        If Me.txtDescuento.Modified And Not Permiso.permitido(Tarea.Tareas.DescuentosVentas) Then
            Using s = New SeleccionarUsuarioPermiso("Autorizar el descuento", Tarea.Tareas.DescuentosVentas)
                s.ShowDialog(Me)

                If s.DialogResult <> Windows.Forms.DialogResult.Yes Then
                    MessageBox.Show("No tiene permitido hacer descuentos.", Application.ProductName, MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                    Exit Sub
                End If
            End Using
        End If

        ' Both events fire on every accept; in the price-only layout the discount and quantity
        ' come from the hidden editors.
        RaiseEvent Seleccion(Me.txtPrecio.Numero, Me.txtDescuento.Monto, Me.txtCantidad.Numero)
        RaiseEvent SeleccionPrecio(Me.txtPrecio.Numero)
        Me.Close()
    End Sub

    Private Sub txtPrecio_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.precioOriginal <> Me.txtPrecio.Numero Then
            Me.txtPrecio.Modified = True
        End If
    End Sub


    Private Sub txtDescuento_Validated(sender As Object, e As EventArgs)
        If Me.descuentoOriginal <> Me.txtDescuento.Monto Then
            Me.txtDescuento.Modified = True
        End If
    End Sub

    Private Sub txtDescuento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' Cancel takes validar's result, checked against the current quantity times price, so a
        ' True result keeps focus in the discount field.
        e.Cancel = Me.txtDescuento.validar(Me.txtCantidad.Numero * Me.txtPrecio.Numero, True)
    End Sub
End Class
End Namespace
