' Edits the prices of one product across price lists, with each line kept as a
' ListaPreciosProducto record. The grid is bound to the product's lines. Enter or a double-click
' copies the selected row into the editor controls and switches to edit mode. Leaving the row,
' pressing Escape or deleting lines switches back to add mode. Saving checks the entered price
' against the product's own price, then inserts or updates the line, reloads the grid and raises
' Actualizado. A session parameter, read once at construction, decides whether prices are entered
' and shown in dollars.
Namespace Gui
Public Class EditarPreciosProductos
    ''' <summary>
    ''' Product being edited; its id filters the grid and is stamped on every saved line, and its
    ''' precio or precio_dolares is the upper bound for an entered price.
    ''' </summary>
    Private p As Producto
    ''' <summary>
    ''' While False, RowLeave leaves the mode alone; it starts False, so RowLeave does nothing until
    ''' editar_linea has run once.
    ''' </summary>
    Private registrar_rowleave As Boolean
    Public Event Cerrado()
    Public Event Actualizado()
    Private Inicializado As Boolean
    Private permitidoEditar As Boolean
    Private preciosEnDolares As Boolean

    Public Sub New(producto As Producto)
        InitializeComponent()
        Me.Text = "Lista de Precios " & producto.codigo & " " & producto.nombre

        Me.p = producto
        preciosEnDolares = Sesion.parametros.precios_en_dolares

        If preciosEnDolares Then
            txtPrecio.Formato = "$#,##0.00;($#,##0.00)"
        Else
            txtPrecio.Formato = Constantes.FMoneda
        End If
        ' The editor starts with both price and percentage at zero, so a save without input stores
        ' a percentage of zero.
        txtPrecio.Minimo = 0
        txtPrecio.numero = 0
        txtPorcentaje.Valor = 0

        ' Must run after preciosEnDolares is set, because the visible price column's binding and
        ' format depend on it.
        crear_columnas()
        cargar_cbbs()
        cargar_lineas()
        ' Permission is checked once here; the grid's Enter and Delete handlers check the same
        ' flag again.
        permitidoEditar = Permiso.permitido(Tarea.Tareas.EditarFichaProducto)
        btnGuardar.Enabled = permitidoEditar
        Me.Icon = My.Resources.inventario

        ' Assigned through the property so the label and button caption match add mode from the
        ' start.
        modo_agregar = True
        Inicializado = True
    End Sub

    Private _modo_agregar As Boolean
    ''' <summary>
    ''' The setter also syncs the UI: add mode hides lblEditando and captions the button "Agregar",
    ''' edit mode shows it and uses "Guardar".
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

    ''' <summary>
    ''' Builds nine unbound-by-default columns in a fixed order. The hidden columns carry id,
    ''' id_lista, redondeo, precio and precio_dolares, which editar_linea and guardar read by name.
    ''' </summary>
    Private Sub crear_columnas()
        With Me.dgvLineas
            .Columns.AddRange( _
            New DataGridViewColumn() {New DataGridViewTextBoxColumn(), _
                                      New DataGridViewTextBoxColumn(), _
                                      New DataGridViewTextBoxColumn(), _
                                      New DataGridViewTextBoxColumn(), _
                                      New DataGridViewTextBoxColumn(), _
                                      New DataGridViewTextBoxColumn(), _
                                      New DataGridViewTextBoxColumn(), _
                                      New DataGridViewTextBoxColumn(), _
                                      New DataGridViewTextBoxColumn()})
            'Columnas ocultas
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).DataPropertyName = "lista"
            .Columns(1).HeaderText = "Lista de Precios"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(2).HeaderText = "Redondeo"
            .Columns(2).DataPropertyName = "nombre_redondeo"
            .Columns(2).Name = "nombre_redondeo"
            .Columns(2).Width = 150

            .Columns(3).HeaderText = "Porcentaje"
            .Columns(3).DataPropertyName = "porcentaje"
            .Columns(3).Name = "porcentaje"
            .Columns(3).DefaultCellStyle.Format = Constantes.FPorcentaje(3)
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).Width = 70
            .Columns(4).HeaderText = "Precio"

            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).Width = 100
            .Columns(4).Name = "precio_label"

            ' The visible column 4 is named precio_label and binds to whichever currency is
            ' active. For example, with dollars on it shows precio_dolares, while the hidden
            ' columns 7 and 8 still hold both amounts.
            If Not preciosEnDolares Then
                .Columns(4).DataPropertyName = "precio"
                .Columns(4).DefaultCellStyle.Format = Constantes.FMoneda
            Else
                .Columns(4).DataPropertyName = "precio_dolares"
                .Columns(4).DefaultCellStyle.Format = "$#,##0.00;($#,##0.00)"
            End If

            .Columns(5).DataPropertyName = "id_lista"
            .Columns(5).Name = "id_lista"
            .Columns(5).Visible = False

            .Columns(6).DataPropertyName = "redondeo"
            .Columns(6).Name = "redondeo"
            .Columns(6).Visible = False

            .Columns(7).DataPropertyName = "precio"
            .Columns(7).Name = "precio"
            .Columns(7).Visible = False

            .Columns(8).DataPropertyName = "precio_dolares"
            .Columns(8).Name = "precio_dolares"
            .Columns(8).Visible = False

        End With
    End Sub
    
    Private Sub cargar_cbbs()
        With Me.cbbRedondeo
            ' Both combos expose the record id as SelectedValue, which guardar converts with CInt
            ' and editar_linea sets back from the row.
            .DataSource = ListaPrecios.lista_redondeo
            .ValueMember = "id"
            .DisplayMember = "nombre"
        End With
        With Me.cbbLista
            .DataSource = ListaPrecios.lista
            .ValueMember = "id"
            .DisplayMember = "nombre"
        End With
    End Sub

    Private Sub cargar_lineas()
        ' Rebinding replaces the whole data source with fresh lines for this product; it is called
        ' after every save and delete so the grid shows stored values.
        Me.dgvLineas.DataSource = ListaPreciosProducto.lineas(Me.p.id)
    End Sub

    Private Sub editar_linea()
        ' Only the first entry of SelectedRows is loaded when several rows are selected.
        If Me.dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        modo_agregar = False
        If Not preciosEnDolares Then
            Me.txtPrecio.numero = nz_decimal(Me.dgvLineas.SelectedRows(0).Cells("precio").Value)
        Else
            Me.txtPrecio.numero = nz_decimal(Me.dgvLineas.SelectedRows(0).Cells("precio_dolares").Value)
        End If
        Me.txtPorcentaje.Valor = nz_decimal(Me.dgvLineas.SelectedRows(0).Cells("porcentaje").Value)
        Me.cbbLista.SelectedValue = nz_integer(Me.dgvLineas.SelectedRows(0).Cells("id_lista").Value)
        Me.cbbRedondeo.SelectedValue = nz_integer(Me.dgvLineas.SelectedRows(0).Cells("redondeo").Value)

        ' Moving focus to the combo makes the grid fire RowLeave. The flag suppresses it so the
        ' edit mode set above is not immediately reset to add mode.
        registrar_rowleave = False
        cbbLista.Focus()
        registrar_rowleave = True
        RaiseEvent Actualizado()
    End Sub
    Private Sub guardar()
        Dim precio_prod As Decimal = 0
        If Not preciosEnDolares Then
            precio_prod = p.precio
        Else
            precio_prod = p.precio_dolares
        End If
        ' The price may equal but not exceed the product's own price. For example, with a product
        ' price of 100, entering 120 shows the warning and nothing is saved, while 100 is
        ' accepted.
        If txtPrecio.Numero > precio_prod Then
            MessageBox.Show(String.Format("El precio asignado no puede ser mayor que el precio de lista {0}.", precio_prod.ToString(If(preciosEnDolares, "$#,##0.00;($#,##0.00)", Constantes.FMoneda))), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtPrecio.Focus()
            Exit Sub
        End If
        ' The rate is read at save time; the amount not typed by the user is derived from the
        ' typed one through Moneda.aDolares or Moneda.deDolares.
        Dim tasaDolares = Sesion.parametros.tasa_dolares

        If modo_agregar Then

            Dim lpp As New ListaPreciosProducto
            lpp.lista_precios = CInt(Me.cbbLista.SelectedValue)
            ' A nonzero price means a fixed price, and the percentage field is stored as
            ' Decimal.MinValue. A zero price means a percentage line, with both price fields
            ' stored as Decimal.MinValue.
            If txtPrecio.Numero <> 0 Then
                If Not preciosEnDolares Then
                    lpp.precio = txtPrecio.Numero
                    lpp.precio_dolares = Moneda.aDolares(lpp.precio, tasaDolares)
                Else
                    lpp.precio_dolares = txtPrecio.Numero
                    lpp.precio = Moneda.deDolares(lpp.precio_dolares, tasaDolares)
                End If
                lpp.porcentaje = Decimal.MinValue
            Else
                lpp.precio_dolares = Decimal.MinValue
                lpp.precio = Decimal.MinValue
                lpp.porcentaje = txtPorcentaje.Valor
            End If
            
            lpp.redondeo = CInt(Me.cbbRedondeo.SelectedValue)
            lpp.producto = Me.p.id
            lpp.insert()
        Else
            ' In edit mode the target record is the first selected row's id. This relies on the
            ' row still being selected, because leaving it after an edit switches back to add
            ' mode.
            Dim lpp As New ListaPreciosProducto(CInt(Me.dgvLineas.SelectedRows(0).Cells("id").Value))
            lpp.lista_precios = CInt(Me.cbbLista.SelectedValue)
            If txtPrecio.Numero <> 0 Then
                If Not preciosEnDolares Then
                    lpp.precio = txtPrecio.Numero
                    lpp.precio_dolares = Moneda.aDolares(lpp.precio, tasaDolares)
                Else
                    lpp.precio_dolares = txtPrecio.Numero
                    lpp.precio = Moneda.deDolares(lpp.precio_dolares, tasaDolares)
                End If

                lpp.porcentaje = Decimal.MinValue
            Else
                lpp.precio_dolares = Decimal.MinValue
                lpp.precio = Decimal.MinValue
                lpp.porcentaje = txtPorcentaje.Valor
            End If

            lpp.redondeo = CInt(Me.cbbRedondeo.SelectedValue)
            lpp.producto = Me.p.id
            lpp.update()
        End If
    End Sub
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' Clears any notice left by the price or percentage validation before saving.
        labelAviso.Visible = False
        Try
            guardar()
            cargar_lineas()
            RaiseEvent Actualizado()
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("Ya existe un precio para la lista seleccionada.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.cbbLista.Focus()
        End Try
    End Sub

    Private Sub EditarPreciosProductos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent Cerrado()
    End Sub

    Private Sub EditarPreciosProductos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Only the mode changes; the editor controls keep the values of the last edited line.
            modo_agregar = True
            Me.dgvLineas.Focus()
        End If
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If Me.dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                If permitidoEditar = False Then
                    MessageBox.Show("No tiene permiso para editar la ficha del producto.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' Suppressing the key stops the grid's default Enter handling from moving to the
                ' next row and firing RowLeave.
                e.SuppressKeyPress = True
                editar_linea()
            Case Keys.Delete
                If permitidoEditar = False Then
                    MessageBox.Show("No tiene permiso para editar la ficha del producto.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                e.SuppressKeyPress = True
                If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                    ' Each selected row is deleted on its own; a failure on one shows its message
                    ' and the loop continues with the rest. The grid is reloaded afterwards either
                    ' way.
                    For Each row As DataGridViewRow In Me.dgvLineas.SelectedRows
                        Dim lpp As New ListaPreciosProducto(CInt(row.Cells("id").Value))
                        Try
                            lpp.delete()
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                    Next
                    cargar_lineas()
                    modo_agregar = True
                    RaiseEvent Actualizado()
                End If

        End Select
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub

    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        ' Selecting another row after an edit drops back to add mode, so a save would insert
        ' rather than overwrite the row that was left.
        If registrar_rowleave Then modo_agregar = True
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub txtPorcentaje_Validated(sender As Object, e As System.EventArgs) Handles txtPorcentaje.Validated
        ' Price and percentage are mutually exclusive. For example, with price 50 already entered,
        ' validating a percentage of 10 zeroes the price and shows labelAviso.
        If txtPorcentaje.Valor > 0 And txtPrecio.Numero > 0 Then
            txtPrecio.numero = 0
            labelAviso.Visible = True
        Else
            labelAviso.Visible = False
        End If
    End Sub

    Private Sub txtPrecio_Validated(sender As Object, e As EventArgs) Handles txtPrecio.Validated
        ' This is the mirror of the percentage check: a positive price entered while a percentage
        ' is set clears the percentage.
        If txtPorcentaje.Valor > 0 And txtPrecio.Numero > 0 Then
            txtPorcentaje.Valor = 0
            labelAviso.Visible = True
        Else
            labelAviso.Visible = False
        End If
    End Sub
End Class
End Namespace
