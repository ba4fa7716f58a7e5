' Runs a window for managing sales series. The series sit in a grid and are edited in a form above
' it. The grid is bound to SerieVenta.lista and reloaded after every insert, update or delete.
' Enter or a double click copies the selected series into the form, and Guardar then inserts or
' updates it, depending on the modo_agregar flag, which also sets the button caption and the
' editing label. The buttons beside the grid read each series' print format text from a file,
' write it to a file, or clear it. actualizarBotones enables those buttons from the selected row's
' flags.
Imports System.IO
Imports DORSANIA.Dal

Namespace Gui
Public Class SeriesVentas
    Inherits Form

    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Título y tamaño.
        Me.Text = "Series"
        ' The window opens at this size, and the next line stops it from being resized smaller
        ' than that.
        Me.Size = New Size(695, 690)
        Me.MinimumSize = Me.Size

        ' The columns must exist before the grid is bound, because automatic column generation is
        ' turned off and binding depends on each column's DataPropertyName.
        crear_columnas()
        ' comboTipo is filled here but left unselected until after the bodega list is bound.
        ' Selecting a type calls actualizar_tipo, which writes cbbBodega.SelectedValue.
        comboTipo.Items.AddRange(SerieVenta.lista_tipos)

        ' Lista de bodegas con opcion a ninguna.
        cbbBodega.DataSource = Bodega.listaBusqueda("Cualquiera")
        ' "id" is the stored bodega key. The code uses -1 to mean no bodega and Integer.MinValue
        ' when storing that choice.
        cbbBodega.ValueMember = "id"
        cbbBodega.DisplayMember = "nombre"
        cbbBodega.SelectedIndex = 0

        ' Llena la lista.
        cargar_lineas()

        ' This selection fires comboTipo_SelectedIndexChanged, which disables the controls that
        ' don't apply to the first type and clears them.
        comboTipo.SelectedIndex = 0

        Me.Icon = My.Resources.caja
        ' Setting this last switches the button to "Agregar" and hides the editing label. Until
        ' this point modo_agregar is False, so chkElectronica_CheckedChanged does nothing during
        ' construction.
        modo_agregar = True

    End Sub

#Region "Variables"
    ''' <summary>
    ''' This field is never read or written in this class.
    ''' </summary>
    Private id_serie As Integer
    ''' <summary>
    ''' Starts False, so RowLeave has no effect until editar_linea runs once. editar_linea turns it
    ''' off briefly so that moving focus out of the grid doesn't leave edit mode.
    ''' </summary>
    Private registrar_rowleave As Boolean
    Private _modo_agregar As Boolean

    ''' <summary>
    ''' True means Guardar inserts a new series. False means it updates the series selected in the
    ''' grid. The setter keeps the button caption and the editing label in step with the value.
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

#Region "Métodos"
    ''' <summary>
    ''' Builds eleven bound columns, in positions that the other methods reach by name. id and
    ''' es_electronica are hidden but read by code. Cambiaria, Donación and Detalle are three-state
    ''' so that they can show null values. actualizarBotones treats a null tiene_detalle as "this
    ''' series can't hold a detail format".
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .AutoGenerateColumns = False
            .Columns.AddRange(
            New DataGridViewTextBoxColumn,
            New DataGridViewTextBoxColumn,
            New DataGridViewTextBoxColumn,
            New DataGridViewCheckBoxColumn,
            New DataGridViewCheckBoxColumn,
            New DataGridViewTextBoxColumn,
            New DataGridViewCheckBoxColumn,
            New DataGridViewCheckBoxColumn,
            New DataGridViewCheckBoxColumn,
            New DataGridViewCheckBoxColumn,
            New DataGridViewTextBoxColumn)
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"
            .Columns(1).DataPropertyName = "tipo"
            .Columns(1).HeaderText = "Tipo"
            .Columns(1).Name = "tipo"
            .Columns(1).Width = 140
            .Columns(2).DataPropertyName = "serie"
            .Columns(2).HeaderText = "Serie"
            .Columns(2).Name = "serie"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(3).DataPropertyName = "cambiaria"
            .Columns(3).HeaderText = "Cambiaria"
            .Columns(3).Name = "cambiaria"
            .Columns(3).Width = 60
            DirectCast(.Columns(3), DataGridViewCheckBoxColumn).ThreeState = True
            .Columns(4).DataPropertyName = "donacion"
            .Columns(4).HeaderText = "Donación"
            .Columns(4).Name = "donacion"
            .Columns(4).Width = 60
            DirectCast(.Columns(4), DataGridViewCheckBoxColumn).ThreeState = True
            .Columns(5).DataPropertyName = "lineas"
            .Columns(5).HeaderText = "Líneas"
            .Columns(5).Name = "lineas"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).Width = 60
            .Columns(6).DataPropertyName = "tiene_formato"
            .Columns(6).HeaderText = "Formato"
            .Columns(6).Name = "tiene_formato"
            .Columns(6).Width = 60
            .Columns(7).DataPropertyName = "tiene_detalle"
            .Columns(7).HeaderText = "Detalle"
            .Columns(7).Name = "tiene_detalle"
            .Columns(7).Width = 60
            DirectCast(.Columns(7), DataGridViewCheckBoxColumn).ThreeState = True
            .Columns(8).DataPropertyName = "imprimir_ticket"
            .Columns(8).HeaderText = "Ticket"
            .Columns(8).Name = "imprimir_ticket"
            .Columns(8).Width = 60
            DirectCast(.Columns(8), DataGridViewCheckBoxColumn).ThreeState = False
            .Columns(9).DataPropertyName = "inactiva"
            .Columns(9).HeaderText = "Inactiva"
            .Columns(9).Name = "inactiva"
            .Columns(9).Width = 60
            DirectCast(.Columns(9), DataGridViewCheckBoxColumn).ThreeState = False
            .Columns(10).DataPropertyName = "es_electronica"
            .Columns(10).Name = "es_electronica"
            .Columns(10).Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Rebinding replaces every row, which loses the current selection. That is why callers
    ''' reselect with seleccionar_linea afterwards.
    ''' </summary>
    Private Sub cargar_lineas()
        dgvLineas.DataSource = SerieVenta.lista
    End Sub

    ''' <summary>
    ''' Runs whenever the type changes. It first clears every type-dependent control, then enables
    ''' only those that apply to the chosen type. For example, Donación is enabled only for Recibo,
    ''' Cambiaria only for Factura, and Cotización disables everything. Anything loaded into these
    ''' controls before a type change is wiped, so callers set the type first.
    ''' </summary>
    Private Sub actualizar_tipo(tipo As String)
        chkCambiaria.Checked = False
        chkElectronica.Checked = False
        chkTicket.Checked = False
        chkDonacion.Checked = False
        chkInactiva.Checked = False
        cbbBodega.SelectedValue = -1
        txtDireccion.Text = String.Empty
        txtEstablecimiento.Text = String.Empty
        Select Case tipo
            ' The "Factura DTE" and "Recibo DTE" strings get the same enabling as the plain
            ' Factura and Recibo types.
            Case SerieVenta.Tipos.Factura, "Factura DTE"
                chkCambiaria.Enabled = True
                chkElectronica.Enabled = True
                chkTicket.Enabled = True
                chkDonacion.Enabled = False
                cbbBodega.Enabled = True
                txtEstablecimiento.Enabled = True
                txtDireccion.Enabled = True
            Case SerieVenta.Tipos.NotaCredito
                chkCambiaria.Enabled = False
                chkElectronica.Enabled = True
                chkTicket.Enabled = True
                chkDonacion.Enabled = False
                cbbBodega.Enabled = True
                txtEstablecimiento.Enabled = True
                txtDireccion.Enabled = True
            Case SerieVenta.Tipos.FacturaEspecial
                chkCambiaria.Enabled = False
                chkElectronica.Enabled = True
                chkTicket.Enabled = True
                chkDonacion.Enabled = False
                cbbBodega.Enabled = False
                txtEstablecimiento.Enabled = True
                txtDireccion.Enabled = True
            Case SerieVenta.Tipos.Recibo, "Recibo DTE"
                chkCambiaria.Enabled = False
                chkElectronica.Enabled = True
                chkTicket.Enabled = True
                chkDonacion.Enabled = True
                cbbBodega.Enabled = True
                txtEstablecimiento.Enabled = True
                txtDireccion.Enabled = True
            Case SerieVenta.Tipos.Cotizacion
                chkCambiaria.Enabled = False
                chkElectronica.Enabled = False
                chkTicket.Enabled = False
                chkDonacion.Enabled = False
                cbbBodega.Enabled = False
                txtEstablecimiento.Enabled = False
                txtDireccion.Enabled = False
        End Select

        ' chkElectronica was just unchecked, so this always runs the non-electronic branch. That
        ' branch resets Líneas to its minimum and leaves Ticket unchecked.
        actualizar_electronica()
    End Sub

    ''' <summary>
    ''' An electronic series has a fixed line count: Líneas is pinned to its maximum and locked, and
    ''' Ticket is unavailable. A non-electronic series starts at the minimum line count. Both
    ''' branches uncheck Ticket.
    ''' </summary>
    Private Sub actualizar_electronica()
        If chkElectronica.Checked Then
            numericLineas.Value = numericLineas.Maximum
            numericLineas.Enabled = False
            chkTicket.Checked = False
            chkTicket.Enabled = False
        Else
            numericLineas.Value = numericLineas.Minimum
            numericLineas.Enabled = True
            chkTicket.Enabled = True
            chkTicket.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the first selected series into the form and switches to edit mode. The type is set
    ''' first because changing it clears the other fields through actualizar_tipo. Every other field
    ''' is assigned after it, so each one holds the stored value.
    ''' </summary>
    Private Sub editar_linea()
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        ' This is set before any control changes. Because of it, chkElectronica_CheckedChanged
        ' skips its automatic reset while the stored values are loaded.
        modo_agregar = False

        With dgvLineas.SelectedRows.Item(0)
            Dim serie As New SerieVenta(CInt(.Cells("id").Value))

            ' Tipos.
            Select Case serie.tipo
                Case SerieVenta.Tipos.Factura
                    ' These indices are positions in comboTipo, whose items come from
                    ' SerieVenta.lista_tipos. The mapping holds only while that list keeps the
                    ' order Factura, Recibo, NotaCredito, FacturaEspecial, Cotizacion.
                    comboTipo.SelectedIndex = 0
                Case SerieVenta.Tipos.Recibo
                    comboTipo.SelectedIndex = 1
                Case SerieVenta.Tipos.NotaCredito
                    comboTipo.SelectedIndex = 2
                Case SerieVenta.Tipos.FacturaEspecial
                    comboTipo.SelectedIndex = 3
                Case SerieVenta.Tipos.Cotizacion
                    comboTipo.SelectedIndex = 4
            End Select

            ' Serie.
            txtSerie.Text = serie.serie

            ' DTE.
            chkElectronica.Checked = serie.es_electronica
            ' Called by hand because modo_agregar is already False, so chkElectronica_CheckedChanged
            ' skips it. It unchecks Ticket and resets Líneas, so both are loaded below it.
            actualizar_electronica()

            ' Ticket.
            chkTicket.Checked = serie.imprimir_ticket

            ' Cambiaria.
            chkCambiaria.Checked = serie.cambiaria

            ' Donación.
            chkDonacion.Checked = serie.donacion

            ' Líneas.
            numericLineas.Value = serie.lineas

            ' Inactiva
            chkInactiva.Checked = serie.inactiva

            ' Establecimiento.
            If serie.establecimiento > 0 Then
                ' A stored establecimiento of zero or less, such as Integer.MinValue, shows as a
                ' blank box. The save methods turn a blank box back into Integer.MinValue.
                txtEstablecimiento.Text = serie.establecimiento.ToString
            Else
                txtEstablecimiento.Text = String.Empty
            End If

            ' Dirección fiscal.
            txtDireccion.Text = Utilidades.nz_string(serie.direccion_fiscal)

            ' Actualizar bodega
            If serie.bodega = Integer.MinValue Then
                ' Integer.MinValue is the stored form of "no bodega", shown as the -1 entry of the
                ' list.
                cbbBodega.SelectedValue = -1
            Else
                cbbBodega.SelectedValue = serie.bodega
            End If


            ' Moving focus from the grid into the form would fire RowLeave and put the form back
            ' into add mode. The flag is lowered around the focus change to stop that.
            registrar_rowleave = False
            ' Starting after btnGuardar and wrapping around, this moves focus to the next tab stop
            ' in pnlTop, which puts the user back in the form.
            pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
            registrar_rowleave = True
        End With
    End Sub

    ''' <summary>
    ''' Builds a new SerieVenta from the form and inserts it. It returns False, with the focus on
    ''' the field at fault, when the establecimiento is invalid or the serie already exists. Other
    ''' exceptions from insert are not caught here. On success it reloads the grid and selects the
    ''' new row by serie.id.
    ''' </summary>
    Private Function agregar_linea() As Boolean
        Dim serie As New SerieVenta(Integer.MinValue)
        serie.serie = txtSerie.Text.Trim
        serie.lineas = CInt(numericLineas.Value)
        serie.tipo = comboTipo.SelectedItem.ToString
        serie.tipo_documento = SerieVenta.tipodocDe(serie.tipo)
        serie.es_electronica = chkElectronica.Checked
        ' For an electronic series, the line count is forced to the Líneas maximum whatever the
        ' box shows.
        If serie.es_electronica Then serie.lineas = CInt(numericLineas.Maximum)
        serie.imprimir_ticket = chkTicket.Checked
        serie.cambiaria = chkCambiaria.Checked
        serie.donacion = chkDonacion.Checked
        serie.inactiva = chkInactiva.Checked
        serie.direccion_fiscal = txtDireccion.Text.Trim
        ' The -1 entry of the bodega list is stored as Integer.MinValue. Any other value is stored
        ' as it is.
        If Utilidades.nz_integer(cbbBodega.SelectedValue) = -1 Then
            serie.bodega = Integer.MinValue
        Else
            serie.bodega = Utilidades.nz_integer(cbbBodega.SelectedValue)
        End If

        ' Establecimiento.
        If String.IsNullOrEmpty(txtEstablecimiento.Text.Trim) Then
            serie.establecimiento = Integer.MinValue
        Else
            Try
                serie.establecimiento = Utilidades.nz_integer(txtEstablecimiento.Text.Trim)
                ' Zero and negative numbers go to the same message as unparsable text. For
                ' example, "0" and "-2" are both rejected, and so is any value that nz_integer
                ' cannot convert.
                If serie.establecimiento <= 0 Then Throw New FormatException()
            Catch ex As Exception
                MessageBox.Show("Por favor ingrese un número mayor que cero o deje la casilla en blanco para usar el establecimiento configurado en Parámetros Generales.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtEstablecimiento.Focus()
                txtEstablecimiento.SelectAll()
                Return False
            End Try

        End If

        Try
            ' A duplicate key is the only failure handled here. The form keeps its contents so the
            ' user can correct the serie.
            serie.insert()

        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("La serie ya existe.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtSerie.Focus()
            Return False
        End Try

        cargar_lineas()
        seleccionar_linea(serie.id)
        txtSerie.Focus()
        Return True
    End Function

    ''' <summary>
    ''' Updates the series whose id is in the first selected grid row, so a row must be selected.
    ''' Fields are read from the form much as in agregar_linea. On success it returns to add mode
    ''' and focuses the grid. Validation or duplicate-key failures leave the form in edit mode.
    ''' </summary>
    Private Function modificar_linea() As Boolean
        Dim serie As New SerieVenta(CInt(dgvLineas.SelectedRows.Item(0).Cells("id").Value))
        serie.serie = txtSerie.Text.Trim
        serie.tipo = comboTipo.SelectedItem.ToString
        serie.tipo_documento = SerieVenta.tipodocDe(serie.tipo)
        serie.es_electronica = chkElectronica.Checked
        serie.imprimir_ticket = chkTicket.Checked
        serie.cambiaria = chkCambiaria.Checked
        serie.donacion = chkDonacion.Checked
        If serie.es_electronica Then
            serie.lineas = CInt(numericLineas.Maximum)
        Else
            serie.lineas = CInt(numericLineas.Value)
        End If
        serie.inactiva = chkInactiva.Checked
        serie.direccion_fiscal = txtDireccion.Text.Trim
        If Utilidades.nz_integer(cbbBodega.SelectedValue) = -1 Then
            serie.bodega = Integer.MinValue
        Else
            serie.bodega = Utilidades.nz_integer(cbbBodega.SelectedValue)
        End If

        ' Establecimiento.
        If String.IsNullOrEmpty(txtEstablecimiento.Text.Trim) Then
            serie.establecimiento = Integer.MinValue
        ElseIf Not Integer.TryParse(txtEstablecimiento.Text.Trim, serie.establecimiento) Or serie.establecimiento <= 0 Then
            MessageBox.Show("Por favor ingrese un número mayor que cero o deje la casilla en blanco para usar el establecimiento configurado en Parámetros Generales.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEstablecimiento.Focus()
            txtEstablecimiento.SelectAll()
            Return False
        End If

        Try
            serie.update()
            ' The reload and reselect are inside the Try, so they are skipped when update raises
            ' the duplicate-key error.
            cargar_lineas()
            seleccionar_linea(serie.id)
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("La serie ya existe.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtSerie.Focus()
            Return False
        End Try
        txtSerie.Focus()
        modo_agregar = True
        dgvLineas.Focus()
        Return True
    End Function

    ''' <summary>
    ''' Selects the row with the given id and makes its serie cell current, which also scrolls the
    ''' row into view. If the id is not in the grid, nothing is selected.
    ''' </summary>
    Private Sub seleccionar_linea(id As Integer)
        For Each row As DataGridViewRow In dgvLineas.Rows
            If CInt(row.Cells("id").Value) = id Then
                row.Selected = True
                dgvLineas.CurrentCell = row.Cells("serie")
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes every selected series after one confirmation. A failure on one row shows its message
    ''' and the loop goes on with the next row. The grid is reloaded once at the end.
    ''' </summary>
    Private Sub eliminar_lineas()
        If MessageBox.Show("¿Desea eliminar las series seleccionadas? Esto no afectará las ventas existentes.", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

        For Each row As DataGridViewRow In dgvLineas.SelectedRows
            Dim serie As New SerieVenta(CInt(row.Cells("id").Value))
            Try
                serie.delete()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Next
        cargar_lineas()
        modo_agregar = True
    End Sub
#End Region

#Region "Eventos"
    ''' <summary>
    ''' The empty check uses the untrimmed text. Series text that is only spaces passes here and is
    ''' trimmed when it is saved.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' Valida los datos.
        If txtSerie.Text = "" Then
            MessageBox.Show("Debe ingresar una serie.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtSerie.Focus()
            Exit Sub
        End If

        ' Agrega la línea.
        If modo_agregar Then
            ' The Agregar/Guardar mode decides whether this click inserts a new series or updates
            ' the selected one. A False result means a message was already shown, so the form
            ' keeps its contents.
            If Not agregar_linea() Then Exit Sub
        Else
            If Not modificar_linea() Then Exit Sub
        End If

        ' Vacía los widgets para ingresar una nueva línea.
        txtSerie.Clear()
        ' After a successful save the form is reset for the next entry. Moving comboTipo back to
        ' index 0 clears the remaining fields through actualizar_tipo only when the index actually
        ' changes.
        numericLineas.Value = 1
        comboTipo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Enter edits the selected series and Delete removes the selected series. SuppressKeyPress
    ''' stops the grid's own handling of these keys, such as Enter moving to the next row.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                editar_linea()
            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminar_lineas()
        End Select
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub

    ''' <summary>
    ''' Leaving a row after an edit has started cancels edit mode. The form contents stay, but the
    ''' next Guardar inserts instead of updating.
    ''' </summary>
    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        If registrar_rowleave Then
            modo_agregar = True
        End If
    End Sub

    ''' <summary>
    ''' Escape abandons an edit without clearing the form. It only switches back to add mode and
    ''' returns focus to the grid.
    ''' </summary>
    Private Sub SeriesVentas_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            modo_agregar = True
            dgvLineas.Focus()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    ''' <summary>
    ''' Only in add mode does toggling Electrónica reset Líneas and Ticket. In edit mode the
    ''' controls keep their values, although both save methods still store the Líneas maximum for
    ''' electronic series.
    ''' </summary>
    Private Sub chkElectronica_CheckedChanged(sender As Object, e As EventArgs) Handles chkElectronica.CheckedChanged
        If modo_agregar Then actualizar_electronica()
    End Sub

    Private Sub chkTicket_CheckedChanged(sender As Object, e As EventArgs) Handles chkTicket.CheckedChanged
        actualizarBotones()
    End Sub

    Private Sub dgvLineas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLineas.SelectionChanged
        actualizarBotones()
    End Sub

    ''' <summary>
    ''' Enables the format buttons from the selected row's cells. CBool is used on es_electronica,
    ''' tiene_formato and imprimir_ticket, so these cells must not be null. A null tiene_detalle
    ''' means no detail format is allowed. For example, a non-electronic, non-ticket row whose
    ''' tiene_detalle is False can upload a detail format or download the original, but has nothing
    ''' to download or remove.
    ''' </summary>
    Private Sub actualizarBotones()
        If dgvLineas.SelectedRows.Count = 0 Then
            btnSubir.Enabled = False
            btnBajar.Enabled = False
            btnQuitar.Enabled = False
            btnOriginal.Enabled = False

            btnSubirDetalle.Enabled = False
            btnBajarDetalle.Enabled = False
            btnOriginalDetalle.Enabled = False
            btnQuitarDetalle.Enabled = False
            Exit Sub
        End If

        Dim row As DataGridViewRow = dgvLineas.SelectedRows(0)

        Dim electronica As Boolean = CBool(row.Cells("es_electronica").Value)
        Dim tiene_formato As Boolean = CBool(row.Cells("tiene_formato").Value)
        Dim tiene_detalle As Boolean = Utilidades.nz_boolean(row.Cells("tiene_detalle").Value)
        Dim puede_detalle As Boolean = Not IsDBNull(row.Cells("tiene_detalle").Value)
        Dim es_Ticket As Boolean = CBool(row.Cells("imprimir_ticket").Value)

        btnSubir.Enabled = True
        ' Downloading and removing need a stored format. Uploading and getting the original are
        ' always available while a row is selected.
        btnBajar.Enabled = tiene_formato
        btnOriginal.Enabled = True
        btnQuitar.Enabled = tiene_formato

        If electronica Then
            btnSubirDetalle.Enabled = False
            btnBajarDetalle.Enabled = False
            btnOriginalDetalle.Enabled = False
            btnQuitarDetalle.Enabled = False
        ElseIf es_Ticket Then
            btnSubirDetalle.Enabled = False
            btnBajarDetalle.Enabled = False
            btnOriginalDetalle.Enabled = False
            btnQuitarDetalle.Enabled = False
        Else
            btnSubirDetalle.Enabled = puede_detalle
            btnBajarDetalle.Enabled = tiene_detalle
            btnOriginalDetalle.Enabled = puede_detalle
            btnQuitarDetalle.Enabled = tiene_detalle
        End If

    End Sub

    ''' <summary>
    ''' Reads the whole file as text and stores it as the selected series' main or detail format.
    ''' Only the cell flag is then updated, not the whole grid, so the selection and the button
    ''' states stay in step without a reload. Read or update errors are not caught here.
    ''' </summary>
    Private Sub subirArchivo(archivo As String, Optional detalle As Boolean = False)
        Dim row As DataGridViewRow = dgvLineas.SelectedRows(0)
        Dim text As String = File.ReadAllText(archivo)
        Dim serie As New SerieVenta(Utilidades.nz_integer(row.Cells("id").Value))
        If Not detalle Then
            serie.formato = text
        Else
            serie.formato_detalle = text
        End If
        serie.update()

        If Not detalle Then
            row.Cells("tiene_formato").Value = True
        Else
            row.Cells("tiene_detalle").Value = True
        End If
        actualizarBotones()
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Writes the stored main or detail format of the selected series to the chosen path, replacing
    ''' any existing file.
    ''' </summary>
    Private Sub bajarArchivo(archivo As String, Optional detalle As Boolean = False)
        Dim row As DataGridViewRow = dgvLineas.SelectedRows(0)
        Dim text As String
        Dim serie As New SerieVenta(Utilidades.nz_integer(row.Cells("id").Value))
        If Not detalle Then
            text = serie.formato
        Else
            text = serie.formato_detalle
        End If
        File.WriteAllText(archivo, text)
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Fetches the built-in template for the selected series' document kind from the formatos
    ''' table. Only Factura, Recibo and NotaCredito set a tipodoc here, and Factura and NotaCredito
    ''' use a separate tipodoc when the series is electronic.
    ''' </summary>
    Private Sub bajarArchivoOriginal(archivo As String, Optional detalle As Boolean = False)
        Dim row As DataGridViewRow = dgvLineas.SelectedRows(0)
        Dim serie As New SerieVenta(Utilidades.nz_integer(row.Cells("id").Value))
        Dim tipodoc As String = ""
        Dim sql As String
        Select Case serie.tipo
            Case SerieVenta.Tipos.Factura
                If Not serie.es_electronica Then tipodoc = "facturas_venta" Else tipodoc = "facturas_fel"
            Case SerieVenta.Tipos.Recibo
                tipodoc = "recibos_venta"
            Case SerieVenta.Tipos.NotaCredito
                If Not serie.es_electronica Then tipodoc = "notas_venta" Else tipodoc = "notas_fel"
        End Select
        If Not detalle Then
            sql = String.Format("SELECT formato_original FROM formatos WHERE tipodoc='{0}'", tipodoc)
        Else
            sql = String.Format("SELECT formato_detalle_original FROM formatos WHERE tipodoc='{0}'", tipodoc)
        End If
        ' The scalar result is passed through Utilidades.nz_string before it is written, so a
        ' missing row or a null column does not reach WriteAllText directly.
        File.WriteAllText(archivo, Utilidades.nz_string(Dal.Pg.Query.scalar(sql)))
        MessageBox.Show("Formato guardado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnSubir_Click(sender As Object, e As EventArgs) Handles btnSubir.Click
        Dim ofd As New OpenFileDialog
        ofd.Title = Application.ProductName
        ofd.InitialDirectory = Application.StartupPath
        ofd.Filter = "Formatos de impresión DORSANIA (*.rst)|*.rst"
        ofd.RestoreDirectory = True
        If ofd.ShowDialog() = DialogResult.OK Then
            ' This stores the main format. btnSubirDetalle passes True to store the detail format
            ' instead.
            subirArchivo(ofd.FileName)
        End If
    End Sub

    Private Sub btnSubirDetalle_Click(sender As Object, e As EventArgs) Handles btnSubirDetalle.Click
        Dim ofd As New OpenFileDialog
        ofd.Title = Application.ProductName
        ofd.InitialDirectory = Application.StartupPath
        ofd.Filter = "Formatos de impresión DORSANIA (*.rst)|*.rst"
        ofd.RestoreDirectory = True
        If ofd.ShowDialog = DialogResult.OK Then
            subirArchivo(ofd.FileName, True)
        End If
    End Sub

    Private Sub btnBajar_Click(sender As Object, e As EventArgs) Handles btnBajar.Click
        Dim sfd As New SaveFileDialog
        sfd.Title = Application.ProductName
        sfd.InitialDirectory = Application.StartupPath
        sfd.Filter = "Formatos de impresión DORSANIA (*.rst)|*.rst"
        sfd.RestoreDirectory = True
        Dim row As DataGridViewRow = dgvLineas.SelectedRows(0)
        ' The suggested name is built from the row's type and serie and lowercased. Characters
        ' that are invalid in file names are then replaced with "_". For example, type "Factura"
        ' and serie "A/1" become "formato factura serie a_1.rst".
        sfd.FileName = String.Format("formato {0} serie {1}.rst", row.Cells("tipo").Value.ToString, row.Cells("serie").Value.ToString).ToLower
        sfd.FileName = String.Join("_", sfd.FileName.Split(Path.GetInvalidFileNameChars()))
        ' Cancelling the dialog, or ending up with an empty name, writes nothing.
        If sfd.ShowDialog(Me) = DialogResult.Cancel OrElse String.IsNullOrEmpty(sfd.FileName) Then Exit Sub
        bajarArchivo(sfd.FileName)
    End Sub

    Private Sub btnBajarDetalle_Click(sender As Object, e As EventArgs) Handles btnBajarDetalle.Click
        Dim sfd As New SaveFileDialog
        sfd.Title = Application.ProductName
        sfd.InitialDirectory = Application.StartupPath
        sfd.Filter = "Formatos de impresión DORSANIA (*.rst)|*.rst"
        sfd.RestoreDirectory = True
        Dim row As DataGridViewRow = dgvLineas.SelectedRows(0)
        sfd.FileName = String.Format("formato detalle {0} serie {1}.rst", row.Cells("tipo").Value.ToString, row.Cells("serie").Value.ToString).ToLower
        sfd.FileName = String.Join("_", sfd.FileName.Split(Path.GetInvalidFileNameChars()))
        If sfd.ShowDialog(Me) = DialogResult.Cancel OrElse String.IsNullOrEmpty(sfd.FileName) Then Exit Sub
        bajarArchivo(sfd.FileName, True)
    End Sub

    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        ' The main format is cleared by storing an empty string. The cell is set to False so that
        ' download and remove are disabled without reloading the grid.
        Dim msg As String = "¿Desea borrar el formato? No se podrá recuperar después. Baje antes el formato a un archivo para guardar una copia."
        If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then Exit Sub
        Dim row As DataGridViewRow = dgvLineas.SelectedRows(0)
        Dim serie As New SerieVenta(Utilidades.nz_integer(row.Cells("id").Value))
        serie.formato = ""
        serie.update()
        row.Cells("tiene_formato").Value = False
        actualizarBotones()
    End Sub

    Private Sub btnQuitarDetalle_Click(sender As Object, e As EventArgs) Handles btnQuitarDetalle.Click
        Dim msg As String = "¿Desea borrar el formato de detalle? No se podrá recuperar después. Baje antes el formato a un archivo para guardar una copia."
        If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then Exit Sub
        Dim row As DataGridViewRow = dgvLineas.SelectedRows(0)
        Dim serie As New SerieVenta(Utilidades.nz_integer(row.Cells("id").Value))
        ' Works like btnQuitar_Click on formato_detalle. tiene_detalle becomes False, not null, so
        ' upload and original stay enabled.
        serie.formato_detalle = ""
        serie.update()
        row.Cells("tiene_detalle").Value = False
        actualizarBotones()
    End Sub

    Private Sub btnOriginal_Click(sender As Object, e As EventArgs) Handles btnOriginal.Click
        Dim sfd As New SaveFileDialog
        sfd.Title = Application.ProductName
        sfd.InitialDirectory = Application.StartupPath
        sfd.Filter = "Formatos de impresión DORSANIA (*.rst)|*.rst"
        sfd.RestoreDirectory = True
        Dim row As DataGridViewRow = dgvLineas.SelectedRows(0)
        ' Only the type goes into the suggested name, for example "formato original factura.rst".
        ' Unlike the series-specific downloads, this name is not passed through the
        ' invalid-character replacement.
        sfd.FileName = String.Format("formato original {0}.rst", row.Cells("tipo").Value.ToString, row.Cells("serie").Value.ToString).ToLower
        If sfd.ShowDialog(Me) = DialogResult.Cancel OrElse String.IsNullOrEmpty(sfd.FileName) Then Exit Sub
        bajarArchivoOriginal(sfd.FileName)
    End Sub

    Private Sub btnOriginalDetalle_Click(sender As Object, e As EventArgs) Handles btnOriginalDetalle.Click
        Dim sfd As New SaveFileDialog
        sfd.Title = Application.ProductName
        sfd.InitialDirectory = Application.StartupPath
        sfd.Filter = "Formatos de impresión DORSANIA (*.rst)|*.rst"
        sfd.RestoreDirectory = True
        Dim row As DataGridViewRow = dgvLineas.SelectedRows(0)
        ' Works like btnOriginal_Click but requests the detail template, suggesting names such as
        ' "formato original detalle factura.rst".
        sfd.FileName = String.Format("formato original detalle {0}.rst", row.Cells("tipo").Value.ToString, row.Cells("serie").Value.ToString).ToLower
        If sfd.ShowDialog(Me) = DialogResult.Cancel OrElse String.IsNullOrEmpty(sfd.FileName) Then Exit Sub
        bajarArchivoOriginal(sfd.FileName, True)
    End Sub

    Private Sub comboTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboTipo.SelectedIndexChanged
        ' Each change of type, whether made by the user or by code, runs actualizar_tipo, which
        ' clears the dependent fields.
        actualizar_tipo(comboTipo.SelectedItem.ToString)
    End Sub

    Private Sub txtFiltro_TextChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub chkInactivas_CheckedChanged(sender As Object, e As EventArgs)
    End Sub
#End Region

End Class
End Namespace
