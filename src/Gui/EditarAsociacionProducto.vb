' Edits one link between a sales product and an accounting account, creating it or loading it by
' id. The constructor fills three combos, syncs the record with the product-code and account
' selections, and only then sets inicializado. From that point the selection handlers copy changes
' into m_asociacion. The product code and name combos share one list, so either can be used to
' pick the product. guardar checks the copied values, inserts or updates the record and reports
' the result through OnActualizado.
Imports Q3.Cfg, DORSANIA.Dal, DORSANIA.General.Controles, DORSANIA.General.Controles.Edicion

Namespace Gui
Public Class EditarAsociacionProducto

    Private m_asociacion As AsociacionProducto

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)

        InitializeComponent()

        ' Calling without an id leaves the Integer.MinValue default and marks a new record.
        Me.nuevo_registro = (id = Integer.MinValue)
        Me.id = id

        cargar_cbbs()

        If Me.nuevo_registro = True Then
            m_asociacion = New AsociacionProducto(Integer.MinValue)
            ' The handlers ignore events until inicializado is set, so the initial selection is
            ' copied by hand; with no products CType yields 0, which guardar rejects.
            m_asociacion.producto = CType(Me.cbbCodigo.SelectedValue, Integer)
            m_asociacion.cuenta_contable = CType(Me.cbbCuenta.SelectedValue, Integer)
        Else
            m_asociacion = New AsociacionProducto(id)
            ' Raises SelectedIndexChanged, which is ignored because the form is not initialized
            ' yet.
            Me.cbbCodigo.SelectedValue = m_asociacion.producto
            Me.cbbCuenta.SelectedValue = m_asociacion.cuenta_contable
        End If
        Me.Text = m_asociacion(Me.nuevo_registro)

        Me.Icon = My.Resources.catalogo

        Me.inicializado = True
    End Sub

    Private Sub cargar_cbbs()
        'cbb Codigo
        Me.cbbCodigo.DataSource = Producto.listaVentas(True, True)
        Me.cbbCodigo.DisplayMember = "codigo"
        Me.cbbCodigo.ValueMember = "id"

        'cbb Nombre
        Me.cbbNombre.DataSource = Me.cbbCodigo.DataSource
        Me.cbbNombre.DisplayMember = "nombre"
        Me.cbbNombre.ValueMember = "id"

        'cbb Cuenta
        Me.cbbCuenta.DataSource = CuentaContable.lista
        Me.cbbCuenta.DisplayMember = "nombre_completo"
        Me.cbbCuenta.ValueMember = "id"
    End Sub

    Protected Overloads Overrides Sub guardar()
        ' Zero or negative means no product has been chosen; CType turns an empty selection into 0.
        If m_asociacion.producto <= 0 Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Producto"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cbbCodigo.Focus()
            Exit Sub
        End If

        If m_asociacion.cuenta_contable <= 0 Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Cuenta Contable"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cbbCuenta.Focus()
            Exit Sub
        End If

        Try
            If Me.nuevo_registro = True Then
                m_asociacion.insert()
                ' After an insert the form takes the key the record received.
                id = m_asociacion.id
            Else
                m_asociacion.update()
            End If

            Me.Text = m_asociacion(Me.nuevo_registro)
            Me.OnActualizado(m_asociacion.id)

            reset(Me.cbbCodigo)

        Catch ex As LlaveDuplicadaException
            ' The message shows the product's code rather than its numeric id. This case is caught
            ' before the general data-layer error so that a repeated product gets this text.
            MessageBox.Show(String.Format("El producto {0} ya fue asociada.", m_asociacion.ref_producto.codigo), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cbbCodigo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCodigo.SelectedIndexChanged
        ' Skips the events raised while the constructor fills and positions the combos.
        If Me.inicializado Then
            m_asociacion.producto = CInt(cbbCodigo.SelectedValue)
        End If
    End Sub

    Private Sub cbbCuenta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCuenta.SelectedIndexChanged
        If Me.inicializado Then
            ' CInt of an empty selection gives 0, which the account check in guardar catches.
            m_asociacion.cuenta_contable = CInt(cbbCuenta.SelectedValue)
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub


End Class
End Namespace
