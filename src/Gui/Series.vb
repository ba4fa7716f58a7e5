' Lists the sales and quotation series in a grid, filters them in place, and opens a separate
' editor form for each series. The grid is bound to the view from SerieVenta.lista, and filtrar
' rebuilds that view's RowFilter from the search box, the type combo and the inactive check box.
' editar chooses the editor by the hidden filtro_tipo column, and the menu items create new
' series. Editors are tracked in Hijos registries, so an open editor for an id is reused. Each
' registry's Actualizar event leads to actualizar, which reloads the grid, filters it again and
' reselects the changed row.
Imports DORSANIA.Datos

Namespace Gui
Public Class Series
    Inherits Form

#Region "Señales"

    'actualizada la factura
    Public Event Actualizado(ByVal id As Object)

#End Region

#Region "Atributos"

    ''' <summary>
    ''' Separate registries keep credit-note, special-invoice and quotation editors apart from the
    ''' ones held in hijos. This way referencia(id) only finds editors of the matching kind.
    ''' </summary>
    Private WithEvents hijosFESP As Hijos
    Private WithEvents hijosNCRE As Hijos
    Private WithEvents hijosCOTI As Hijos
    ''' <summary>
    ''' Always the first combo item; when it is selected, filtrar adds no type condition.
    ''' </summary>
    Private Const TODOS As String = "< todos >"

#End Region

    Public Sub New()
        InitializeComponent()

        hijosFESP = New Hijos(Me)
        hijosNCRE = New Hijos(Me)
        hijosCOTI = New Hijos(Me)

        ' The columns must exist before binding. AutoGenerateColumns is off, so the grid fills
        ' only the columns whose DataPropertyName matches a source column.
        crear_columnas()
        cargar_lista()

        comboTipo.Items.Add(TODOS)
        comboTipo.Items.AddRange(SerieVenta.listaCombo())
        ' Setting the index raises SelectedIndexChanged. That runs filtrar, so the grid opens with
        ' the inactive filter already applied.
        comboTipo.SelectedIndex = 0

        dgvLista.Columns(0).Visible = False
        Icon = My.Resources.caja
    End Sub


    Private Sub crear_columnas()
        With dgvLista
            .AutoGenerateColumns = False
            .Columns.Clear()
            .MultiSelect = False

            ' Columns are addressed by index below and in actualizar, where Cells(0) is read as
            ' the id. Reordering this array would change which data those indices reach.
            .Columns.AddRange(New DataGridViewColumn() {
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewTextBoxColumn(),
                              New DataGridViewCheckBoxColumn(),
                              New DataGridViewTextBoxColumn()})

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            .Columns(1).DataPropertyName = "tipo"
            .Columns(1).HeaderText = "Tipo"
            .Columns(1).Name = "tipo"
            .Columns(1).Width = 140

            .Columns(2).DataPropertyName = "serie"
            .Columns(2).HeaderText = "Serie"
            .Columns(2).Name = "serie"
            .Columns(2).Width = 140

            .Columns(3).DataPropertyName = "establecimiento"
            .Columns(3).HeaderText = "Establecimiento"
            .Columns(3).Name = "establecimiento"
            .Columns(3).Width = 90

            .Columns(4).DataPropertyName = "direccion_fiscal"
            .Columns(4).HeaderText = "Dirección Fiscal"
            .Columns(4).Name = "direccion_fiscal"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(5).DataPropertyName = "inactiva"
            .Columns(5).HeaderText = "Inactiva"
            .Columns(5).Name = "inactiva"
            .Columns(5).Width = 60
            ' Two-state only, so the value is True or False. That matches the inactiva=TRUE/FALSE
            ' filter.
            DirectCast(.Columns(5), DataGridViewCheckBoxColumn).ThreeState = False

            ' Hidden, but it is the value filtrar compares against the combo text and the value
            ' editar uses to choose the editor.
            .Columns(6).DataPropertyName = "filtro_tipo"
            .Columns(6).Visible = False
            .Columns(6).Name = "filtro_tipo"

        End With
    End Sub

    Private Sub cargar_lista()

        dgvLista.DataSource = SerieVenta.lista

    End Sub


    Private Sub editar()
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub

        ' Only the first selected row is used. MultiSelect is off, so at most one row is selected.
        Dim id As Integer = CInt(dgvLista.SelectedRows(0).Cells("id").Value)
        Dim tipo As String = CStr(dgvLista.SelectedRows(0).Cells("filtro_tipo").Value)

        ' Invoice and receipt series share the plain constructor. FYDUCA and DTO2989 are built by
        ' their own factories. If a type matches no branch, nothing happens.
        If tipo = SerieVenta.Tipos.Factura OrElse tipo = SerieVenta.Tipos.Recibo Then
            Dim frm As EditarSerieVenta = DirectCast(hijos.referencia(id), EditarSerieVenta)
            ' If se_puede_abrir accepts the registered form, that editor is shown again. Otherwise
            ' a new one is built and registered under this id.
            If Utilidades.se_puede_abrir(frm) Then
                'ok
            Else
                'crear
                frm = New EditarSerieVenta(id)
                hijos.registrar(frm)
            End If
            frm.Show()
            frm.Focus()

        ElseIf tipo = SerieVenta.Tipos.FYDUCA Then
            Dim frm As EditarSerieVenta = DirectCast(hijos.referencia(id), EditarSerieVenta)
            If Utilidades.se_puede_abrir(frm) Then
                'ok
            Else
                'crear
                frm = EditarSerieVenta.FYDUCA(id)
                hijos.registrar(frm)
            End If
            frm.Show()
            frm.Focus()

        ElseIf tipo = SerieVenta.Tipos.DTO2989 Then
            Dim frm As EditarSerieVenta = DirectCast(hijos.referencia(id), EditarSerieVenta)
            If Utilidades.se_puede_abrir(frm) Then
                'ok
            Else
                'crear
                frm = EditarSerieVenta.DTO2989(id)
                hijos.registrar(frm)
            End If
            frm.Show()
            frm.Focus()

        ElseIf tipo = SerieVenta.Tipos.NotaCredito Then
            Dim frm As EditarSerieVenta = DirectCast(hijosNCRE.referencia(id), EditarSerieVenta)
            If Not Utilidades.se_puede_abrir(frm) Then
                frm = New EditarSerieVenta(id)
                hijosNCRE.registrar(frm)
            End If
            frm.Show()
            frm.Focus()

        ElseIf tipo = SerieVenta.Tipos.FacturaEspecial Then
            Dim frm As EditarSerieVenta = DirectCast(hijosFESP.referencia(id), EditarSerieVenta)
            If Not Utilidades.se_puede_abrir(frm) Then
                frm = New EditarSerieVenta(id)
                hijosFESP.registrar(frm)
            End If
            frm.Show()
            frm.Focus()

        ElseIf tipo = SerieVenta.Tipos.Cotizacion Then
            Dim frm As EditarSerieCotizacion = DirectCast(hijosCOTI.referencia(id), EditarSerieCotizacion)
            If Utilidades.se_puede_abrir(frm) Then
                'ok
            Else
                'crear
                frm = New EditarSerieCotizacion(id)
                hijosCOTI.registrar(frm)
            End If
            frm.Show()
            frm.Focus()

        End If
    End Sub

    Private Sub filtrar()
        ' filtrar needs the grid's data source to be a DataView. Any other source makes DirectCast
        ' throw.
        Dim dv As DataView = DirectCast(dgvLista.DataSource, DataView)

        Dim filtroNombre As String = ""

        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' LIKE wildcards and brackets are wrapped in brackets so they match literally, and
            ' single quotes are doubled. For example, 50%'s becomes 50[%]''s inside '*...*'.
            filtroNombre = String.Format(" ((serie like '*{0}*') OR (direccion_fiscal like '*{0}*'))", Regex.Replace(txtBuscar.Text, "[\[\]\*%]", "[$0]").Replace("'", "''"))
        End If

        If Not comboTipo.SelectedItem.ToString = TODOS Then
            If Not filtroNombre = "" Then filtroNombre += " AND "
            filtroNombre += " filtro_tipo='" & comboTipo.SelectedItem.ToString & "'"
        End If

        If Not filtroNombre = "" Then filtroNombre += " AND "

        'inactivas
        If chkInactivas.Checked Then
            filtroNombre += " inactiva=TRUE "
        Else
            filtroNombre += " inactiva=FALSE "
        End If

        dv.RowFilter = filtroNombre

    End Sub

    Private Sub eliminar_lineas()
        If DialogResult.No = MessageBox.Show("¿Desea eliminar las series seleccionadas? Esto no afectará las ventas existentes.", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub

        ' Each row is deleted on its own. When one fails, its message is shown and the loop goes
        ' on.
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim sven As New SerieVenta(CInt(row.Cells("id").Value))
            Try
                sven.delete()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Next
        ' The grid is rebound, so filtrar applies the current search, type and inactive choices to
        ' the newly bound view.
        cargar_lista()
        filtrar()

    End Sub

    Private Sub Series_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Clears the default selection so nothing is selected when the form opens. The key handler
        ' does nothing until the user picks a row.
        dgvLista.ClearSelection()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub comboTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboTipo.SelectedIndexChanged
        ' filtrar reads SelectedItem.ToString, so it is skipped while the combo has no items.
        If Not comboTipo.Items.Count = 0 Then filtrar()
    End Sub

    Private Sub chkInactivas_CheckedChanged(sender As Object, e As EventArgs) Handles chkInactivas.CheckedChanged
        filtrar()
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' A row index of -1 means the column header was double-clicked.
        If e.RowIndex = -1 Then Exit Sub

        editar()
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                ' Marks the key as handled so the grid does not also act on Enter.
                e.SuppressKeyPress = True
                editar()

            Case Keys.Delete
                eliminar_lineas()

        End Select
    End Sub

    Private Sub FACTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FACTToolStripMenuItem.Click
        Dim frm As New EditarSerieVenta(False, False, False, False)
        hijos.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub FCAMBToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FCAMBToolStripMenuItem.Click
        Dim frm As New EditarSerieVenta(True, False, False, False)
        hijos.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub RECIToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RECIToolStripMenuItem.Click
        Dim frm As New EditarSerieVenta(False, True, False, False)
        hijos.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub RDONToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RDONToolStripMenuItem.Click
        Dim frm As New EditarSerieVenta(False, True, True, False)
        hijos.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub ReciboToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReciboToolStripMenuItem.Click
        Dim frm As New EditarSerieVenta(False, True, False, True)
        hijos.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    ''' <summary>
    ''' Credit-note series: NCRE (electronic) from Nueva Serie DTE, pre-printed from Nueva Serie.
    ''' </summary>
    Private Sub NotaDeCréditoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotaDeCréditoToolStripMenuItem.Click, NCREToolStripMenuItem.Click
        ' NCREToolStripMenuItem gives True; the other item gives False.
        Dim frm As EditarSerieVenta = EditarSerieVenta.NotaCredito(sender Is NCREToolStripMenuItem)
        hijosNCRE.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub FacturaEspecialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FacturaEspecialToolStripMenuItem.Click
        Dim frm As EditarSerieVenta = EditarSerieVenta.FacturaEspecial()
        hijosFESP.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub CotizaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CotizaciónToolStripMenuItem.Click
        ' Integer.MinValue is passed where editar passes a real row id, because a series being
        ' created has no row yet.
        Dim frm As New EditarSerieCotizacion(Integer.MinValue)
        hijosCOTI.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub FYDUCAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FYDUCAToolStripMenuItem.Click
        Dim frm As EditarSerieVenta = EditarSerieVenta.FYDUCA(Integer.MinValue)
        hijos.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    Private Sub FacturaDecreto2989ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FacturaDecreto2989ToolStripMenuItem.Click
        Dim frm As EditarSerieVenta = EditarSerieVenta.DTO2989(Integer.MinValue)
        hijos.registrar(frm)
        frm.Show()
        frm.Focus()
    End Sub

    ''' <summary>
    ''' One handler serves all registries. id must convert with CInt, because it is compared with
    ''' each row's column 0.
    ''' </summary>
    Private Sub actualizar(ByVal id As Object) Handles hijos.Actualizar, hijosFESP.Actualizar, hijosNCRE.Actualizar, hijosCOTI.Actualizar
        cargar_lista()
        filtrar()

        ' If the saved series is hidden by the current filter, no row matches and nothing is
        ' selected.
        For Each row As DataGridViewRow In dgvLista.Rows
            If CInt(row.Cells(0).Value) = CInt(id) Then
                row.Selected = True
                ' Column 1 is used because column 0 is hidden, and an invisible cell cannot be
                ' made the current cell.
                dgvLista.CurrentCell = row.Cells(1)
            End If
        Next
    End Sub

End Class
End Namespace
