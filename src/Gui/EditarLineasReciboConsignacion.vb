' Lets the user add, edit and delete the lines of one consignment receipt. The lines are shown in
' a grid, with product combos and quantity, price and subtotal boxes above it. The constructor
' loads the combos and the receipt's lines and starts in add mode. guardar either inserts or
' updates a line depending on modo_agregar: editarLinea clears that flag, and Escape, RowLeave,
' deleting or a finished update set it back. After each change the grid and total are reloaded by
' receipt id, and Actualizado lets the owner refresh. The import window's own Actualizado also
' reloads the lines here.
Namespace Gui
Public Class EditarLineasReciboConsignacion
  Inherits Form
#Region " Eventos "
  ''' <summary>
  ''' When False, the RowLeave handler leaves modo_agregar alone. It starts False, and editarLinea
  ''' clears it while moving focus out of the grid, so leaving the row does not switch straight back
  ''' to add mode.
  ''' </summary>
  Private registrar_rowleave As Boolean
  Public Event Cerrado()
  Public Event Actualizado()
#End Region

#Region " Variables "
  ''' <summary>
  ''' Set True only as the last step of the constructor.
  ''' </summary>
  Private inicializado As Boolean
  ''' <summary>
  ''' Supplied by the caller. guardar refuses to add or change lines when either this or
  ''' reciboImpreso is True.
  ''' </summary>
  Private mesCerrado As Boolean
  Private reciboImpreso As Boolean
  ''' <summary>
  ''' Read from ParametroGeneral. When True, focus goes back to the code combo after each add
  ''' instead of to the quantity box.
  ''' </summary>
  Private usarLector As Boolean
  Private m_recibo As ReciboConsignacion
  ''' <summary>
  ''' Declared WithEvents so actualizarImportado can handle the import window's Actualizado event.
  ''' </summary>
  Private WithEvents f_importar As ImportarExcelLineasReciboConsignacion
  Private _modo_agregar As Boolean
#End Region

#Region " Propiedades "
  ''' <summary>
  ''' Setting the flag also updates the UI. Add mode hides the editing label and labels the button
  ''' Agregar; edit mode shows the label and labels it Guardar.
  ''' </summary>
  Private Property modo_agregar As Boolean
    Get
      Return _modo_agregar
    End Get
    Set(value As Boolean)
      _modo_agregar = value
      If value Then
        lblEditando.Visible = False
        btnGuardar.Text = "Agregar"
      Else
        lblEditando.Visible = True
        btnGuardar.Text = "Guardar"
      End If
    End Set
  End Property
#End Region

  ''' <summary>
  ''' crearColumnas turns off AutoGenerateColumns and adds the bound columns before cargarLineas
  ''' sets the grid's DataSource. modo_agregar is set near the end so the button and label start in
  ''' add state.
  ''' </summary>
  Public Sub New(recibo As ReciboConsignacion, mesCerrado As Boolean, reciboImpreso As Boolean)
    InitializeComponent()
    Me.Text = "Detalle " & recibo.text(False)
    Me.mesCerrado = mesCerrado
    Me.reciboImpreso = reciboImpreso
    Me.Size = New Size(765, 560)
    m_recibo = recibo

    Me.txtSubtotal.Formato = Constantes.FMoneda
    Me.txtPrecio.Formato = Constantes.FMoneda

    cargarCbbs()

    crearColumnas()

    cargarLineas()

    txtCantidad.numero = 1

    ' Configuraciones (Parámetros):
    Dim pg As New ParametroGeneral
    usarLector = pg.usar_lector

    ' The configured standard field decides which combo keeps its tab stop: with "código" the name
    ' combo is skipped, otherwise the code combo is.
    If pg.campo_estandar_agregar_productos = "código" Then
      cbbNombre.TabStop = False
    Else
      cbbCodigo.TabStop = False
    End If

    ' When usarLector is on, this overrides the setting above: both combos keep tab stops and the
    ' quantity box is skipped.
    If usarLector Then
      cbbCodigo.TabStop = True
      cbbNombre.TabStop = True
      txtCantidad.TabStop = False
    End If

    ' Icono:
    Me.Icon = My.Resources.inventario

    ' Modo:
    modo_agregar = True

    inicializado = True
  End Sub

  Private Sub setFocus()
    If usarLector Then
      cbbCodigo.Focus()
      cbbCodigo.SelectAll()
    Else
      txtCantidad.Focus()
      txtCantidad.SelectAll()
    End If
  End Sub

  ''' <summary>
  ''' Columns are built by hand and bound by DataPropertyName to the table from
  ''' ReciboConsignacion.lineas. Other methods read cells by these Name values, and modificarLinea
  ''' and eliminarLineas read the id from Cells(0), so id has to stay first.
  ''' </summary>
  Private Sub crearColumnas()
    With dgvLineas
      .AutoGenerateColumns = False
      .Columns.AddRange(New DataGridViewColumn() _
                          {
          New DataGridViewTextBoxColumn,
          New DataGridViewTextBoxColumn,
          New DataGridViewTextBoxColumn,
          New DataGridViewTextBoxColumn,
          New DataGridViewTextBoxColumn,
          New DataGridViewTextBoxColumn,
          New DataGridViewTextBoxColumn,
          New DataGridViewTextBoxColumn
                          }
                   )

      With .Columns(0)
        .DataPropertyName = "id"
        .Visible = False
        .Name = "id"
      End With

      With .Columns(1)
        .DataPropertyName = "cantidad"
        .HeaderText = "Cantidad"
        .Name = "cantidad"
        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        .Width = 60
      End With

      With .Columns(2)
        .DataPropertyName = "codigo"
        .HeaderText = "Código"
        .Name = "codigo"
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        .FillWeight = 40
      End With

      With .Columns(3)
        .DataPropertyName = "nombre"
        .HeaderText = "Nombre"
        .Name = "nombre"
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        .FillWeight = 70
      End With

      With .Columns(4)
        ' The column is named precio but bound to precio_consignacion.
        .DataPropertyName = "precio_consignacion"
        .Name = "precio"
        .HeaderText = "Precio"
        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        .DefaultCellStyle.Format = Constantes.FMoneda
        .Width = 60
      End With

      With .Columns(5)
        .DataPropertyName = "subtotal"
        .HeaderText = "Subtotal"
        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        .DefaultCellStyle.Format = Constantes.FMoneda
        .Width = 60
      End With

      With .Columns(6)
        .DataPropertyName = "recibo"
        .Name = "recibo"
        .Visible = False
      End With

      With .Columns(7)
        .DataPropertyName = "id_producto"
        .Name = "id_producto"
        .Visible = False
      End With
    End With
  End Sub

  ''' <summary>
  ''' Both combos share one DataView, so in WinForms they share one binding position: picking a code
  ''' selects the matching name and the reverse. para_editar is passed straight to
  ''' Producto.listaConsignacion.
  ''' </summary>
  Private Sub cargarCbbs(Optional ByVal para_editar As Boolean = False)
    Dim tabla As DataTable = Nothing

    tabla = Producto.listaConsignacion(para_editar)

    Dim vista As New DataView(tabla)

    With cbbCodigo
      .DataSource = vista
      .DisplayMember = "codigo"
      .ValueMember = "id"
    End With

    With cbbNombre
      .DataSource = vista
      .DisplayMember = "nombre"
      .ValueMember = "id"
    End With
  End Sub

  ''' <summary>
  ''' Rebinds the grid and recomputes the total from stored data by receipt id. Every insert,
  ''' update, delete and import calls it.
  ''' </summary>
  Private Sub cargarLineas()
    dgvLineas.DataSource = ReciboConsignacion.lineas(m_recibo.id)
    lblTotal.moneda = ReciboConsignacion.montoTotal(m_recibo.id)
  End Sub

  ''' <summary>
  ''' Builds a line from the form values, with the product taken from cbbCodigo.SelectedValue. It
  ''' inserts the line, reloads the grid and reselects the row by linea.id, then returns True.
  ''' </summary>
  Private Function agregarLinea(ByRef producto As Producto) As Boolean
    Dim linea As New LineaReciboConsignacion()

    linea.idRelacion = m_recibo.id
    linea.cantidad = txtCantidad.numero
    linea.producto = cbbCodigo.SelectedValue
    linea.monto = txtSubtotal.numero
    linea.insert()

    cargarLineas()

    seleccionarLinea(linea.id)

    linea = Nothing

    setFocus()

    Return True
  End Function

  ''' <summary>
  ''' Switches to edit mode and fills the inputs from the first selected row. Code and name text
  ''' come from the grid cells, and quantity and amount from the line reloaded by id. The unit price
  ''' is amount / quantity rounded to two places with banker's rounding, e.g. 2.50 / 4 = 0.625 gives
  ''' 0.62.
  ''' </summary>
  Private Sub editarLinea()
    If dgvLineas.SelectedRows.Count = 0 Then Exit Sub

    modo_agregar = False

    With dgvLineas.SelectedRows(0)
      Dim linea As New LineaReciboConsignacion(.Cells("id").Value)
      cbbCodigo.Text = .Cells("codigo").Value
      cbbNombre.Text = .Cells("nombre").Value
      txtCantidad.numero = linea.cantidad
      txtSubtotal.numero = linea.monto
      txtPrecio.numero = Decimal.Round(linea.monto / linea.cantidad, 2, MidpointRounding.ToEven)
      ' RowLeave is muted while SelectNextControl moves focus to the next tab-stop control after
      ' btnGuardar in pnlTop, wrapping around. Without this, leaving the row would reset
      ' modo_agregar right after it was cleared.
      registrar_rowleave = False
      pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
      registrar_rowleave = True
    End With
  End Sub

  Private Function modificarLinea(ByRef producto As Producto) As Boolean
    ' Reloads the line by the id in column 0 of the first selected row. That row must still be the
    ' one loaded by editarLinea.
    Dim linea As New LineaReciboConsignacion(dgvLineas.SelectedRows(0).Cells(0).Value)
    linea.cantidad = txtCantidad.numero
    linea.producto = producto.id
    linea.monto = txtSubtotal.numero
    linea.update()

    cargarLineas()

    seleccionarLinea(linea.id)

    linea = Nothing

    modo_agregar = True
    dgvLineas.Focus()

    Return True
  End Function

  ''' <summary>
  ''' Only a zero quantity is rejected; negative quantities pass.
  ''' </summary>
  Private Function validarLinea() As Boolean
    If txtCantidad.numero = 0 Then
      MessageBox.Show($"La cantidad no puede ser 0.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      setFocus()
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' Deletes every selected row after one confirmation. A failing delete shows its message and the
  ''' loop goes on with the rest. Grid, combos, mode and owner are refreshed afterwards either way.
  ''' </summary>
  Private Sub eliminarLineas()
    Dim msj As String = My.Resources.DeseaEliminarVarios

    If DialogResult.No = MessageBox.Show(String.Format(msj, "las líneas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
      Exit Sub
    End If

    For Each row As DataGridViewRow In dgvLineas.SelectedRows
      Dim linea As New LineaReciboConsignacion(row.Cells(0).Value)
      Try
        linea.delete()
      Catch ex As Exception
        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      End Try
    Next

    cargarLineas()
    cargarCbbs()
    modo_agregar = True
    RaiseEvent Actualizado()
  End Sub

  ''' <summary>
  ''' Scans the grid rows in order. Setting CurrentCell to that row's codigo cell brings it into
  ''' view. If no row has the id, nothing is selected.
  ''' </summary>
  Private Sub seleccionarLinea(ByVal id As Integer)
    For Each row As DataGridViewRow In dgvLineas.Rows
      If CInt(row.Cells("id").Value) = id Then
        row.Selected = True
        dgvLineas.CurrentCell = row.Cells("codigo")
        Exit For
      End If
    Next
  End Sub

  ''' <summary>
  ''' Checks run in this order: quantity, closed month, printed receipt. Only then is the product
  ''' built from the code combo, and the line added or updated according to modo_agregar.
  ''' </summary>
  Private Sub guardar()
    If Not validarLinea() Then Exit Sub

    If mesCerrado Then
      MessageBox.Show("No puede continuar porque el mes está cerrado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Return
    End If

    If reciboImpreso Then
      MessageBox.Show("No puede continuar porque el recibo ya fue impreso.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Return
    End If

    Dim producto As New Producto(cbbCodigo.SelectedValue)

    If modo_agregar Then
      agregarLinea(producto)
    Else
      modificarLinea(producto)
    End If
  End Sub

  ''' <summary>
  ''' Empty text clears the selection. With no item selected, Cancel keeps focus on the combo and
  ''' the list drops down, so only a product from the list can be chosen.
  ''' </summary>
  Private Sub cbbCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbCodigo.Validating
    If String.IsNullOrEmpty(cbbCodigo.Text) Then
      cbbCodigo.SelectedIndex = -1
    End If
    If cbbCodigo.SelectedIndex <= -1 Then
      e.Cancel = True
      MessageBox.Show("Por favor seleccione un elemento de la lista",
                      Application.ProductName,
                      MessageBoxButtons.OK,
                      MessageBoxIcon.Warning)
      cbbCodigo.DroppedDown = True
    End If
  End Sub

  ''' <summary>
  ''' Same rule as the code combo, applied to the name combo.
  ''' </summary>
  Private Sub cbbNombre_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cbbNombre.Validating
    If String.IsNullOrEmpty(cbbNombre.Text) Then
      cbbNombre.SelectedIndex = -1
    End If
    If cbbNombre.SelectedIndex <= -1 Then
      e.Cancel = True
      MessageBox.Show("Por favor seleccione un elemento de la lista",
                      Application.ProductName,
                      MessageBoxButtons.OK,
                      MessageBoxIcon.Warning)
      cbbNombre.DroppedDown = True
    End If
  End Sub

  Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
    guardar()
    RaiseEvent Actualizado()
  End Sub

  ''' <summary>
  ''' Closes the import window along with this form, then notifies the owner.
  ''' </summary>
  Private Sub EditarLineas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    Utilidades.cerrar_si_se_puede(f_importar)
    RaiseEvent Cerrado()
  End Sub

#Region " Eventos del TextBox "
  ''' <summary>
  ''' Reuses the import window when Utilidades.se_puede_abrir reports it can be opened; otherwise a
  ''' new one is created for this receipt.
  ''' </summary>
  Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
    If Not Utilidades.se_puede_abrir(f_importar) Then
      f_importar = New ImportarExcelLineasReciboConsignacion(m_recibo)
    End If
    f_importar.Show()
  End Sub

  ''' <summary>
  ''' F3 opens product search, and its seleccionado event sets the code combo. F7 opens the current
  ''' company window unless Empresa.unica is set. Alt+C closes the form.
  ''' </summary>
  Protected Overrides Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    Select Case e.KeyCode
      Case Keys.F3
        If Utilidades.se_puede_abrir(f_busqueda) = False Then
          f_busqueda = New BusquedaProductos(True, False, True, 0)
        End If
        f_busqueda.Show()
        f_busqueda.Focus()

      Case Keys.F7
        If Empresa.unica Then Exit Sub
        If Utilidades.se_puede_abrir(f_empresa) = False Then
          f_empresa = New EmpresaActual
        End If
        f_empresa.Show()
        f_empresa.Focus()

      Case Keys.C
        If e.Alt Then Me.Close()

    End Select
  End Sub

  Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
    editarLinea()
  End Sub

  ''' <summary>
  ''' Enter edits and Delete removes. SuppressKeyPress stops the grid from also handling those keys
  ''' itself.
  ''' </summary>
  Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
    If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
    Select Case e.KeyCode
      Case Keys.Enter
        e.SuppressKeyPress = True
        editarLinea()
      Case Keys.Delete
        e.SuppressKeyPress = True
        eliminarLineas()
    End Select
  End Sub

  ''' <summary>
  ''' Leaving a row returns to add mode, except while editarLinea has muted this handler.
  ''' </summary>
  Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
    If registrar_rowleave Then
      modo_agregar = True
    End If
  End Sub

  ''' <summary>
  ''' Escape drops an edit back to add mode and returns focus to the grid; the input boxes keep
  ''' their values.
  ''' </summary>
  Private Sub EditarLineasReciboConsignacion_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.Escape Then
      e.SuppressKeyPress = True
      modo_agregar = True
      dgvLineas.Focus()
    End If
  End Sub

#End Region

  Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
    Me.Close()
  End Sub

  Private Sub txtCantidad_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged
    ' An emptied quantity box falls back to 1.
    If txtCantidad.TextLength = 0 Then txtCantidad.numero = 1
  End Sub

  Private Sub txtSubtotal_Validated(sender As Object, e As EventArgs) Handles txtSubtotal.Validated
    ' Quantity is divided here, so a zero quantity leaves the price as it is. For example, 25.00 / 4 = 6.25.
    If txtCantidad.numero = 0 Then Exit Sub
    txtPrecio.numero = Decimal.Round(txtSubtotal.numero / txtCantidad.numero, 2, MidpointRounding.ToEven)
  End Sub

  ''' <summary>
  ''' The subtotal follows price times quantity. A rounded price does not give back the original
  ''' amount: 3.33 × 3 = 9.99, not 10.00.
  ''' </summary>
  Private Sub txtCantidad_Validated(sender As Object, e As EventArgs) Handles txtCantidad.Validated
    txtSubtotal.numero = txtPrecio.numero * txtCantidad.numero
  End Sub

  Private Sub seleccion_producto(id As Object) Handles f_busqueda.seleccionado
    ' Setting SelectedValue on the code combo also moves the name combo through the shared view.
    cbbCodigo.SelectedValue = id
  End Sub

  Private Sub actualizarImportado() Handles f_importar.Actualizado
    ' After an import the grid and total are reloaded and the owner is notified.
    cargarLineas()
    RaiseEvent Actualizado()
  End Sub
End Class
End Namespace
