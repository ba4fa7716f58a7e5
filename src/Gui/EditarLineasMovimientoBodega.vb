' Form that shows the lines of one warehouse movement in a grid and lets the user add, edit and
' delete them by picking a product in the code or name combo box and typing a quantity. The
' modo_agregar flag decides whether btnGuardar inserts a new line or updates the selected one.
' Selecting a row with Enter or a double click switches to edit mode; Escape, leaving the row, or
' a finished save switches back to add mode. Every path that changes lines (save, delete, Excel
' import) reloads the grid and raises Actualizado, and closing raises Cerrado.
Imports System.ComponentModel

Namespace Gui
Public Class EditarLineasMovimientoBodega

    ''' <summary>
    ''' The movement whose lines are listed; cargar_lineas and the stock check read its id and
    ''' origin warehouse.
    ''' </summary>
    Private m_movimiento As MovimientoBodega
    ''' <summary>
    ''' Starts False, so dgvLineas_RowLeave does nothing until the first edit; editar_linea clears
    ''' it only while moving focus out of the grid, so that move does not drop edit mode at once.
    ''' </summary>
    Private registrar_rowleave As Boolean

    Public Event Cerrado()
    Public Event Actualizado()

    ''' <summary>
    ''' Declared WithEvents so importarLineas runs on the import form's Actualizado; created on
    ''' demand and closed together with this form.
    ''' </summary>
    Private WithEvents f_importar As ImportarExcelLineasMovimientoBodega

    ''' <summary>
    ''' Copied once from the session parameters; when False, chequear_existencias_suficientes still
    ''' computes the available stock but never blocks a save.
    ''' </summary>
    Private requerido_existencias As Boolean

    Public Sub New(ByVal movimiento As MovimientoBodega)

        MyBase.New

        InitializeComponent()

        Me.Text = $"Detalle Movimiento Bodega No.{movimiento.numero}"
        Me.Size = New Size(765, 560)
        ' Columns are built before the grid is bound in cargar_lineas, so the loaded data lands in
        ' them through their DataPropertyName.
        crear_columnas()
        cargar_cbbs()

        ' Must be assigned before cargar_lineas, which reads its id.
        Me.m_movimiento = movimiento

        cargar_lineas()

        Me.txtCantidad.numero = 1
        Dim p = Sesion.parametros
        Me.requerido_existencias = p.requerir_existencias_al_vender

        ' Only the combo matching the configured standard field stays a tab stop, so Tab skips the
        ' other one.
        If p.campo_estandar_agregar_productos = "código" Then
            Me.cbbNombre.TabStop = False
        Else
            Me.cbbCodigo.TabStop = False
        End If
        Me.Icon = My.Resources.inventario
        ' Set through the property, not the field, so the label and button text match add mode
        ' from the start.
        Me.modo_agregar = True

    End Sub

    Private _modo_agregar As Boolean
    ''' <summary>
    ''' True means btnGuardar inserts a new line; False means it updates the selected row. The
    ''' setter keeps lblEditando and the button caption in step with the mode.
    ''' </summary>
    Private Property modo_agregar As Boolean
        Get
            Return Me._modo_agregar
        End Get
        Set(value As Boolean)
            Me._modo_agregar = value
            If value Then
                Me.lblEditando.Visible = False
                Me.btnGuardar.Text = "Agregar"
            Else
                Me.lblEditando.Visible = True
                Me.btnGuardar.Text = "Guardar"
            End If
        End Set
    End Property

    ' funciones

    Private Sub crear_columnas()
        With Me.dgvLineas
            ' Six columns: hidden id, cantidad, codigo, nombre, and two hidden ones for
            ' movimiento_bodega and id_producto. Only the first four get a Name, and other methods
            ' look cells up by those names.
            .Columns.AddRange(New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn)

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).DataPropertyName = "cantidad"
            .Columns(1).HeaderText = "Cantidad"
            .Columns(1).Name = "cantidad"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).Width = 60

            .Columns(2).DataPropertyName = "codigo"
            .Columns(2).HeaderText = "Código"
            .Columns(2).Name = "codigo"
            ' Codigo and nombre share the remaining width 40:70; with 440 px left, codigo gets 160
            ' and nombre 280.
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 40

            .Columns(3).DataPropertyName = "nombre"
            .Columns(3).HeaderText = "Nombre"
            .Columns(3).Name = "nombre"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).FillWeight = 70

            .Columns(4).DataPropertyName = "movimiento_bodega"
            .Columns(4).Visible = False

            .Columns(5).DataPropertyName = "id_producto"
            .Columns(5).Visible = False

        End With
    End Sub

    Private Sub cargar_cbbs()
        ' Both combos are bound to the same table in the same binding context, so they share one
        ' position. Picking a code also selects its name, which is why the save methods read only
        ' cbbCodigo.SelectedValue.
        Dim tabla = Producto.listaDocumentosInventario(False)



        With Me.cbbCodigo
            .DisplayMember = "codigo"
            .ValueMember = "id"
            .DataSource = tabla

            ' With no rows the array is empty (0 To -1) and nothing is added to the autocomplete
            ' list.
            Dim l_codigos(0 To tabla.Rows.Count - 1) As String
            For i = 0 To tabla.Rows.Count - 1
                l_codigos(i) = tabla.Rows(i).Item("codigo").ToString
            Next
            .AutoCompleteCustomSource.AddRange(l_codigos)

        End With

        With Me.cbbNombre
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = tabla

            Dim l_nombre(0 To tabla.Rows.Count - 1) As String
            For i = 0 To tabla.Rows.Count - 1
                l_nombre(i) = tabla.Rows(i).Item("nombre").ToString
            Next

            .AutoCompleteCustomSource.AddRange(l_nombre)

        End With
    End Sub

    Private Sub cargar_lineas()
        ' Replaces the grid's source with a freshly fetched list, which drops the selection;
        ' callers reselect with seleccionar_linea.
        Me.dgvLineas.DataSource = MovimientoBodega.lineas(Me.m_movimiento.id)
    End Sub

    Private Sub editar_linea()

        If Me.dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Only fills the inputs and switches mode; nothing is stored until btnGuardar is pressed.
        Me.modo_agregar = False

        With Me.dgvLineas.SelectedRows(0)
            Dim obj = New LineaMovimientoBodega(.Cells(0).Value)

            ' Setting Text makes each combo select the item whose display text matches.
            Me.cbbCodigo.Text = .Cells("codigo").Value
            Me.cbbNombre.Text = .Cells("nombre").Value
            Me.txtCantidad.numero = .Cells("cantidad").Value
            Me.registrar_rowleave = False
            ' Moves focus to the control after btnGuardar, wrapping around, while RowLeave is
            ' muted so edit mode survives leaving the grid.
            Me.pnlTop.SelectNextControl(Me.btnGuardar, True, True, True, True)
            Me.registrar_rowleave = True
        End With
    End Sub

    Private Function agregar_linea() As Boolean

        ' A new line starts with Integer.MinValue as id; its id is read after insert to reselect
        ' the row.
        Dim obj = New LineaMovimientoBodega(Integer.MinValue)
        With obj
            .idRelacion = Me.m_movimiento.id
            .cantidad = Me.txtCantidad.Numero
            .producto = Me.cbbCodigo.SelectedValue
            .insert()

            Me.cargar_lineas()
            Me.seleccionar_linea(.id)

        End With
        Me.txtCantidad.Focus()
        Me.txtCantidad.SelectAll()
        Return True

    End Function

    Private Function modificar_linea() As Boolean
        ' Uses the first selected row; callers reach this only in edit mode, entered from a
        ' selected row.
        Dim linea = New LineaMovimientoBodega(Me.dgvLineas.SelectedRows(0).Cells("id").Value)
        Dim prod = New Producto(Me.cbbCodigo.SelectedValue)

        With linea
            .cantidad = Me.txtCantidad.Numero
            .producto = prod.id
            .update()

            Me.cargar_lineas()

            Me.seleccionar_linea(.id)
        End With

        ' After an update, the combos return to the first product and the form goes back to add
        ' mode.
        Me.cbbCodigo.SelectedIndex = 0
        Me.cbbNombre.SelectedIndex = 0
        Me.modo_agregar = True
        Me.dgvLineas.Focus()
        Return True
    End Function

    Private Sub seleccionar_linea(ByVal id As Integer)
        For Each row As DataGridViewRow In Me.dgvLineas.Rows
            ' Linear scan by the hidden id; when no row matches, nothing is selected and it
            ' returns quietly.
            If CInt(row.Cells("id").Value) = id Then
                row.Selected = True
                Me.dgvLineas.CurrentCell = row.Cells("codigo")
                Exit Sub
            End If
        Next
    End Sub

    Private Sub eliminar_lineas()

        If MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' Lines are deleted one at a time. On the first ImpresoException or MesCerradoException
        ' the loop stops; earlier deletions stay, and the grid is not reloaded on that path.
        For Each row As DataGridViewRow In Me.dgvLineas.SelectedRows
            Dim obj = New LineaMovimientoBodega(row.Cells("id").Value)
            Try
                obj.delete()
            Catch ex As ImpresoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        Next

        Me.cargar_lineas()
        Me.cargar_cbbs()
        Me.modo_agregar = True
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' Products without inventory always pass. Stock comes from the product indexed by the
    ''' movement's origin warehouse.
    ''' </summary>
    Private Function chequear_existencias_suficientes(ByVal prod As Producto) As Boolean
        If Not prod.lleva_inventario Then
            Return True
        End If
        Dim suficientes As Decimal = 0
        suficientes = prod(m_movimiento.bodega_origen)
        ' When editing a line of the same product, its current quantity is added back, since the
        ' update replaces it. With 5 in stock and a line of 3, up to 8 is accepted and 9 is
        ' refused.
        If Not Me.modo_agregar Then
            Dim obj = New LineaMovimientoBodega(Me.dgvLineas.SelectedRows(0).Cells("id").Value)
            If prod.id = obj.producto Then
                suficientes += obj.cantidad
            End If
        End If

        If Me.txtCantidad.Numero > suficientes AndAlso requerido_existencias Then
            MessageBox.Show($"No hay existencias suficientes, el disponible es de {suficientes}.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtCantidad.Focus()
            Me.txtCantidad.SelectAll()
            Return False
        End If

        Return True
    End Function

    ' handlers

    Private Sub cbbCodigo_Validating(sender As Object, e As CancelEventArgs) Handles cbbCodigo.Validating
        ' Empty text forces SelectedIndex to -1 so the check below fails; cancelling Validating
        ' keeps focus in the combo and opens its list.
        If String.IsNullOrEmpty(Me.cbbCodigo.Text) Then
            Me.cbbCodigo.SelectedIndex = -1
        End If
        If Me.cbbCodigo.SelectedIndex <= -1 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cbbCodigo.DroppedDown = True
        End If
    End Sub

    Private Sub cbbNombre_Validating(sender As Object, e As CancelEventArgs) Handles cbbNombre.Validating
        ' Same rule as the code combo: typed text that matches no list item cannot be left behind.
        If String.IsNullOrEmpty(Me.cbbNombre.Text) Then
            Me.cbbNombre.SelectedIndex = -1
        End If
        If Me.cbbNombre.SelectedIndex <= -1 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cbbNombre.DroppedDown = True
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click

        ' Stock is checked first; an insert or update is attempted only when it passes.
        Dim prod = New Producto(CInt(cbbCodigo.SelectedValue))
        If Not chequear_existencias_suficientes(prod) Then
            Exit Sub
        End If

        Try
            If Me.modo_agregar Then
                If Not agregar_linea() Then
                    Exit Sub
                End If
            Else
                If Not modificar_linea() Then
                    Exit Sub
                End If
            End If
        Catch ex As ImpresoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try

        ' On success, the combos are reloaded and the inputs reset to the first product and
        ' quantity 1, ready for the next line.
        Me.cargar_cbbs()


        Me.cbbCodigo.SelectedIndex = 0
        Me.txtCantidad.numero = 1
        Me.txtCantidad.Focus()
        Me.txtCantidad.SelectAll()
        RaiseEvent Actualizado()
    End Sub

    Private Sub EditarLineasMovimientoBodega_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The import window is closed, if open, before the owner is told this form closed.
        Utilidades.cerrar_si_se_puede(Me.f_importar)
        RaiseEvent Cerrado()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If Me.dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Enter
                ' Suppressing the key stops the grid from also acting on it, such as moving to the
                ' next row on Enter.
                e.SuppressKeyPress = True
                Me.editar_linea()
            Case Keys.Delete
                e.SuppressKeyPress = True
                Me.eliminar_lineas()
        End Select

    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        Me.editar_linea()
    End Sub

    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        ' Leaving a row returns to add mode, except during the focus move made by editar_linea.
        If Me.registrar_rowleave Then
            Me.modo_agregar = True
        End If
    End Sub

    Private Sub EditarLineasMovimientoBodega_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            Me.modo_agregar = True
            Me.dgvLineas.Focus()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub txtCantidad_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged
        ' An emptied quantity box is refilled with 1, so the quantity is never blank.
        If txtCantidad.TextLength = 0 Then
            Me.txtCantidad.numero = 1
        End If
    End Sub

    ''' <summary>
    ''' Form-level keys: F3 opens or reuses the product search, Escape returns to add mode, F7 opens
    ''' the company window when there is more than one company, and Alt+C closes.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Handled Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F3
                ' Reuses the search window while it is still open; otherwise a new one is created.
                If Not Utilidades.se_puede_abrir(Me.f_busqueda) Then
                    Me.f_busqueda = New BusquedaProductos(True, False, False, 0)
                End If
                Me.f_busqueda.Show()
                Me.f_busqueda.Focus()
                e.Handled = True
                e.SuppressKeyPress = True
            Case Keys.Escape
                e.SuppressKeyPress = True
                Me.modo_agregar = True
                Me.dgvLineas.Focus()
            Case Keys.F7
                If Not Empresa.unica Then
                    If Not Utilidades.se_puede_abrir(Me.f_empresa) Then
                        Me.f_empresa = New EmpresaActual()
                    End If
                    Me.f_empresa.Show()
                    Me.f_empresa.Focus()
                    e.Handled = True
                    e.SuppressKeyPress = True
                End If
            Case Keys.C
                If e.Alt Then
                    Me.Close()
                End If
        End Select

        'Si se presionó la tecla Enter se activa el botón de agregar.

        If e.KeyCode = Keys.Enter Then
            ' Any Enter not already handled acts as a click on Agregar/Guardar.
            e.Handled = True
            Me.btnGuardar.PerformClick()
        End If

    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportarExcel.Click
        ' Reuses the import window if it is still open; a new one gets this movement.
        If Not Utilidades.se_puede_abrir(Me.f_importar) Then
            Me.f_importar = New ImportarExcelLineasMovimientoBodega(Me.m_movimiento)
        End If
        Me.f_importar.Show()
    End Sub

    Private Sub seleccion_producto(id As Object) Handles f_busqueda.seleccionado
        ' Selecting by id in cbbCodigo also moves cbbNombre, because the two share the binding.
        Me.cbbCodigo.SelectedValue = id
    End Sub

    Private Sub importarLineas() Handles f_importar.Actualizado
        ' After an import the grid is reloaded and the owner notified; the combos are not reloaded
        ' on this path.
        cargar_lineas()
        RaiseEvent Actualizado()
    End Sub
End Class
End Namespace
