' Shows the import lines of one Cotizacion in a grid and lets the user add, edit, delete, reorder
' and print them, and edit the quotation's budget amounts. The constructor builds the columns,
' loads the product combos and the lines, and copies the quotation's presupuesto values into their
' boxes. Only then does it set inicializado, which makes the combo and budget handlers start
' acting. Two flags drive saving: modo_agregar (insert a new line or update the selected one) and
' modo_abierto (free description or catalog product). btnGuardar dispatches on modo_abierto, and
' each change reloads the grid through cargar_lineas, which raises Actualizado.
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.Export
Imports System.ComponentModel
Imports PerpetuumSoft.Reporting.Data
Imports PerpetuumSoft.Reporting.DOM
Imports PerpetuumSoft.Reporting.Windows.Forms

Namespace Gui
Public Class EditarLineasCotizacionImportacion

    ''' <summary>
    ''' Quotation being edited. Its id is the key for loading, inserting and printing lines, and the
    ''' budget Validated handlers write their values back into it and persist it.
    ''' </summary>
    Private m_cotizacion As Cotizacion
    ''' <summary>
    ''' Assigned from the constructor argument. It gates editar_linea, the grid's Enter and Delete
    ''' keys, and whether btnGuardar is enabled.
    ''' </summary>
    Private _permitido_editar As Boolean
    ''' <summary>
    ''' Filled from the VentasCodigoAbierto permission. When false, editar_linea refuses to load a
    ''' line that has codigo_abierto set.
    ''' </summary>
    Private _permitido_abiertos As Boolean
    ''' <summary>
    ''' False while the constructor fills the controls, so the combo SelectedIndexChanged handlers
    ''' and the budget Validated handlers ignore the changes made during loading.
    ''' </summary>
    Private inicializado As Boolean
    ''' <summary>
    ''' Cleared by editar_linea while it moves focus out of the grid, so the RowLeave that this
    ''' causes does not switch the form back to add mode.
    ''' </summary>
    Private registrar_rowleave As Boolean

    Public Event Cerrado()
    Public Event Actualizado()
    Private WithEvents f_descuento As SeleccionarDescuento

    ''' <summary>
    ''' Replaced by actualizarMoneda before the columns are built. crear_columnas copies the value
    ''' into each currency column, so a later change does not reformat the grid unless the columns
    ''' are rebuilt.
    ''' </summary>
    Dim formatoMoneda As String = "$#,##0.00;($#,##0.00)"

    ''' <summary>
    ''' The order of the calls matters: actualizarMoneda must run before crear_columnas because the
    ''' columns copy formatoMoneda, and inicializado is set last so the loading steps do not trigger
    ''' saves or FOB refills.
    ''' </summary>
    Public Sub New(ByRef cotizacion As Cotizacion, ByVal permitido_editar As Boolean)
        InitializeComponent()
        Me.Size = New Size(1005, 570)
        m_cotizacion = cotizacion
        Me.Text = "Detalle Cotización No." & cotizacion.numero
        ' Also sets txtFob to 0, but cargar_cbbs below may replace that with the FOB of the
        ' initially selected product.
        actualizarMoneda()
        ' Without this the grid would add its own columns for every field of the data source, on
        ' top of the ones defined in crear_columnas.
        dgvLineas.AutoGenerateColumns = False
        crear_columnas()
        ajustar_segun_parametros()
        dar_permisos()
        cargar_cbbs()
        cargar_lineas()
        With m_cotizacion
            txtEnvio.Valor = .presupuesto_envio
            txtArancel.Valor = .presupuesto_arancel
            txtIva.Valor = .presupuesto_iva
            txtAduanales.Valor = .presupuesto_aduanales
            txtCop.Valor = .presupuesto_cop
            txtMargen.Valor = .presupuesto_margen
            txtDescuento.Valor = .presupuesto_descuento
        End With
        ' Default quantity for the first line added.
        txtCantidad.numero = 1
        actualizar_total()
        _permitido_editar = permitido_editar
        Me.Icon = My.Resources.clientes
        ' Runs the property setter, which hides lblEditando and labels the button "Agregar".
        modo_agregar = True
        btnGuardar.Enabled = _permitido_editar
        inicializado = True
    End Sub

#Region "Cotizacion actualizado"
    Private _modo_agregar As Boolean
    Private _modo_abierto As Boolean

    ''' <summary>
    ''' True means the next save inserts a new line; false means it updates the selected grid row.
    ''' Setting it to true also resets the quantity to 1. Setting it to false leaves the fields
    ''' alone, so editar_linea fills them before switching.
    ''' </summary>
    Private Property modo_agregar() As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(value As Boolean)
            Me._modo_agregar = value
            If Me._modo_agregar Then
                lblEditando.Visible = False
                btnGuardar.Text = "Agregar"
                txtCantidad.numero = 1
            Else
                lblEditando.Visible = True
                btnGuardar.Text = "Guardar"
            End If

        End Set
    End Property

    ''' <summary>
    ''' True when the line uses a typed description instead of a catalog product. It is set only
    ''' from chkAbierto, and the setter swaps the visible input controls through cambiar_modo.
    ''' </summary>
    Private Property modo_abierto() As Boolean
        Get
            Return _modo_abierto
        End Get
        Set(value As Boolean)
            Me._modo_abierto = value
            Me.cambiar_modo()
        End Set
    End Property

    ''' <summary>
    ''' Picks the dollar format for dollarized quotations and Constantes.FMoneda otherwise. It then
    ''' resets lblTotal and txtFob to 0 in that format. The method is public, but calling it later
    ''' does not change the formats already copied into the grid columns.
    ''' </summary>
    Public Sub actualizarMoneda()
        If m_cotizacion.es_dolarizada Then
            formatoMoneda = "$#,##0.00;($#,##0.00)"
        Else
            formatoMoneda = Constantes.FMoneda
        End If
        lblTotal.moneda(formatoMoneda) = 0
        txtFob.Formato = formatoMoneda
        txtFob.numero = 0
    End Sub

    ''' <summary>
    ''' The free-description checkbox starts checked from the parameter only for users with the
    ''' open-code permission. Setting Checked fires chkAbierto_CheckedChanged, which switches the
    ''' form into open mode.
    ''' </summary>
    Private Sub ajustar_segun_parametros()
        Dim parametro As New ParametroGeneral
        If Permiso.permitido(Tarea.Tareas.VentasCodigoAbierto) Then
            chkAbierto.Checked = parametro.default_abierto
        End If
        ' Only the exact text "código" selects the code combo. The other combo is taken out of the
        ' tab order, so tabbing lands on the preferred search field.
        If parametro.campo_estandar_agregar_productos = "código" Then
            cbbNombre.TabStop = False
        Else
            cbbCodigo.TabStop = False
        End If
    End Sub

    ''' <summary>
    ''' Defines 20 bound text columns. Column 0 must stay the id, because editar_linea reads it by
    ''' index. Only some columns get a Name, and those names are the ones other methods read by
    ''' name. Column 2 is named "codigo" but is bound to the "producto" field.
    ''' </summary>
    Public Sub crear_columnas()
        With dgvLineas
            .Columns.Clear()
            .Columns.AddRange(New DataGridViewColumn() _
                              {New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
                               New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
                               New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
                               New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
                               New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(),
                               New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn()})
            Dim ancho_columna_moneda As Integer = 80
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            .Columns(1).DataPropertyName = "grupo"
            .Columns(1).HeaderText = "Grupo"
            .Columns(1).Width = 150
            .Columns(1).Name = "grupo"
            .Columns(2).DataPropertyName = "producto"
            .Columns(2).HeaderText = "Código"
            .Columns(2).Width = 100
            .Columns(2).Name = "codigo"
            .Columns(3).DataPropertyName = "nombre"
            .Columns(3).HeaderText = "Nombre"
            .Columns(3).MinimumWidth = 140
            ' Fill makes the name column take whatever width the fixed-width columns leave, but
            ' never less than 140 pixels.
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(3).Name = "nombre"
            .Columns(4).DataPropertyName = "fob"
            .Columns(4).Name = "fob"
            .Columns(4).HeaderText = "FOB"
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = formatoMoneda
            .Columns(4).Width = ancho_columna_moneda
            .Columns(5).DataPropertyName = "envio"
            .Columns(5).HeaderText = "Envío"
            .Columns(5).Name = "envio"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = formatoMoneda
            .Columns(5).Width = ancho_columna_moneda
            .Columns(6).DataPropertyName = "arancel"
            .Columns(6).HeaderText = "Arancel"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = formatoMoneda
            .Columns(6).Width = ancho_columna_moneda
            .Columns(7).DataPropertyName = "iva"
            .Columns(7).HeaderText = "IVA"
            .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Format = formatoMoneda
            .Columns(7).Width = ancho_columna_moneda
            .Columns(8).DataPropertyName = "aduanales"
            .Columns(8).HeaderText = "Aduanales"
            .Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(8).DefaultCellStyle.Format = formatoMoneda
            .Columns(8).Width = ancho_columna_moneda
            .Columns(9).DataPropertyName = "cop"
            .Columns(9).HeaderText = "COP"
            .Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(9).DefaultCellStyle.Format = formatoMoneda
            .Columns(9).Width = ancho_columna_moneda
            .Columns(10).DataPropertyName = "costo"
            .Columns(10).HeaderText = "Costo"
            .Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(10).DefaultCellStyle.Format = formatoMoneda
            .Columns(10).Width = ancho_columna_moneda
            .Columns(11).DataPropertyName = "margen"
            .Columns(11).HeaderText = "Margen"
            .Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(11).DefaultCellStyle.Format = formatoMoneda
            .Columns(11).Width = ancho_columna_moneda
            .Columns(12).DataPropertyName = "subtotal"
            .Columns(12).HeaderText = "Subtotal"
            .Columns(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(12).DefaultCellStyle.Format = formatoMoneda
            .Columns(12).Width = ancho_columna_moneda
            .Columns(13).DataPropertyName = "descuento"
            .Columns(13).HeaderText = "Descuento"
            .Columns(13).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(13).DefaultCellStyle.Format = formatoMoneda
            .Columns(13).Width = ancho_columna_moneda
            .Columns(14).DataPropertyName = "total"
            .Columns(14).HeaderText = "Total"
            .Columns(14).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(14).DefaultCellStyle.Format = formatoMoneda
            .Columns(14).Width = ancho_columna_moneda
            .Columns(15).DataPropertyName = "cantidad"
            .Columns(15).Name = "cantidad"
            .Columns(15).HeaderText = "Cantidad"
            .Columns(15).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(15).Width = 60
            .Columns(16).DataPropertyName = "gran_total"
            .Columns(16).Name = "gran_total"
            .Columns(16).HeaderText = "Gran Total"
            .Columns(16).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(16).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(16).DefaultCellStyle.Format = formatoMoneda
            .Columns(16).Width = ancho_columna_moneda

            .Columns(17).DataPropertyName = "precio"
            .Columns(17).Name = "precio"
            .Columns(17).HeaderText = "Precio"
            .Columns(17).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(17).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(17).DefaultCellStyle.Format = formatoMoneda
            .Columns(17).Width = ancho_columna_moneda

            ' Columns 18 and 19 are hidden. Column 19 still carries the line's observaciones,
            ' which editar_linea copies into txtNotas.
            .Columns(18).DataPropertyName = "id_producto"
            .Columns(18).Visible = False
            .Columns(19).DataPropertyName = "observaciones"
            .Columns(19).Name = "observaciones"
            .Columns(19).Visible = False

        End With

    End Sub

    ''' <summary>
    ''' Both combos are bound to the same DataView, so they share one currency manager: choosing a
    ''' code also selects the matching name, and the reverse. para_editar is passed through to
    ''' Producto.listaVentas, and every call here uses the default of False.
    ''' </summary>
    Private Sub cargar_cbbs(Optional ByVal para_editar As Boolean = False)
        Dim lista As Data.DataView = New Data.DataView(Producto.listaVentas(para_editar, True))

        With cbbCodigo
            .DataSource = lista
            .DisplayMember = "codigo"
            .ValueMember = "id"
        End With
        With cbbNombre
            .DataSource = lista
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
        ' This method runs while inicializado is still false, so the SelectedIndexChanged handlers
        ' skip the initial selection. The FOB of the first selected product is therefore filled
        ' here, in the quotation's currency.
        If cbbNombre.SelectedIndex <> -1 Then
            Dim prod As New Producto(nz_integer(cbbNombre.SelectedValue))
            If m_cotizacion.es_dolarizada Then
                txtFob.numero = prod.fob_dolares
            Else
                txtFob.numero = prod.fob_quetzales
            End If

        End If
    End Sub

    ''' <summary>
    ''' Clearing DataSource first forces the grid to rebind, even if importacion returns an
    ''' equivalent source. Every reload also raises Actualizado, so listeners hear about each change
    ''' made through this form.
    ''' </summary>
    Public Sub cargar_lineas()
        dgvLineas.DataSource = Nothing
        dgvLineas.DataSource = Cotizacion.importacion(m_cotizacion.id)
        actualizar_total()
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' The total comes from the quotation's totalImportacion, not from summing the grid rows.
    ''' </summary>
    Private Sub actualizar_total()
        lblTotal.moneda(formatoMoneda) = m_cotizacion.totalImportacion()
    End Sub

    ''' <summary>
    ''' Loads the first selected row into the input controls and switches to edit mode. chkAbierto
    ''' is set first because its handler resets the mode, clears the description and reselects the
    ''' first product. The combos are filled before txtFob, so the row's FOB replaces the product
    ''' default that their SelectedIndexChanged handlers write.
    ''' </summary>
    Private Sub editar_linea()
        ' SelectedRows.Count is converted to Boolean, so any non-zero count passes.
        If _permitido_editar AndAlso dgvLineas.SelectedRows.Count Then
            Dim row As DataGridViewRow = dgvLineas.SelectedRows(0)
            Dim linea As New LineaCotizacion(CInt(row.Cells(0).Value))
            If linea.codigo_abierto And Not _permitido_abiertos Then
                Exit Sub
            End If
            chkAbierto.Checked = linea.codigo_abierto
            txtCantidad.numero = CDec(row.Cells("cantidad").Value)
            If modo_abierto Then
                txtDescripcion.Text = CStr(row.Cells("nombre").Value)
            Else
                cbbCodigo.Text = CStr(row.Cells("codigo").Value)
                cbbNombre.Text = CStr(row.Cells("nombre").Value)
            End If
            txtFob.numero = nz_decimal(row.Cells("fob").Value)
            txtGrupo.Text = nz_string(row.Cells("grupo").Value)
            txtNotas.Text = nz_string(row.Cells("observaciones").Value)
            ' Moving focus out of the grid raises RowLeave. With the flag off, that event does not
            ' reset the form to add mode while the row is being loaded.
            registrar_rowleave = False
            pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
            registrar_rowleave = True
            txtCantidad.Focus()
            txtCantidad.SelectAll()
            ' Set last. The chkAbierto handler above forces add mode, and this switches back so
            ' the next save updates the row instead of inserting.
            modo_agregar = False
            RaiseEvent Actualizado()
        End If
    End Sub

    ''' <summary>
    ''' Saves a free-description line. The FOB is typed in the quotation's currency, and the other
    ''' currency is derived through m_cotizacion.tasa, rounded to 2 decimals. Add mode inserts a
    ''' line linked to m_cotizacion.id. Edit mode updates the line whose id is in the first selected
    ''' row; this relies on RowLeave having dropped edit mode if the user moved to another row.
    ''' </summary>
    Private Sub guardar_abierto()
        If String.IsNullOrEmpty(txtDescripcion.Text) Then
            MessageBox.Show("Por favor ingrese un nombre.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDescripcion.Focus()
            Exit Sub
        End If
        If modo_agregar Then
            Dim linea As New LineaCotizacion
            With linea
                .idRelacion = m_cotizacion.id
                .cantidad = txtCantidad.Numero
                If m_cotizacion.es_dolarizada = True Then
                    .presupuesto_fob_dolares = txtFob.Numero
                    .presupuesto_fob = Moneda.deDolares(.presupuesto_fob_dolares, m_cotizacion.tasa, 2)
                Else
                    .presupuesto_fob = txtFob.Numero
                    .presupuesto_fob_dolares = Moneda.aDolares(.presupuesto_fob, m_cotizacion.tasa, 2)
                End If
                .descripcion = txtDescripcion.Text
                .grupo = txtGrupo.Text
                .observaciones = txtNotas.Text.Trim()
                ' A MesCerradoException leaves the line unsaved and the mode unchanged, and
                ' returns focus to the quantity so the user can retry or cancel with Escape.
                Try
                    .insert()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                    Exit Sub
                End Try
                cargar_lineas()
                ' After the reload, selects the row whose id matches linea.id, so the user sees
                ' the line just saved.
                seleccionar_linea(linea.id)
            End With
        Else
            Dim linea As New LineaCotizacion(CInt(dgvLineas.SelectedRows(0).Cells("id").Value))
            With linea
                .cantidad = txtCantidad.Numero
                If m_cotizacion.es_dolarizada = True Then
                    .presupuesto_fob_dolares = txtFob.Numero
                    .presupuesto_fob = Moneda.deDolares(.presupuesto_fob_dolares, m_cotizacion.tasa, 2)
                Else
                    .presupuesto_fob = txtFob.Numero
                    .presupuesto_fob_dolares = Moneda.aDolares(.presupuesto_fob, m_cotizacion.tasa, 2)
                End If
                .descripcion = txtDescripcion.Text
                .grupo = txtGrupo.Text
                .observaciones = txtNotas.Text.Trim()
                Try
                    .update()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                    Exit Sub
                End Try
                cargar_lineas()
                seleccionar_linea(linea.id)
            End With
            modo_agregar = True
            dgvLineas.Focus()
        End If
        ' These last steps run after both insert and update, so focus always ends in txtCantidad
        ' with a cleared description, ready for the next line.
        txtCantidad.numero = 1

        txtCantidad.Focus()
        txtCantidad.SelectAll()
        txtDescripcion.Clear()
    End Sub

    ''' <summary>
    ''' Saves a catalog-product line, using the product chosen in cbbCodigo (cbbNombre moves with it
    ''' through the shared list). The FOB handling and the MesCerradoException handling follow
    ''' guardar_abierto. After an update, focus returns to the grid and the fields are not reset.
    ''' </summary>
    Private Sub guardar_normal()
        ' An empty catalog gets its own message, since neither combo can hold a selection.
        If cbbCodigo.Items.Count = 0 Then
            MessageBox.Show("No hay productos en el catálogo de productos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim prod As New Producto(CInt(cbbCodigo.SelectedValue))
        ' A product whose id comes back as Integer.MinValue is treated as no selection; the code
        ' combo then opens its list so the user can pick one.
        If prod.id = Integer.MinValue Then
            MessageBox.Show("Por favor seleccione un producto.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbCodigo.Focus()
            cbbCodigo.DroppedDown = True
            Exit Sub
        End If

        If modo_agregar Then
            Dim linea As New LineaCotizacion
            With linea
                .idRelacion = m_cotizacion.id
                .cantidad = txtCantidad.Numero
                If m_cotizacion.es_dolarizada = True Then
                    .presupuesto_fob_dolares = txtFob.Numero
                    .presupuesto_fob = Moneda.deDolares(.presupuesto_fob_dolares, m_cotizacion.tasa, 2)
                Else
                    .presupuesto_fob = txtFob.Numero
                    .presupuesto_fob_dolares = Moneda.aDolares(.presupuesto_fob, m_cotizacion.tasa, 2)
                End If
                .producto = prod.id
                .grupo = txtGrupo.Text
                .observaciones = txtNotas.Text.Trim()
                Try
                    .insert()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                    Exit Sub
                End Try
                cargar_lineas()
                seleccionar_linea(linea.id)
            End With
            txtCantidad.numero = 1
            txtCantidad.Focus()
            txtCantidad.SelectAll()
        Else
            Dim linea As New LineaCotizacion(CInt(dgvLineas.SelectedRows(0).Cells("id").Value))
            With linea
                .cantidad = txtCantidad.Numero
                .producto = prod.id
                If m_cotizacion.es_dolarizada = True Then
                    .presupuesto_fob_dolares = txtFob.Numero
                    .presupuesto_fob = Moneda.deDolares(.presupuesto_fob_dolares, m_cotizacion.tasa, 2)
                Else
                    .presupuesto_fob = txtFob.Numero
                    .presupuesto_fob_dolares = Moneda.aDolares(.presupuesto_fob, m_cotizacion.tasa, 2)
                End If
                .grupo = txtGrupo.Text
                .observaciones = txtNotas.Text.Trim()
                Try
                    .update()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                    Exit Sub
                End Try
                cargar_lineas()
                seleccionar_linea(linea.id)
            End With
            modo_agregar = True
            dgvLineas.Focus()
        End If
    End Sub

    ''' <summary>
    ''' In open mode the code and name combos and lblNombre are hidden, and txtDescripcion takes
    ''' their place under a caption relabelled "Nombre". Focus then moves to the quantity.
    ''' </summary>
    Private Sub cambiar_modo()
        lblNombre.Visible = Not Me.modo_abierto
        txtDescripcion.Visible = Me.modo_abierto
        cbbCodigo.Visible = Not Me.modo_abierto
        cbbNombre.Visible = Not Me.modo_abierto
        If Me.modo_abierto Then
            lblCodigo.Text = "Nombre"
        Else
            lblCodigo.Text = "Código"
        End If
        txtCantidad.Focus()
        txtCantidad.SelectAll()
    End Sub

#End Region

#Region "Auxiliares"
    ''' <summary>
    ''' One permission both sets the flag checked by editar_linea and shows the checkbox. Without it
    ''' the user cannot switch to open mode.
    ''' </summary>
    Private Sub dar_permisos()
        _permitido_abiertos = Permiso.permitido(Tarea.Tareas.VentasCodigoAbierto)
        chkAbierto.Visible = Permiso.permitido(Tarea.Tareas.VentasCodigoAbierto)

    End Sub

    ''' <summary>
    ''' Selects the first row with the given id and makes its code cell current, which also scrolls
    ''' the row into view. If no row matches, the selection is left as it was.
    ''' </summary>
    Private Sub seleccionar_linea(id As Integer)
        For Each row As DataGridViewRow In dgvLineas.Rows
            If CInt(row.Cells("id").Value) = id Then
                row.Selected = True
                dgvLineas.CurrentCell = row.Cells("codigo")
                Return
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Deletes every selected line after one confirmation. The grid is reloaded only after the
    ''' loop, so the SelectedRows collection does not change while it is iterated. A
    ''' MesCerradoException stops the loop: lines deleted before it stay deleted, and the reload
    ''' shows what remains.
    ''' </summary>
    Private Sub eliminar_lineas()
        If DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
        For Each row As DataGridViewRow In dgvLineas.SelectedRows
            Dim linea As New LineaCotizacion(CInt(row.Cells("id").Value))
            Try
                linea.delete()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cargar_lineas()
                txtCantidad.Focus()
                txtCantidad.SelectAll()
                Exit Sub
            End Try
        Next
        lblTotal.moneda = m_cotizacion.subtotal()
        cargar_lineas()
        actualizar_total()
        modo_agregar = True
        RaiseEvent Actualizado()
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Blank text clears the selection. When the list has items but none is selected, the event is
    ''' cancelled, so focus stays in the combo and its list opens. With an empty catalog validation
    ''' passes, and guardar_normal reports the empty catalog instead.
    ''' </summary>
    Private Sub cbbCodigo_Validating(sender As Object, e As CancelEventArgs) Handles cbbCodigo.Validating
        If String.IsNullOrEmpty(cbbCodigo.Text) Then
            cbbCodigo.SelectedIndex = -1
        End If
        If cbbCodigo.SelectedIndex <= -1 AndAlso cbbCodigo.Items.Count Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbCodigo.DroppedDown = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the code combo, applied to the name combo.
    ''' </summary>
    Private Sub cbbNombre_Validating(sender As Object, e As CancelEventArgs) Handles cbbNombre.Validating
        If String.IsNullOrEmpty(cbbNombre.Text) Then
            cbbNombre.SelectedIndex = -1
        End If
        If cbbNombre.SelectedIndex <= -1 AndAlso cbbNombre.Items.Count Then
            e.Cancel = True
            MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cbbNombre.DroppedDown = True
        End If
    End Sub

    ''' <summary>
    ''' The total is refreshed and Actualizado raised even when the save method stopped early on a
    ''' validation message or a closed-month error.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        If modo_abierto Then
            guardar_abierto()
        Else
            guardar_normal()
        End If
        actualizar_total()
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' A blank quantity falls back to 1 once the user leaves the box.
    ''' </summary>
    Private Sub txtCantidad_Validated(sender As Object, e As EventArgs) Handles txtCantidad.Validated
        If txtCantidad.TextLength = 0 Then
            txtCantidad.numero = 1
        End If
    End Sub

    Private Sub EditarLineasCotizacionImportacion_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_busqueda)
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        ' Both keys act only for users allowed to edit and only when a row is selected.
        ' SuppressKeyPress keeps the grid from also handling the key, for example Enter moving to
        ' the next row.
        If _permitido_editar AndAlso dgvLineas.SelectedRows.Count Then
            Select Case e.KeyCode
                Case Keys.Enter
                    e.SuppressKeyPress = True
                    editar_linea()
                Case Keys.Delete
                    e.SuppressKeyPress = True
                    eliminar_lineas()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' editar_linea checks the edit permission and the selection itself, so no check is needed
    ''' here.
    ''' </summary>
    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub

    ''' <summary>
    ''' Moving to another row cancels edit mode. Without this, a save would update whichever row is
    ''' selected using the fields loaded from a different row.
    ''' </summary>
    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If registrar_rowleave Then
            modo_agregar = True
        End If
    End Sub

    ''' <summary>
    ''' Escape abandons an edit. The fields keep their text, the quantity resets to 1, and the next
    ''' save inserts a new line.
    ''' </summary>
    Private Sub EditarLineasCotizacionImportacion_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            modo_agregar = True
            dgvLineas.Focus()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Switching in either direction goes back to add mode and clears the description. Returning to
    ''' catalog mode selects the first product, which through SelectedIndexChanged also refills the
    ''' FOB once the form is initialized.
    ''' </summary>
    Private Sub chkAbierto_CheckedChanged(sender As Object, e As EventArgs) Handles chkAbierto.CheckedChanged
        modo_abierto = chkAbierto.Checked
        modo_agregar = True
        txtDescripcion.Text = String.Empty
        If modo_abierto = False AndAlso cbbCodigo.Items.Count > 0 Then
            cbbCodigo.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnDescuentos_Click(sender As System.Object, e As System.EventArgs)
        If Not se_puede_abrir(f_descuento) Then
            f_descuento = New SeleccionarDescuento("Aplicar descuento general ...", SeleccionarDescuento.mostrar.Porcentaje)
        End If
        f_descuento.ShowDialog(Me)
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ver_reporte()
    End Sub

    ''' <summary>
    ''' Each budget box follows the same pattern: only after initialization and only when the value
    ''' really changed, the new value is stored in the quotation, persisted with update(False), and
    ''' the lines are reloaded so the grid and total show the result.
    ''' </summary>
    Private Sub txtEnvio_Validated(sender As Object, e As EventArgs) Handles txtEnvio.Validated
        If inicializado AndAlso m_cotizacion.presupuesto_envio <> txtEnvio.Valor Then
            m_cotizacion.presupuesto_envio = txtEnvio.Valor
            m_cotizacion.update(False)
            cargar_lineas()
        End If
    End Sub

    Private Sub txtArancel_Validated(sender As Object, e As EventArgs) Handles txtArancel.Validated
        If inicializado AndAlso m_cotizacion.presupuesto_arancel <> txtArancel.Valor Then
            m_cotizacion.presupuesto_arancel = txtArancel.Valor
            m_cotizacion.update(False)
            cargar_lineas()
        End If
    End Sub

    Private Sub txtIva_Validated(sender As Object, e As EventArgs) Handles txtIva.Validated
        If inicializado AndAlso m_cotizacion.presupuesto_iva <> txtIva.Valor Then
            m_cotizacion.presupuesto_iva = txtIva.Valor
            m_cotizacion.update(False)
            cargar_lineas()
        End If
    End Sub

    Private Sub txtAduanales_Validated(sender As Object, e As EventArgs) Handles txtAduanales.Validated
        If inicializado AndAlso m_cotizacion.presupuesto_aduanales <> txtAduanales.Valor Then
            m_cotizacion.presupuesto_aduanales = txtAduanales.Valor
            m_cotizacion.update(False)
            cargar_lineas()
        End If
    End Sub

    Private Sub txtCop_Validated(sender As Object, e As EventArgs) Handles txtCop.Validated
        If inicializado AndAlso m_cotizacion.presupuesto_cop <> txtCop.Valor Then
            m_cotizacion.presupuesto_cop = txtCop.Valor
            m_cotizacion.update(False)
            cargar_lineas()
        End If
    End Sub

    Private Sub txtMargen_Validated(sender As Object, e As EventArgs) Handles txtMargen.Validated
        If inicializado AndAlso m_cotizacion.presupuesto_margen <> txtMargen.Valor Then
            m_cotizacion.presupuesto_margen = txtMargen.Valor
            m_cotizacion.update(False)
            cargar_lineas()
        End If
    End Sub

    Private Sub txtDescuento_Validated(sender As Object, e As EventArgs) Handles txtDescuento.Validated
        If inicializado AndAlso m_cotizacion.presupuesto_descuento <> txtDescuento.Valor Then
            m_cotizacion.presupuesto_descuento = txtDescuento.Valor
            m_cotizacion.update(False)
            cargar_lineas()
        End If
    End Sub

    Private Sub btnRefrescar_Click(sender As System.Object, e As System.EventArgs) Handles btnRefrescar.Click
        cargar_lineas()
    End Sub

    ''' <summary>
    ''' Both suggested-price buttons make the same call and differ only in the second argument
    ''' (False here, True for the no-cents button). Each then reloads to show the new prices.
    ''' </summary>
    Private Sub btnPreciosSugeridos_Click(sender As System.Object, e As System.EventArgs) Handles btnPreciosSugeridos.Click
        LineaCotizacion.actualizarPreciosSugeridos(m_cotizacion, False)
        cargar_lineas()
    End Sub

    Private Sub btnPreciosSinCentavos_Click(sender As System.Object, e As System.EventArgs) Handles btnPreciosSinCentavos.Click
        LineaCotizacion.actualizarPreciosSugeridos(m_cotizacion, True)
        cargar_lineas()
    End Sub

    ''' <summary>
    ''' Moves the first selected line up in the order. The reload loses the selection, so the line
    ''' is found again by id and reselected. Unlike seleccionar_linea, this does not change the
    ''' current cell.
    ''' </summary>
    Private Sub btnSubir_Click(sender As System.Object, e As System.EventArgs) Handles btnSubir.Click
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Dim id_linea As Integer = nz_integer(dgvLineas.SelectedRows(0).Cells("id").Value)
        LineaCotizacion.subirOrden(id_linea)
        cargar_lineas()
        dgvLineas.ClearSelection()
        For Each row As DataGridViewRow In dgvLineas.Rows
            If nz_integer(row.Cells("id").Value) = id_linea Then
                row.Selected = True
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of btnSubir_Click, moving the line down instead.
    ''' </summary>
    Private Sub btnBajar_Click(sender As System.Object, e As System.EventArgs) Handles btnBajar.Click
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Dim id_linea As Integer = nz_integer(dgvLineas.SelectedRows(0).Cells("id").Value)
        LineaCotizacion.bajarOrden(id_linea)
        cargar_lineas()
        dgvLineas.ClearSelection()
        For Each row As DataGridViewRow In dgvLineas.Rows
            If nz_integer(row.Cells("id").Value) = id_linea Then
                row.Selected = True
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Choosing a product replaces the FOB with that product's price in the quotation's currency,
    ''' overwriting anything typed. Because both combos share one list, a selection in either combo
    ''' usually fires both handlers.
    ''' </summary>
    Private Sub cbbCodigo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbCodigo.SelectedIndexChanged
        If Not inicializado OrElse cbbCodigo.SelectedIndex = -1 Then Exit Sub
        Dim prod As New Producto(nz_integer(cbbCodigo.SelectedValue))
        If m_cotizacion.es_dolarizada Then
            txtFob.numero = prod.fob_dolares
        Else
            txtFob.numero = prod.fob_quetzales
        End If
    End Sub

    Private Sub cbbNombre_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbNombre.SelectedIndexChanged
        If Not inicializado OrElse cbbNombre.SelectedIndex = -1 Then Exit Sub
        Dim prod As New Producto(nz_integer(cbbNombre.SelectedValue))
        If m_cotizacion.es_dolarizada Then
            txtFob.numero = prod.fob_dolares
        Else
            txtFob.numero = prod.fob_quetzales
        End If
    End Sub

    ''' <summary>
    ''' Setting the code combo's SelectedValue also moves the name combo through the shared list,
    ''' and it refills the FOB through SelectedIndexChanged.
    ''' </summary>
    Private Sub seleccion_producto(id As Object) Handles f_busqueda.seleccionado
        cbbCodigo.SelectedValue = id
    End Sub

    ''' <summary>
    ''' Replaced by a new slot on each print, with its handlers attached to that new instance.
    ''' </summary>
    Private WithEvents Impresion As InlineReportSlot

    ''' <summary>
    ''' Builds the report from the same import lines the grid shows. Prepare renders it; the
    ''' parameters are supplied in GetReportParameter, and the preview opens in RenderCompleted. Any
    ''' exception is shown as a warning, and the cursor is restored in Finally either way.
    ''' </summary>
    Private Sub ver_reporte()
        Me.Cursor = Cursors.WaitCursor
        Try
            Impresion = New InlineReportSlot
            AddHandler Impresion.RenderCompleted, AddressOf Impresion_RenderCompleted
            AddHandler Impresion.GetReportParameter, AddressOf Impresion_GetReportParameter
            Formato.preparar(ReportManager1, Impresion, Cotizacion.importacion(m_cotizacion.id), "cotizacion_importacion")
            Impresion.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Dates are formatted as dd/MM/yyyy. The client and phone are filled only when ref_cliente is
    ''' not Nothing. A vendedor value of 1 leaves the seller name empty. An unset fecha_entrega,
    ''' equal to the default Date, prints as an empty string.
    ''' </summary>
    Private Sub Impresion_GetReportParameter(ByVal sender As Object, ByVal e As GetReportParameterEventArgs)
        With m_cotizacion
            e.Parameters("serie").Value = .serie
            e.Parameters("numero").Value = .numero
            e.Parameters("fecha").Value = .fecha_emision.ToString("dd/MM/yyyy")
            e.Parameters("observaciones").Value = .concepto
            Dim cliente As Contacto = .ref_cliente
            If Not IsNothing(cliente) Then
                e.Parameters("cliente").Value = cliente.nombre_completo
                e.Parameters("telefono").Value = cliente.telefono
            End If
            e.Parameters("entrega").Value = .entrega
            Dim vendedor As String = ""
            If (Not .vendedor = 1) Then
                vendedor = New Vendedor(.vendedor).nombre_completo
            End If
            e.Parameters("vendedor").Value = vendedor
            e.Parameters("dirigido_a").Value = .dirigida_a
            e.Parameters("fecha_entrega").Value = If(.fecha_entrega = Nothing, "", .fecha_entrega.ToString("dd/MM/yyyy"))
            ' This grand total is subtotal minus total_descuento, formatted with formatoMoneda; it
            ' is computed separately from the totalImportacion value shown in lblTotal. The format
            ' string itself is also passed to the report.
            e.Parameters("gran_total").Value = (.subtotal() - .total_descuento()).ToString(formatoMoneda)
            e.Parameters("formato").Value = formatoMoneda
        End With
    End Sub

    ''' <summary>
    ''' Opens a non-modal preview owned by this form and takes over its Export action.
    ''' </summary>
    Private Sub Impresion_RenderCompleted(sender As Object, e As EventArgs)
        Dim visor As New PreviewReport(Impresion)
        visor.Icon = My.Resources.reportes
        AddHandler visor.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        visor.Show(Me)
    End Sub

    ''' <summary>
    ''' Marking the action as handled stops the viewer's own export. The "Datos" data source is
    ''' exported instead, through Sesion.exportar_reporte, under the title "Exportado".
    ''' </summary>
    Private Sub exportar_excel(sender As Object, e As ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Exportado")
    End Sub

End Class
End Namespace
