' Edits a supplier code record that links a product, a supplier and the code text. The constructor
' loads an existing record or starts an empty one. The text box and two search forms write into m,
' and guardar inserts or updates it, notifies listeners and closes. The search forms are reused
' while open and closed together with this form.
Namespace Gui
Public Class EditarCodigoProveedor
    Dim m As CodigoProveedor
    Dim nuevoRegistro As Boolean
    WithEvents f_productos As BusquedaProductosSimple
    WithEvents f_proveedores As Contactos

    Public Sub New(Optional id As Integer = Integer.MinValue)
        InitializeComponent()

        Me.id = id
        ' Any id of zero or below, including the Integer.MinValue default, starts a new record.
        nuevoRegistro = (id <= 0)

        If Not nuevoRegistro Then
            m = New CodigoProveedor(id)

            lblProducto.Text = m.ref_producto.nombre
            lblProveedor.Text = m.ref_proveedor.nombre_completo
            txtCodigo.Text = m.codigo
        Else
            m = New CodigoProveedor(Integer.MinValue)
        End If

        Size = New Size(490, 310)
        ' Set after the controls are filled, so txtCodigo_TextChanged does not copy the loaded
        ' code back.
        inicializado = True

        Text = m.titulo(Me.id <= 0)
        Icon = My.Resources.clientes
    End Sub

    Protected Overrides Sub guardar()
        Try
            If nuevoRegistro Then
                m.insert()
            Else
                m.update()
            End If

            OnActualizado(m.id)
            Close()
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("Ya existe este código de proveedor.", Application.ProductName,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
        If inicializado Then
            m.codigo = txtCodigo.Text.Trim
        End If
    End Sub


    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscarProducto.Click
        ' Reuses f_productos when Utilidades.se_puede_abrir accepts it, else builds a new one
        ' listing Producto.lista(False).
        If Not Utilidades.se_puede_abrir(f_productos) Then
            f_productos = New BusquedaProductosSimple(Producto.lista(False), False)
        End If
        f_productos.Show()
        f_productos.Focus()
    End Sub

    Private Sub btnBuscarProveedor_Click(sender As Object, e As EventArgs) Handles btnBuscarProveedor.Click
        If Not Utilidades.se_puede_abrir(f_proveedores) Then
            f_proveedores = New Contactos(True, Contactos.tipoContacto.Proveedores)
        End If
        f_proveedores.Show()
        f_proveedores.Focus()
    End Sub

    Private Sub EditarCodigoProveedor_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_productos)
        Utilidades.cerrar_si_se_puede(f_proveedores)
    End Sub

    Private Sub actualizaProducto(id) Handles f_productos.seleccionado
        ' The id picked in the search form becomes the product link, and the label is redrawn from
        ' the product that m.ref_producto now returns.
        m.producto = id
        Dim p As Producto = m.ref_producto
        lblProducto.Text = p.codigo & " - " & p.nombre
        modificado = True
    End Sub

    Private Sub actualizaProveedor(id) Handles f_proveedores.Actualizado
        m.proveedor = id
        Dim p As Contacto = m.ref_proveedor
        lblProveedor.Text = p.nombre_completo
        modificado = True
    End Sub

End Class
End Namespace
