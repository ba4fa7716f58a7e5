' Lists, adds, edits, deletes, reorders, discounts, imports and prints the lines of one quotation
' (Cotizacion). The constructor sets the currency format, builds the grid columns, applies
' parameters and permissions, fills both product combo boxes from one shared table and loads the
' lines. After that, inicializado lets combo changes load list prices. Quantity, price, discount
' and subtotal are kept in step by calcular_subtotal after each field validates. btnGuardar sends
' a save to guardar_abierto (free-text line) or guardar_normal (catalog product) according to
' modo_abierto, and each of these inserts or updates according to modo_agregar. Saves, deletions,
' general discounts and imports reload the grid from the database and raise Actualizado.
Imports DORSANIA.General.Funciones

Imports PerpetuumSoft.Reporting.Components

Namespace Gui
Public Class EditarLineasCotizacion
    Inherits Form
    ''' <summary>
    ''' The quotation being edited. Its es_dolarizada flag decides whether the entry fields hold
    ''' dollars or local currency, and its tasa converts between the two.
    ''' </summary>
    Dim m_cotizacion As Cotizacion
    ''' <summary>
    ''' Gates editar_linea, the grid's Enter and Delete keys, and the save button. It is assigned
    ''' near the end of the constructor, after the lines are loaded.
    ''' </summary>
    Dim _permitido_editar As Boolean
    ''' <summary>
    ''' Taken from the VentasCodigoAbierto permission. Without it, editar_linea will not load an
    ''' open-code line into the entry fields.
    ''' </summary>
    Dim _permitido_abiertos As Boolean
    ''' <summary>
    ''' False while the constructor runs, so selection changes caused by data binding do not call
    ''' cargar_precio. cargar_cbbs loads the first price explicitly instead.
    ''' </summary>
    Dim inicializado As Boolean
    ''' <summary>
    ''' Starts False, so RowLeave does not return to add mode until the first editar_linea.
    ''' editar_linea clears it while focus leaves the grid, so RowLeave cannot reset the quantity it
    ''' has just loaded.
    ''' </summary>
    Dim registrar_rowleave As Boolean

    Public Event Cerrado()
    ''' <summary>
    ''' Raised after lines change, so the owner can refresh its view of the quotation.
    ''' </summary>
    Public Event Actualizado()

    ''' <summary>
    ''' Reused while it can still be opened. Its Seleccion event applies a percentage to the whole
    ''' quotation in aplicar_descuento.
    ''' </summary>
    Private WithEvents f_descuento As SeleccionarDescuento
    ''' <summary>
    ''' Set by actualizarMoneda. It must be set before crear_columnas, because the money columns
    ''' copy it once.
    ''' </summary>
    Dim formatoMoneda As String

    ''' <summary>
    ''' Reused while it can still be opened. Its Actualizado event reloads the grid through
    ''' actualizarImportado.
    ''' </summary>
    Private WithEvents f_importar As ImportarExcelLineasCotizacion

    ''' <summary>
    ''' The call order matters: the format comes before the columns, and the combos are filled while
    ''' inicializado is still False. The quantity starts at 1, and the discount is validated against
    ''' 1 × price before the first subtotal is computed.
    ''' </summary>
    Public Sub New(ByRef cotizacion As Cotizacion, permitido_editar As Boolean)
        InitializeComponent()

        Me.Size = New Size(900, 580)
        m_cotizacion = cotizacion
        actualizarMoneda()
        Me.Text = "Detalle Cotización No." & cotizacion.numero
        dgvLineas.AutoGenerateColumns = False

        crear_columnas()
        ajustar_segun_parametros()
        dar_permisos()
        cargar_cbbs()
        cargar_lineas()
        txtCantidad.set_numero(Decimal.One)
        txtDescuento.validar(txtPrecio.Numero * txtCantidad.Numero, True)
        calcular_subtotal()

        actualizar_total()

        _permitido_editar = permitido_editar

        Me.Icon = My.Resources.clientes

        ' Uses the property, so lblEditando is hidden, the button reads Agregar and the quantity
        ' is set to 1.
        modo_agregar = True

        btnGuardar.Enabled = _permitido_editar

        inicializado = True
    End Sub


    Dim _modo_agregar As Boolean
    ''' <summary>
    ''' The setter also updates the UI. Setting True always resets the quantity to 1, so any path
    ''' that returns to add mode discards a typed quantity.
    ''' </summary>
    Private Property modo_agregar() As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(ByVal value As Boolean)
            _modo_agregar = value
            If _modo_agregar Then
                lblEditando.Visible = False
                btnGuardar.Text = "Agregar"
                txtCantidad.set_numero(Decimal.One)
            Else
                lblEditando.Visible = True
                btnGuardar.Text = "Guardar"
            End If

        End Set
    End Property

    Dim _modo_abierto As Boolean
    ''' <summary>
    ''' The setter calls cambiar_modo on every assignment, even when the value is unchanged.
    ''' </summary>
    Private Property modo_abierto() As Boolean
        Get
            Return _modo_abierto
        End Get
        Set(ByVal value As Boolean)
            _modo_abierto = value
            cambiar_modo()
        End Set
    End Property

    ''' <summary>
    ''' Dollarized quotations get a dollar format in which negatives appear in parentheses; others
    ''' use FMoneda. The total label is reset to zero in that format, and actualizar_total later
    ''' shows the real amount.
    ''' </summary>
    Sub actualizarMoneda()
        If m_cotizacion.es_dolarizada Then
            formatoMoneda = "$#,##0.00;($#,##0.00)"
        Else
            formatoMoneda = FMoneda
        End If
        lblTotal.moneda(formatoMoneda) = Decimal.Zero
        txtPrecio.Formato = formatoMoneda
        txtSubtotal.Formato = formatoMoneda
    End Sub

    ''' <summary>
    ''' Setting chkAbierto.Checked here fires chkAbierto_CheckedChanged when the value changes, so
    ''' the form may switch to free-text entry before the combos are filled.
    ''' </summary>
    Private Sub ajustar_segun_parametros()
        Dim param As ParametroGeneral = Sesion.parametros

        If Permiso.permitido(Tarea.Tareas.VentasCodigoAbierto) Then
            chkAbierto.Checked = param.default_abierto
        End If

        ' Only the field chosen as standard keeps its tab stop, so tabbing lands on the preferred
        ' way of picking a product.
        If param.campo_estandar_agregar_productos = "código" Then
            cbbNombre.TabStop = False
        Else
            cbbCodigo.TabStop = False
        End If


    End Sub

    ''' <summary>
    ''' Ten text columns bound by DataPropertyName to the table from Cotizacion.lineas. Other
    ''' methods read cells by the Name set here (id, codigo, nombre, cantidad, precio, descuento,
    ''' grupo, observaciones), so renaming one breaks those lookups. The column named codigo is
    ''' bound to the producto field.
    ''' </summary>
    Sub crear_columnas()
        With dgvLineas
            .Columns.Clear()

            .Columns.AddRange(New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                                New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                                New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                                New DataGridViewTextBoxColumn)


            'id
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            'grupo 
            .Columns(1).DataPropertyName = "grupo"
            .Columns(1).HeaderText = "Grupo"
            .Columns(1).Width = 100
            .Columns(1).Name = "grupo"


            'cantidad 
            .Columns(2).DataPropertyName = "cantidad"
            .Columns(2).Name = "cantidad"
            .Columns(2).HeaderText = "Cantidad"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).Width = 60



            'codigo
            .Columns(3).DataPropertyName = "producto"
            .Columns(3).HeaderText = "Código"
            ' Matches the code combo's width, so the grid lines up under the entry row.
            .Columns(3).Width = cbbCodigo.Width
            .Columns(3).Name = "codigo"


            'nombre
            .Columns(4).DataPropertyName = "nombre"
            .Columns(4).HeaderText = "Nombre"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(4).Name = "nombre"


            'precio 
            .Columns(5).DataPropertyName = "precio"
            .Columns(5).Name = "precio"
            .Columns(5).HeaderText = "Precio"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The format is copied when the column is created, so changing formatoMoneda
            ' afterwards does not restyle the grid.
            .Columns(5).DefaultCellStyle.Format = formatoMoneda
            .Columns(5).Width = 60


            'descuento 
            .Columns(6).DataPropertyName = "descuento"
            .Columns(6).HeaderText = "Descuento"
            .Columns(6).Name = "descuento"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = formatoMoneda
            .Columns(6).Width = 65


            'total 
            .Columns(7).DataPropertyName = "total"
            .Columns(7).HeaderText = "Subtotal"
            .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Format = formatoMoneda
            .Columns(7).Width = 60


            'id producto 
            .Columns(8).DataPropertyName = "id_producto"
            .Columns(8).Visible = False


            'observaciones
            .Columns(9).DataPropertyName = "observaciones"
            .Columns(9).Name = "observaciones"
            .Columns(9).Visible = False

        End With

    End Sub

    ''' <summary>
    ''' Both combos use the same DataTable as DataSource. In WinForms they then share one
    ''' CurrencyManager, so picking a code also selects the matching name and the reverse.
    ''' </summary>
    Private Sub cargar_cbbs(Optional ByVal para_editar As Boolean = False)
        Dim dtb As DataTable = Producto.listaVentas(False, True)

        With cbbCodigo
            .DisplayMember = "codigo"
            .ValueMember = "id"
            .DataSource = dtb

            'Cargo todos los códigos en el AutoCompleteCustomSource
            Dim source(dtb.Rows.Count - 1) As String
            For i As Integer = 0 To dtb.Rows.Count - 1 Step 1
                source(i) = dtb.Rows(i)("codigo").ToString
            Next
            ' AddRange appends to the existing list, so calling this method twice would duplicate
            ' the entries.
            .AutoCompleteCustomSource.AddRange(source)
        End With

        With cbbNombre
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = dtb

            'Cargo todos los Nombres en el AutoCompleteCustomSource
            Dim source(dtb.Rows.Count - 1) As String
            For i As Integer = 0 To dtb.Rows.Count - 1 Step 1
                source(i) = dtb.Rows(i)("nombre").ToString
            Next
            .AutoCompleteCustomSource.AddRange(source)
        End With


        cargar_precio()

    End Sub

    ''' <summary>
    ''' Rebinding replaces every row and clears the selection, which is why callers reselect by id
    ''' afterwards.
    ''' </summary>
    Sub cargar_lineas()
        dgvLineas.DataSource = Cotizacion.lineas(m_cotizacion.id)
    End Sub

    ''' <summary>
    ''' Looks up the list price of the selected product. For a dollarized quotation it converts the
    ''' price with tasa, rounded to 2 decimals. It then refreshes the subtotal.
    ''' </summary>
    Sub cargar_precio()
        Dim precio As Decimal = Producto.precio_lista(CInt(cbbCodigo.SelectedValue))

        If m_cotizacion.es_dolarizada Then
            precio = Moneda.aDolares(precio, m_cotizacion.tasa, 2)
        End If

        txtPrecio.set_numero(precio)

        calcular_subtotal()
    End Sub

    ''' <summary>
    ''' actualizarMonto recomputes the totals on the quotation object. The label then shows
    ''' whichever amount matches the quotation's currency.
    ''' </summary>
    Sub actualizar_total()
        m_cotizacion.actualizarMonto()

        Dim monto As Decimal
        If m_cotizacion.es_dolarizada Then
            monto = m_cotizacion.monto_dolares
        Else
            monto = m_cotizacion.monto
        End If

        lblTotal.moneda(formatoMoneda) = monto

    End Sub


    ''' <summary>
    ''' Subtotal = quantity × price − discount, rounded to 2 decimals with banker's rounding. For
    ''' example, 3 × 12.50 − 5 = 32.50, and a raw 2.345 becomes 2.34.
    ''' </summary>
    Sub calcular_subtotal()
        Dim st As Decimal = Decimal.Round(Decimal.Subtract(txtCantidad.Numero * txtPrecio.Numero, txtDescuento.Monto), 2, MidpointRounding.ToEven)
        txtSubtotal.set_numero(st)
    End Sub


    ''' <summary>
    ''' Copies the first selected row into the entry fields and switches to edit mode. The line is
    ''' read from the database to learn whether it uses an open code.
    ''' </summary>
    Private Sub editar_linea()
        If Not _permitido_editar Then Return

        If dgvLineas.SelectedRows.Count = 0 Then Return

        With dgvLineas.SelectedRows(0)
            Dim linea As New LineaCotizacion(.Cells("id").Value)

            If linea.codigo_abierto = True And Not _permitido_abiertos Then
                Return
            End If

            ' When the value changes, this fires chkAbierto_CheckedChanged, which switches the
            ' mode and clears the fields. That is why the fields are filled only after this line,
            ' and why modo_abierto below already matches the line.
            chkAbierto.Checked = linea.codigo_abierto
            txtCantidad.set_numero(.Cells("cantidad").Value)
            If modo_abierto Then
                txtDescripcion.Text = .Cells("nombre").Value
            Else
                cbbCodigo.Text = .Cells("codigo").Value
                cbbNombre.Text = .Cells("nombre").Value
            End If
            txtPrecio.set_numero(nz_decimal(.Cells("precio").Value))
            txtDescuento.Text = .Cells("descuento").Value.ToString
            ' The discount is checked again against the loaded quantity × price.
            txtDescuento.validar(txtCantidad.Numero * txtPrecio.Numero, True)

            txtGrupo.Text = nz_string(.Cells("grupo").Value)
            txtNotas.Text = nz_string(.Cells("observaciones").Value)
            calcular_subtotal()

            registrar_rowleave = False
            ' Moving focus out of the grid can raise RowLeave. The flag is off around this line so
            ' add mode is not restored here.
            pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
            registrar_rowleave = True
        End With

        txtCantidad.Focus()
        txtCantidad.SelectAll()

        ' Set last, so nothing earlier in the method switches the form back to add mode.
        modo_agregar = False
        RaiseEvent Actualizado()

    End Sub


    ''' <summary>
    ''' Saves a free-text line from txtDescripcion. The amounts typed are in the quotation's
    ''' currency, and the other currency is derived with tasa, rounded to 2 decimals. Both
    ''' currencies are stored on the line.
    ''' </summary>
    Private Sub guardar_abierto()
        If String.IsNullOrEmpty(txtDescripcion.Text) Then
            MessageBox.Show("Por favor ingrese un nombre.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDescripcion.Focus()
            Return
        End If


        If modo_agregar Then
            ' A line created with Integer.MinValue is filled in and inserted. Its id is read
            ' afterwards to reselect the new row.
            Dim linea As New LineaCotizacion(Integer.MinValue)

            With linea
                .idRelacion = m_cotizacion.id
                .cantidad = txtCantidad.Numero

                If m_cotizacion.es_dolarizada Then
                    .monto_dolares = txtPrecio.Numero
                    .descuento_dolares = txtDescuento.Monto

                    .monto = Moneda.deDolares(txtPrecio.Numero, m_cotizacion.tasa, 2)
                    .descuento = Moneda.deDolares(txtDescuento.Monto, m_cotizacion.tasa, 2)
                Else
                    .monto = txtPrecio.Numero
                    .descuento = txtDescuento.Monto

                    .monto_dolares = Moneda.aDolares(txtPrecio.Numero, m_cotizacion.tasa, 2)
                    .descuento_dolares = Moneda.aDolares(txtDescuento.Monto, m_cotizacion.tasa, 2)
                End If


                .descripcion = txtDescripcion.Text

                .grupo = txtGrupo.Text
                .observaciones = txtNotas.Text

                Try
                    .insert()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                    Return
                End Try

                cargar_lineas()
                seleccionar_linea(linea.id)
            End With
        Else
            ' Edit mode updates the first selected row, which is expected to be the row
            ' editar_linea loaded.
            Dim linea_old As New LineaCotizacion(CInt(dgvLineas.SelectedRows(0).Cells("id").Value))
            With linea_old
                .cantidad = txtCantidad.Numero

                If m_cotizacion.es_dolarizada Then
                    .monto_dolares = txtPrecio.Numero
                    .descuento_dolares = txtDescuento.Monto

                    .monto = Moneda.deDolares(txtPrecio.Numero, m_cotizacion.tasa, 2)
                    .descuento = Moneda.deDolares(txtDescuento.Monto, m_cotizacion.tasa, 2)
                Else
                    .monto = txtPrecio.Numero
                    .descuento = txtDescuento.Monto

                    .monto_dolares = Moneda.aDolares(txtPrecio.Numero, m_cotizacion.tasa, 2)
                    .descuento_dolares = Moneda.aDolares(txtDescuento.Monto, m_cotizacion.tasa, 2)
                End If

                .descripcion = txtDescripcion.Text

                .grupo = txtGrupo.Text
                .observaciones = txtNotas.Text

                Try
                    .update()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                    Return
                End Try

                cargar_lineas()
                seleccionar_linea(linea_old.id)

                modo_agregar = True
                dgvLineas.Focus()

            End With
        End If

        ' The entry fields are reset for the next line in both branches. The early returns above
        ' skip this reset.
        txtCantidad.set_numero(Decimal.One)
        txtCantidad.Focus()
        txtCantidad.SelectAll()

        txtDescripcion.Clear()
        txtPrecio.set_numero(Decimal.Zero)
        txtDescuento.reset()
        calcular_subtotal()

    End Sub

    ''' <summary>
    ''' Saves a line for the catalog product chosen in cbbCodigo. An empty catalog stops here, and a
    ''' product whose id comes back as Integer.MinValue is treated as no selection.
    ''' </summary>
    Private Sub guardar_normal()
        If Me.cbbCodigo.Items.Count = 0 Then
            MessageBox.Show("No hay productos en el catálogo de productos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim producto As New Producto(CInt(cbbCodigo.SelectedValue))


        If producto.id = Integer.MinValue Then
            MessageBox.Show("Por favor seleccione un producto.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbbCodigo.Focus()
            cbbCodigo.DroppedDown = True
            Return
        End If


        If modo_agregar Then
            Dim linea As New LineaCotizacion(Integer.MinValue)

            With linea
                .idRelacion = m_cotizacion.id
                .cantidad = txtCantidad.Numero

                If m_cotizacion.es_dolarizada Then
                    .monto_dolares = txtPrecio.Numero
                    .descuento_dolares = txtDescuento.Monto

                    .monto = Moneda.deDolares(txtPrecio.Numero, m_cotizacion.tasa, 2)
                    .descuento = Moneda.deDolares(txtDescuento.Monto, m_cotizacion.tasa, 2)
                Else
                    .monto = txtPrecio.Numero
                    .descuento = txtDescuento.Monto

                    .monto_dolares = Moneda.aDolares(txtPrecio.Numero, m_cotizacion.tasa, 2)
                    .descuento_dolares = Moneda.aDolares(txtDescuento.Monto, m_cotizacion.tasa, 2)
                End If

                ' Only the product id is stored; no description is set on a catalog line.
                .producto = producto.id

                .grupo = txtGrupo.Text
                .observaciones = txtNotas.Text

                Try
                    .insert()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                    Return
                End Try


                cargar_lineas()
                seleccionar_linea(linea.id)

            End With
            ' In add mode the quantity is reset here. In edit mode the modo_agregar setter does
            ' the same.
            txtCantidad.set_numero(Decimal.One)
            txtCantidad.Focus()
            txtCantidad.SelectAll()

        Else
            Dim linea_old As New LineaCotizacion(CInt(dgvLineas.SelectedRows(0).Cells("id").Value))
            With linea_old
                .cantidad = txtCantidad.Numero

                If m_cotizacion.es_dolarizada Then
                    .monto_dolares = txtPrecio.Numero
                    .descuento_dolares = txtDescuento.Monto

                    .monto = Moneda.deDolares(txtPrecio.Numero, m_cotizacion.tasa, 2)
                    .descuento = Moneda.deDolares(txtDescuento.Monto, m_cotizacion.tasa, 2)
                Else
                    .monto = txtPrecio.Numero
                    .descuento = txtDescuento.Monto

                    .monto_dolares = Moneda.aDolares(txtPrecio.Numero, m_cotizacion.tasa, 2)
                    .descuento_dolares = Moneda.aDolares(txtDescuento.Monto, m_cotizacion.tasa, 2)
                End If

                .producto = producto.id

                .grupo = txtGrupo.Text
                .observaciones = txtNotas.Text

                Try
                    .update()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                    Return
                End Try

                cargar_lineas()
                seleccionar_linea(linea_old.id)

                modo_agregar = True
                dgvLineas.Focus()

            End With
        End If

        ' Runs after both save paths. The early returns on a closed month skip it and keep the
        ' discount.
        txtDescuento.reset()

    End Sub

    ''' <summary>
    ''' Shows the description box in free-text mode and the code/name combos otherwise, and resizes
    ''' the top row to fit. In free-text mode the price is always editable. In catalog mode it
    ''' becomes read-only without the ModificarPrecios permission.
    ''' </summary>
    Private Sub cambiar_modo()
        lblNombre.Visible = Not modo_abierto
        txtDescripcion.Visible = modo_abierto
        cbbCodigo.Visible = Not modo_abierto
        cbbNombre.Visible = Not modo_abierto

        If modo_abierto Then
            Me.TableLayoutPanel1.RowStyles(0).Height = 229
            lblCodigo.Text = "Nombre"
            lblMensaje.Text = String.Empty
            txtPrecio.ReadOnly = False
            txtPrecio.TabStop = True
        Else
            Me.TableLayoutPanel1.RowStyles(0).Height = 199

            lblCodigo.Text = "Código"

            If Not Permiso.permitido(Tarea.Tareas.ModificarPrecios) Then
                txtPrecio.ReadOnly = True
                txtPrecio.TabStop = False
            End If

        End If

        txtCantidad.Focus()
        txtCantidad.SelectAll()

    End Sub


    ''' <summary>
    ''' The open-code checkbox is visible only with the VentasCodigoAbierto permission.
    ''' </summary>
    Private Sub dar_permisos()
        _permitido_abiertos = Permiso.permitido(Tarea.Tareas.VentasCodigoAbierto)
        chkAbierto.Visible = Permiso.permitido(Tarea.Tareas.VentasCodigoAbierto)

    End Sub

    ''' <summary>
    ''' Selects the first row whose id matches and makes its codigo cell current, which moves the
    ''' grid's current row. If no row matches, nothing changes.
    ''' </summary>
    Private Sub seleccionar_linea(ByVal id As Integer)
        For Each r As DataGridViewRow In dgvLineas.Rows
            If CInt(r.Cells("id").Value) = id Then
                r.Selected = True
                dgvLineas.CurrentCell = r.Cells("codigo")
                Return
            End If
        Next
    End Sub


    ''' <summary>
    ''' Asks once, then deletes every selected line one at a time. On a closed-month error it stops
    ''' at that line: lines deleted before it stay deleted, and the grid is not reloaded.
    ''' </summary>
    Private Sub eliminar_lineas()

        If Windows.Forms.DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Return

        For Each row As DataGridViewRow In dgvLineas.SelectedRows

            Dim linea As New LineaCotizacion(CInt(row.Cells.Item("id").Value))

            Try
                linea.delete()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtCantidad.Focus()
                txtCantidad.SelectAll()
                Return
            End Try

        Next
        
        lblTotal.moneda = m_cotizacion.subtotal()

        cargar_lineas()
        calcular_subtotal()
        actualizar_total()

        modo_agregar = True

        RaiseEvent Actualizado()

    End Sub


    ''' <summary>
    ''' Gated so that binding changes in the constructor do not load prices.
    ''' </summary>
    Private Sub cbbCodigo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbbCodigo.SelectedIndexChanged
        If inicializado Then
            cargar_precio()
        End If
    End Sub

    ''' <summary>
    ''' Empty text clears the selection. Typed text that matches no item also leaves the index at
    ''' -1, and cancelling keeps focus in the combo. An empty catalog lets focus leave.
    ''' </summary>
    Private Sub cbbCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbbCodigo.Validating
        If String.IsNullOrEmpty(cbbCodigo.Text) Then cbbCodigo.SelectedIndex = -1

        If cbbCodigo.SelectedIndex <= -1 AndAlso Not cbbCodigo.Items.Count = 0 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbCodigo.DroppedDown = True
            Return
        End If

    End Sub

    ''' <summary>
    ''' Same rule as the code combo, applied to the name combo.
    ''' </summary>
    Private Sub cbbNombre_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbbNombre.Validating
        If String.IsNullOrEmpty(cbbNombre.Text) Then cbbNombre.SelectedIndex = -1

        If cbbNombre.SelectedIndex <= -1 AndAlso Not cbbNombre.Items.Count = 0 Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbNombre.DroppedDown = True
            Return
        End If

    End Sub

    ''' <summary>
    ''' The total is recomputed and Actualizado is raised even when the save returned early.
    ''' </summary>
    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        If modo_abierto Then
            guardar_abierto()
        Else
            guardar_normal()
        End If


        actualizar_total()
        RaiseEvent Actualizado()
    End Sub

    Private Sub txtDescuento_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescuento.Validated
        calcular_subtotal()
    End Sub

    Private Sub txtCantidad_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.Validated
        ' An emptied quantity falls back to 1 before the subtotal is recomputed.
        If txtCantidad.TextLength = 0 Then txtCantidad.set_numero(Decimal.One)
        calcular_subtotal()
    End Sub

    Private Sub txtPrecio_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecio.Validated
        calcular_subtotal()
    End Sub

    ''' <summary>
    ''' Closes the search and import windows along with this form.
    ''' </summary>
    Private Sub EditarLineasCotizacion_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        cerrar_si_se_puede(f_busqueda)
        cerrar_si_se_puede(f_importar)
    End Sub

    ''' <summary>
    ''' Enter edits the selected line and Delete removes the selected lines. SuppressKeyPress stops
    ''' the grid's default handling of the key, such as Enter moving to the next row.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvLineas.KeyDown
        If Not _permitido_editar Then Return
        If dgvLineas.SelectedRows.Count = 0 Then Return

        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                editar_linea()
            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminar_lineas()
        End Select

    End Sub

    ''' <summary>
    ''' editar_linea checks the edit permission itself.
    ''' </summary>
    Private Sub dgvLineas_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()

    End Sub

    ''' <summary>
    ''' Returns to add mode whenever the current row changes, once the flag has been turned on.
    ''' </summary>
    Private Sub dgvLineas_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If registrar_rowleave Then
            modo_agregar = True
        End If
    End Sub

    ''' <summary>
    ''' Keys already marked as handled are ignored. F3 opens the product search, whose selection
    ''' reaches seleccion_producto. Escape cancels an edit and returns to the grid. Alt+C closes the
    ''' form. Enter saves through the button and then returns to add mode, which also resets the
    ''' quantity to 1.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.Handled Then Return

        If e.KeyCode = Keys.F3 Then

            If Not se_puede_abrir(f_busqueda) Then f_busqueda = New BusquedaProductos(True, True)

            f_busqueda.Show()
            f_busqueda.Focus()

            e.Handled = True
            e.SuppressKeyPress = True
            Return

        End If

        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True

            modo_agregar = True
            dgvLineas.Focus()
        ElseIf e.KeyCode = Keys.C AndAlso e.Alt Then
            Me.Close()
        End If

        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            btnGuardar.PerformClick()
            e.SuppressKeyPress = True
            modo_agregar = True
            dgvLineas.Focus()
        End If

    End Sub

    Private Sub txtDescuento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _
        txtDescuento.Validating
        ' validar's result is used as Cancel, so a discount it rejects keeps focus in the discount
        ' box.
        e.Cancel = txtDescuento.validar(txtCantidad.Numero * txtPrecio.Numero, True)
    End Sub

    Private Sub txtSubtotal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubtotal.Validated
        ' Unit price is derived back from a typed subtotal. For example, 100 / 3 = 33.33, and the
        ' subtotal is then recomputed as 99.99 less the discount. With a zero quantity the price
        ' is left as it is.
        If txtCantidad.Numero <> Decimal.Zero Then
            txtPrecio.set_numero(Decimal.Round(txtSubtotal.Numero / txtCantidad.Numero, 2, MidpointRounding.ToEven))
        End If
        calcular_subtotal()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any toggle starts a fresh entry in add mode with the description cleared. Free-text mode
    ''' zeroes the price and the discount. Catalog mode selects the first product and loads its
    ''' price.
    ''' </summary>
    Private Sub chkAbierto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAbierto.CheckedChanged
        modo_abierto = chkAbierto.Checked
        modo_agregar = True

        txtDescripcion.Text = String.Empty

        If modo_abierto Then
            txtPrecio.set_numero(Decimal.Zero)
            txtDescuento.reset()
        Else
            If cbbCodigo.Items.Count > 0 Then cbbCodigo.SelectedIndex = 0
            cargar_precio()
        End If

        calcular_subtotal()

    End Sub

    Private Sub btnDescuentos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDescuentos.Click
        ' The dialog offers only a percentage. aplicar_descuento applies it to every line of the
        ' quotation.
        If Not se_puede_abrir(f_descuento) Then f_descuento = New SeleccionarDescuento("Aplicar descuento general ...", SeleccionarDescuento.mostrar.Porcentaje)
        f_descuento.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The report slot whose GetReportParameter and RenderCompleted events drive the label
    ''' printout.
    ''' </summary>
    Private WithEvents ImpresionEtiquetas As New InlineReportSlot

#Region "Impresiones"
    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ver_reporte()
    End Sub

    ''' <summary>
    ''' Collects the ids of the selected lines and builds the label report from the quotation and
    ''' those ids. Prepare leads to RenderCompleted, which opens the preview.
    ''' </summary>
    Private Sub ver_reporte()
        Dim detalles As New List(Of Integer)
        For Each row As DataGridViewRow In dgvLineas.SelectedRows
            detalles.Add(nz_integer(row.Cells.Item("id").Value))
        Next

        Me.Cursor = Cursors.WaitCursor

        Try

            Formato.preparar(ReportManager1, ImpresionEtiquetas,
                Cotizacion.etiquetas(m_cotizacion.id, detalles),
                "etiquetas_cotizacion")

            ImpresionEtiquetas.Prepare()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Me.Cursor = Cursors.Default
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Fills the report's nombre parameter: the linked customer's full name when there is one,
    ''' otherwise the name stored on the quotation.
    ''' </summary>
    Private Sub ImpresionSalida_GetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ImpresionEtiquetas.GetReportParameter


        If Not IsNothing(m_cotizacion.ref_cliente) Then
            e.Parameters("nombre").Value = m_cotizacion.ref_cliente.nombre_completo
        Else
            e.Parameters("nombre").Value = m_cotizacion.nombre
        End If

    End Sub


    ''' <summary>
    ''' The viewer's Export action is redirected to exportar_excel before the preview is shown.
    ''' </summary>
    Private Sub ImpresionEtiquetas_RenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImpresionEtiquetas.RenderCompleted

        Dim vista As New PreviewReport(ImpresionEtiquetas)
        vista.Icon = My.Resources.reportes


        AddHandler vista.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel


        vista.Show(Me)

    End Sub


    Private Sub exportar_excel(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        ' Marking the action handled stops the viewer's own export. The Datos data source is
        ' exported instead.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources.Item("Datos"), "")
    End Sub

#End Region

#Region "Subir - Bajar"
    ''' <summary>
    ''' Moves the selected line up in the quotation order, reloads the grid and reselects the same
    ''' line by id. Only the row selection is restored; the current cell is not.
    ''' </summary>
    Private Sub btnSubir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubir.Click
        If dgvLineas.SelectedRows.Count = 0 Then Return

        Dim id As Integer = nz_integer(dgvLineas.SelectedRows(0).Cells.Item("id").Value)

        LineaCotizacion.subirOrden(id)


        cargar_lineas()
        dgvLineas.ClearSelection()

        For Each fila As DataGridViewRow In dgvLineas.Rows
            If nz_integer(fila.Cells.Item("id").Value) = id Then
                fila.Selected = True
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of btnSubir_Click, moving the line down.
    ''' </summary>
    Private Sub btnBajar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBajar.Click
        If dgvLineas.SelectedRows.Count = 0 Then Return

        Dim id As Integer = nz_integer(dgvLineas.SelectedRows(0).Cells.Item("id").Value)

        LineaCotizacion.bajarOrden(id)


        cargar_lineas()
        dgvLineas.ClearSelection()

        For Each fila As DataGridViewRow In dgvLineas.Rows
            If nz_integer(fila.Cells.Item("id").Value) = id Then
                fila.Selected = True
                Return
            End If
        Next
    End Sub
#End Region

#Region "Importación de Excel"


    ''' <summary>
    ''' Passes the quotation to the import window, which is reused if still open. Its Actualizado
    ''' event reloads this grid.
    ''' </summary>
    Private Sub btnImportar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImportar.Click
        If Not se_puede_abrir(f_importar) Then
            f_importar = New ImportarExcelLineasCotizacion(m_cotizacion)
        End If
        f_importar.Show()

    End Sub

#End Region

    ''' <summary>
    ''' Setting SelectedValue moves the shared binding position, so the name combo follows and
    ''' SelectedIndexChanged loads the price.
    ''' </summary>
    Private Sub seleccion_producto(ByVal id As Object) Handles f_busqueda.seleccionado
        cbbCodigo.SelectedValue = id
    End Sub

    ''' <summary>
    ''' Applies the percentage to the whole quotation, then reloads the lines and the total.
    ''' </summary>
    Private Sub aplicar_descuento(ByVal porcentaje As Decimal, ByVal monto As Decimal) Handles f_descuento.Seleccion
        Cotizacion.aplicar_descuento(m_cotizacion, porcentaje)
        cargar_lineas()
        actualizar_total()
        RaiseEvent Actualizado()
    End Sub


    ''' <summary>
    ''' Reloads the grid after an import and passes the notification on to the owner.
    ''' </summary>
    Private Sub actualizarImportado() Handles f_importar.Actualizado
        cargar_lineas()
        RaiseEvent Actualizado()
    End Sub


End Class
End Namespace
