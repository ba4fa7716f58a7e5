' Manages a list of quantity discounts: it loads them from DescuentoCantidad filtered by a status
' chosen in a combo box, narrows them by words typed in a search box, and counts how many are
' Vigente, Por Iniciar or Vencido. The grid is bound to a DataView, so the search only changes its
' RowFilter, while a status change or a refresh reloads the data and then reapplies the search.
' Edit and create open EditarDescuentoCantidad forms that are tracked through hijos, whose
' Actualizar event reloads the list. Date changes from a SeleccionarRango dialog or the Quitar
' menu items are written with a direct SQL update on the selected ids.
Option Strict On

Namespace Gui
Public Class DescuentosAdmin
    Dim p As ParametroGeneral = Sesion.parametros
    Private WithEvents f_cat As EditarCategoria
    Private WithEvents f_descuento As SeleccionarDescuento
    ''' <summary>
    ''' Declared WithEvents so its Seleccion event reaches actualizarFechasSeleccionadas.
    ''' </summary>
    Private WithEvents f_fechas As SeleccionarRango

#Region "Eventos"
    Private Sub DescuentosAdmin_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = My.Resources.catalogo
        Me.Text = "Descuentos de Productos"

        Me.Size = New Size(965, 565)

        ' Columns are created before binding so the data attaches to them through
        ' DataPropertyName. The combo box is filled before cargarDatos because that method reads
        ' its selected item. Handlers are attached last, so setting SelectedIndex = 0 in
        ' cargarCbbs does not trigger an extra reload.
        crearColumnas()
        cargarCbbs()
        cargarDatos()

        AddHandler txtBuscar.TextChanged, AddressOf txtBuscar_TextChanged
        AddHandler cbbFiltro.SelectedIndexChanged, AddressOf cbbFiltro_SelectedIndexChanged
        AddHandler dgvLista.CellDoubleClick, AddressOf dgvLista_CellDoubleClick
        AddHandler dgvLista.KeyDown, AddressOf dgvLista_KeyDown
    End Sub


#End Region

#Region "Cargar"
    Private Sub cargarDatos()
        ' Wrapping the list in a DataView lets filtrar set RowFilter without another query;
        ' filtrar casts DataSource back to DataView and depends on this.
        Dim view As New DataView(DescuentoCantidad.listaDescuentos(nz_string(cbbFiltro.SelectedItem)))
        With dgvLista
            .DataSource = view
            ' Clears the row that the grid selects by default after binding.
            .ClearSelection()
        End With

        actualizarLabels()
    End Sub

    Private Sub cargarCbbs()
        With cbbFiltro
            .Items.Clear()
            .Items.AddRange(DescuentoCantidad.FiltroEstado())
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub actualizarLabels()
        ' When the selected filter item is empty or missing, the counters are hidden and not
        ' computed.
        If nz_string(cbbFiltro.SelectedItem) = "" Then
            labelActivos.Visible = False
            labelPorIniciar.Visible = False
            labelVencidos.Visible = False
            Return
        End If

        Dim activos As Integer = 0
        Dim vencidos As Integer = 0
        Dim proximos As Integer = 0

        ' Counts only the rows the grid is showing, so the totals follow the current search
        ' filter; any other estado value is ignored.
        For Each row As DataGridViewRow In dgvLista.Rows
            Select Case row.Cells("estado").Value.ToString
                Case "Vigente"
                    activos += 1
                Case "Por Iniciar"
                    proximos += 1
                Case "Vencido"
                    vencidos += 1
            End Select
        Next

        labelActivos.Text = String.Format("Vigentes: {0}", activos)
        labelPorIniciar.Text = String.Format("Por Iniciar: {0}", proximos)
        labelVencidos.Text = String.Format("Vencidos: {0}", vencidos)
    End Sub

    Private Sub crearColumnas()
        With dgvLista
            ' With auto-generation off, only these nine columns exist. Their Name values are what
            ' the row.Cells("id"), ("nombre") and ("estado") lookups elsewhere rely on.
            .AutoGenerateColumns = False
            .Columns.AddRange(
                New DataGridViewColumn() {
                    New DataGridViewTextBoxColumn(),
                    New DataGridViewTextBoxColumn(),
                    New DataGridViewTextBoxColumn(),
                    New DataGridViewTextBoxColumn(),
                    New DataGridViewTextBoxColumn(),
                    New DataGridViewTextBoxColumn(),
                    New DataGridViewTextBoxColumn(),
                    New DataGridViewTextBoxColumn(),
                    New DataGridViewTextBoxColumn()
                    }
            )
            'id
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            'nombre
            .Columns(1).HeaderText = "Nombre"
            .Columns(1).DataPropertyName = "nombre"
            .Columns(1).Name = "nombre"
            .Columns(1).MinimumWidth = 140
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            'fecha_inicio
            .Columns(2).HeaderText = "Inicio"
            .Columns(2).DataPropertyName = "fecha_inicio"
            .Columns(2).Name = "fecha_inicio"
            .Columns(2).Width = 80
            .Columns(2).DefaultCellStyle.Format = "dd/MM/yyyy"
            'fecha_fin
            .Columns(3).HeaderText = "Fin"
            .Columns(3).DataPropertyName = "fecha_fin"
            .Columns(3).Name = "fecha_fin"
            .Columns(3).Width = 80
            .Columns(3).DefaultCellStyle.Format = "dd/MM/yyyy"
            'estado
            .Columns(4).HeaderText = "Estado"
            .Columns(4).DataPropertyName = "estado"
            .Columns(4).Name = "estado"
            .Columns(4).Width = 80
            'por_cada
            .Columns(5).HeaderText = "Por Cada"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).DataPropertyName = "por_cada"
            .Columns(5).Name = "por_cada"
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Whole numbers with thousands separators, for example 1500 shows as 1,500.
            .Columns(5).DefaultCellStyle.Format = "###,###,##0;-###,###,##0"
            .Columns(5).Width = 80
            'incluye
            .Columns(6).HeaderText = "Incluye"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(6).DataPropertyName = "incluye"
            .Columns(6).Name = "incluye"
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(6).DefaultCellStyle.Format = "###,###,##0;-###,###,##0"
            .Columns(6).Width = 80
            'porcentaje_descuento
            .Columns(7).HeaderText = "Descuento %"
            .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DataPropertyName = "porcentaje_descuento"
            .Columns(7).Name = "porcentaje_descuento"
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Format = Constantes.FPorcentaje(3)
            .Columns(7).Width = 80
            'monto_descuento
            .Columns(8).HeaderText = "Descuento Q"
            .Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(8).DataPropertyName = "monto_descuento"
            .Columns(8).Name = "monto_descuento"
            .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Two decimals with negatives in parentheses, for example -12.5 shows as (12.50) and
            ' zero shows as 0.00.
            .Columns(8).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(8).Width = 80
        End With
    End Sub
#End Region

#Region "Acciones"
    Private Sub filtrar()
        Dim view As DataView = CType(dgvLista.DataSource, DataView)
        Dim filtro = ""

        ' Single quotes are doubled and [, ], * and % are wrapped in brackets so RowFilter's LIKE
        ' reads them literally; for example 50% becomes 50[%].
        Dim buscar As String = Regex.Replace(txtBuscar.Text.Replace("'", "''"), "[\[\]\*%]", "[$0]")

        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' Each space-separated word adds its own LIKE term, and the terms are joined with AND.
            ' For "caja roja" the result is "(nombre like '*caja*') AND (nombre like '*roja*') ",
            ' which keeps only names containing both words.
            Dim search = buscar.Split(" "c)
            For Each valor As String In search
                If valor.Trim <> "" Then filtro &= String.Format("(nombre like '*{0}*') AND ", valor.Trim)
            Next
            ' Drops the trailing "AND " after the last term. A text of only spaces produces no
            ' terms, leaves filtro empty, and so shows every row.
            If filtro.Length >= 4 Then filtro = filtro.Remove(filtro.Length - 4)
        End If

        view.RowFilter = filtro
        actualizarLabels()
    End Sub

    Private Sub refrescarDatos()
        ' The scroll position and the selected row indexes are saved first, because cargarDatos
        ' rebinds the grid and resets both.
        Dim first As Integer = dgvLista.FirstDisplayedScrollingRowIndex
        Dim selected As New List(Of Integer)

        For Each row As DataGridViewRow In dgvLista.Rows
            If row.Selected Then selected.Add(row.Index)
        Next

        cargarDatos()
        filtrar()

        dgvLista.ClearSelection()
        dgvLista.CurrentCell = Nothing
        ' Selection is restored by row position, not by id, so it marks whichever rows now sit at
        ' the saved indexes.
        For Each row As DataGridViewRow In dgvLista.Rows
            If selected.Contains(row.Index) Then row.Selected = True
        Next

        Try
            ' When the reloaded list has fewer rows than the saved index, the setter throws and
            ' the scroll position is left where it is.
            dgvLista.FirstDisplayedScrollingRowIndex = first
        Catch ex As ArgumentOutOfRangeException
        End Try
    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of the selected rows' ids, each passed through fix; for
    ''' example "3, 7, 12". It returns an empty string when nothing is selected.
    ''' </summary>
    Private Function ids() As String
        Dim res As String = ""
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            res &= fix(row.Cells("id").Value.ToString, True, False) + ", "
        Next
        If res.Length >= 2 Then res = res.Remove(res.Length - 2, 2)
        Return res
    End Function

    Private Sub editar()
        ' Opens one form per selected row. When hijos already holds a form for that id and
        ' se_puede_abrir accepts it, that form is shown again; otherwise a new one is created and
        ' registered.
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim idDescuento As Integer = CInt(row.Cells("id").Value)
            Dim frm As EditarDescuentoCantidad

            frm = DirectCast(hijos.referencia(idDescuento), EditarDescuentoCantidad)
            If se_puede_abrir(frm) Then
                frm.Show()
            Else
                frm = New EditarDescuentoCantidad(idDescuento)
                hijos.registrar(frm)
                frm.Show()
            End If
            frm.Focus()
        Next
    End Sub

    Private Sub eliminar()
        ' The user confirms once for all selected rows.
        If DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "los descuentos seleccionados"), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Return

        ' Each row is deleted on its own; a failure is reported with that row's name and the loop
        ' moves on to the next row.
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim idDescuento As Integer = CInt(row.Cells("id").Value)
            Try
                Dim descuento As New DescuentoCantidad(idDescuento)
                descuento.delete()
            Catch ex As Exception
                MessageBox.Show(String.Format("No se pudo eliminar el descuento: {0}" & vbNewLine & ex.Message, nz_string(row.Cells("nombre").Value)), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        Next

        ' Reloading and then filtering removes deleted rows while keeping the current search text
        ' applied.
        cargarDatos()
        filtrar()
    End Sub
#End Region

#Region "Jerarquia"
    Private Sub CrearNuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CrearNuevoToolStripMenuItem.Click
        ' Integer.MinValue is passed in place of an existing row's id.
        Dim frm As New EditarDescuentoCantidad(Integer.MinValue)
        hijos.registrar(frm)
        frm.Show()
    End Sub
#End Region

#Region "Eventos 2"
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub cbbFiltro_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' SelectedItem can be Nothing while the items are being cleared or replaced, so no reload
        ' happens then.
        If IsNothing(cbbFiltro.SelectedItem) Then
            Return
        End If

        cargarDatos()
        filtrar()
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        'Previne que el sistema aparezca seleccionando Row 0 y Column 0 cuando haces doble click fuera de las celdas (espacio en blanco)
        If e.RowIndex = -1 Then Return

        editar()
    End Sub

    Private Sub AplicarFechasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AplicarFechasToolStripMenuItem.Click
        ' The dialog's Seleccion event is handled by actualizarFechasSeleccionadas, which applies
        ' the dates.
        f_fechas = New SeleccionarRango("Seleccione las fechas a aplicar a los descuentos", False)
        f_fechas.ShowDialog()
    End Sub

    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs)
        ' Keys act only when at least one row is selected. Enter edits the selected rows and
        ' Delete deletes them.
        If dgvLista.SelectedRows.Count = 0 Then Return

        If e.KeyCode = Keys.Enter Then
            editar()
        End If

        If e.KeyCode = Keys.Delete Then
            eliminar()
        End If
    End Sub

    ''' <summary>
    ''' A Nothing argument leaves that column unchanged, and a boxed Date equal to Date.MinValue
    ''' writes NULL. For example, QuitarInicio passes (MinValue, Nothing) and produces "set
    ''' fecha_inicio=NULL" only.
    ''' </summary>
    Private Sub actualizarFechas(desde As Object, hasta As Object)
        If IsNothing(desde) And IsNothing(hasta) Then Return
        ' With no rows selected there is no id list to put into the IN clause, so nothing runs.
        If ids() = "" Then Return

        Dim qfdesde As String = ""
        Dim qfhasta As String = ""
        Dim qComando As String = ""

        If Not IsNothing(desde) And Not IsNothing(hasta) Then
            qfdesde = "NULL"
            ' Comparing with Nothing compares against Date.MinValue, so any real date is sent
            ' through fix and a MinValue date keeps "NULL".
            If CDate(desde) > Nothing Then
                qfdesde = fix(desde, True, False)
            End If
            qfhasta = "NULL"
            If CDate(hasta) > Nothing Then
                qfhasta = fix(hasta, True, False)
            End If
            qComando = String.Format("update motor.descuentos_cantidad set fecha_inicio={0}, fecha_fin={1} where id in ({2})", qfdesde, qfhasta, ids())
        ElseIf Not IsNothing(desde) And IsNothing(hasta) Then
            qfdesde = "NULL"
            If CDate(desde) > Nothing Then
                qfdesde = fix(desde, True, False)
            End If
            qComando = String.Format("update motor.descuentos_cantidad set fecha_inicio={0} where id in ({1})", qfdesde, ids())
        ElseIf IsNothing(desde) And Not IsNothing(hasta) Then
            qfhasta = "NULL"
            If CDate(hasta) > Nothing Then
                qfhasta = fix(hasta, True, False)
            End If
            qComando = String.Format("update motor.descuentos_cantidad set fecha_fin={0} where id in ({1})", qfhasta, ids())
        End If

        Using cn As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString), cmm As New Npgsql.NpgsqlCommand(qComando, cn)
            cn.Open()
            cmm.ExecuteNonQuery()
            cn.Close()
        End Using
        ' Reloads the list while keeping the selection and scroll position, so the changed dates
        ' appear on the same rows.
        refrescarDatos()
    End Sub

    Private Sub QuitarInicioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitarInicioToolStripMenuItem.Click
        ' DirectCast(Nothing, Date) yields Date.MinValue, boxed as a non-Nothing object, so it
        ' clears the start date; the plain Nothing leaves the end date alone.
        actualizarFechas(DirectCast(Nothing, Date), Nothing)
    End Sub

    Private Sub QuitarFechaFinToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitarFechaFinToolStripMenuItem.Click
        actualizarFechas(Nothing, DirectCast(Nothing, Date))
    End Sub

    Private Sub QuitarFechasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitarFechasToolStripMenuItem.Click
        actualizarFechas(DirectCast(Nothing, Date), DirectCast(Nothing, Date))
    End Sub
#End Region

#Region "Heredado"
    ''' <summary>
    ''' Raised through hijos; reloads the list while keeping the view state.
    ''' </summary>
    Private Sub actualizar() Handles hijos.Actualizar
        refrescarDatos()
    End Sub

    ''' <summary>
    ''' Both values arrive as Dates and are never Nothing, so both columns are updated; a MinValue
    ''' date sets its column to NULL.
    ''' </summary>
    Private Sub actualizarFechasSeleccionadas(desde As Date, hasta As Date) Handles f_fechas.Seleccion
        actualizarFechas(desde, hasta)
    End Sub
#End Region
End Class
End Namespace
