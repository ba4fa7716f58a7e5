' Lists salespeople with their sales, base and commission for a date range, with grand totals in
' the status strip, and lets the user search by name, open or create a salesperson editor, open
' the commission rules window and delete salespeople. Rows come from Vendedor.lista_principal into
' a DataView bound to the grid. Searching only sets that view's RowFilter, so each reload is
' followed by filtrar to reapply the search text. Child windows are tracked through hijos, and
' their update events reload and refilter the list.
Option Strict On
Option Explicit On
Imports DORSANIA.Dal
Imports DORSANIA.Dal.ComercialDS


Namespace Gui
Public Class Comisiones : Inherits Form

    ''' <summary>
    ''' Declared WithEvents so that the rules window's Actualizado event reaches actualizado; the
    ''' same instance is reused while se_puede_abrir accepts it.
    ''' </summary>
    Private WithEvents f_reglas As ReglasComisiones

    ''' <summary>
    ''' Becomes True only at the end of the constructor; the date Validated handlers do nothing
    ''' until then, so setting the dates during construction cannot trigger extra reloads.
    ''' </summary>
    Private inicializado As Boolean
    Public Sub New()
        Me.InitializeComponent()
        Me.hijos = New Hijos(Me)
        crear_columnas()
        ' The default range is the current month, from its first to its last day.
        txtDel.fecha = Utilidades.primer_dia_mes(Today.Month, Today.Year)
        txtAl.fecha = Utilidades.ultimo_dia_mes(Today.Month, Today.Year)
        cargar_lista()
        inicializado = True
        Me.Icon = My.Resources.proveedores
    End Sub
    Private Sub crear_columnas()
        With dgvComisiones
            ' Turning off auto-generation keeps only the five columns below, each bound by
            ' DataPropertyName to a field of the list table.
            .AutoGenerateColumns = False
            .Columns.AddRange({New DataGridViewTextBoxColumn,
                                New DataGridViewTextBoxColumn,
                                New DataGridViewTextBoxColumn,
                                New DataGridViewTextBoxColumn,
                                New DataGridViewTextBoxColumn})


            ' The hidden id column is what editar and the Delete handler read through Cells(0).
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(1).HeaderText = "Nombre"
            .Columns(1).DataPropertyName = "nombre"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).HeaderText = "Ventas"
            .Columns(2).DataPropertyName = "total"
            .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Cells use FMonedaVacio while the status strip totals use FMoneda.
            .Columns(2).DefaultCellStyle.Format = FMonedaVacio
            .Columns(2).Width = 150
            .Columns(3).HeaderText = "Base"
            .Columns(3).DataPropertyName = "base"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Format = FMonedaVacio
            .Columns(3).Width = 150
            .Columns(4).HeaderText = "Comisión"
            .Columns(4).DataPropertyName = "comision"
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = FMonedaVacio
            .Columns(4).Width = 150


        End With
    End Sub
    Private Sub cargar_lista()
        Dim dv As DataView
        ' A new DataView is built on every call, which drops any RowFilter set on the previous
        ' one; callers run filtrar afterwards.
        dv = New DataView(Vendedor.lista_principal(txtDel.fecha, txtAl.fecha))
        dv.Sort = "nombre"

        With dgvComisiones
            .DataSource = dv
            .ClearSelection()
        End With


        Dim total_ventas As Decimal
        total_ventas = 0

        Dim total_base As Decimal
        total_base = 0

        Dim total_comisiones As Decimal
        total_comisiones = 0

        ' Totals are summed here, right after binding an unfiltered view, so they cover the whole
        ' date range; filtrar does not recompute them, so the status strip ignores the search
        ' text.
        For Each fila As DataGridViewRow In dgvComisiones.Rows
            total_ventas += CDec(fila.Cells(2).Value)
            total_base += CDec(fila.Cells(3).Value)
            total_comisiones += CDec(fila.Cells(4).Value)
        Next

        ToolStripVentas.Text = total_ventas.ToString(FMoneda)
        ToolStripBase.Text = total_base.ToString(FMoneda)
        ToolStripComisiones.Text = total_comisiones.ToString(FMoneda)

    End Sub
    Private Sub editar()
        ' Only the first selected row is opened.
        If dgvComisiones.SelectedRows.Count = 0 Then Exit Sub
        Dim f As EditarVendedor
        Dim id As Integer
        id = CInt(dgvComisiones.SelectedRows(0).Cells(0).Value)
        If id <> Vendedor.Ninguno Then
            ' An editor already registered in hijos for this id is reused; a new one is created
            ' and registered only when se_puede_abrir rejects the existing reference.
            f = CType(Me.hijos.referencia(id), EditarVendedor)
            If Not Utilidades.se_puede_abrir(f) Then
                f = New EditarVendedor(id)
                Me.hijos.registrar(f)
            End If
            f.Show()
            f.Focus()
        End If
    End Sub
    Private Sub filtrar()

        Dim dv As DataView
        dv = CType(dgvComisiones.DataSource, DataView)
        Dim filtro As String

        filtro = ""
        ' Each character that is special in a DataView LIKE pattern is bracketed so it matches
        ' literally, and quotes are doubled; typing 50% yields nombre like '*50[%]*'.
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            Dim texto As String = ""
            For Each ch As Char In txtBuscar.Text
                Select Case ch
                    Case "["c, "]"c, "*"c, "%"c
                        texto &= "[" & ch & "]"
                    Case "'"c
                        texto &= "''"
                    Case Else
                        texto &= ch
                End Select
            Next
            filtro = "nombre like '*" & texto & "*'"
        End If

        ' An empty filter shows every row.
        dv.RowFilter = filtro

    End Sub
    ''' <summary>
    ''' Called when the dates change: reload for the new range, then reapply the current search.
    ''' </summary>
    Private Sub filtrar_fechas()
        cargar_lista()
        filtrar()
    End Sub
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub
    Private Sub EditarListaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditarListaToolStripMenuItem.Click
        If Not Utilidades.se_puede_abrir(f_reglas) Then
            f_reglas = New ReglasComisiones()
            Me.hijos.registrar(f_reglas)
        End If
        f_reglas.Show()
        f_reglas.Focus()
    End Sub
    Private Sub AgregarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarToolStripMenuItem.Click
        Dim f As EditarVendedor
        ' Passes Integer.MinValue as the id and, unlike editar, always opens a new editor instead
        ' of reusing one.
        f = New EditarVendedor(Integer.MinValue)
        Me.hijos.registrar(f)
        f.Show()
    End Sub
    Private Sub dgvComisiones_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvComisiones.CellDoubleClick
        ' A RowIndex of -1 means the header was double-clicked, which must not open an editor.
        If e.RowIndex = -1 Then Exit Sub
        editar()
    End Sub

    Private Sub dgvComisiones_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvComisiones.KeyDown
        If dgvComisiones.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                ' Suppressing the key stops the grid from moving to the next row before editar
                ' reads the selection.
                e.SuppressKeyPress = True
                editar()
            Case Keys.Delete
                ' A single selection asks for confirmation by name; several rows get one shared
                ' confirmation.
                If dgvComisiones.SelectedRows.Count = 1 Then

                    Dim vd As Vendedor
                    vd = New Vendedor(CInt(dgvComisiones.SelectedRows(0).Cells(0).Value))
                    ' Rows whose id is Vendedor.Ninguno are never deleted.
                    If vd.id <> Vendedor.Ninguno Then
                        If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminar, "el vendedor .", vd.nombre_completo), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then

                            Try
                                vd.delete()
                                Me.cargar_lista()
                                Me.filtrar()
                            Catch ex As LlaveForaneaException
                                MessageBox.Show("No se puede eliminar porque tiene ventas asociadas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try
                        End If
                    End If
                Else
                    If DialogResult.Yes = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "los vendedores seleccionados"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                        Dim vd As Vendedor
                        ' Each failed deletion shows its own message and the loop continues; the
                        ' list is reloaded once after all rows are tried.
                        For Each fila As DataGridViewRow In dgvComisiones.SelectedRows
                            vd = New Vendedor(CInt(fila.Cells(0).Value))
                            If vd.id <> Vendedor.Ninguno Then
                                Try
                                    vd.delete()
                                Catch ex As LlaveForaneaException
                                    MessageBox.Show("No se puede eliminar porque tiene ventas asociadas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                End Try
                            End If
                        Next
                        Me.cargar_lista()
                        Me.filtrar()
                    End If
                End If

        End Select
    End Sub
    Private Sub txtDel_Validated(sender As Object, e As EventArgs) Handles txtDel.Validated
        If Not Me.inicializado Then Exit Sub
        If String.IsNullOrEmpty(txtDel.Text) Then
            ' An empty start date falls back to the first day of the end date's month.
            txtDel.fecha = Utilidades.primer_dia_mes(txtAl.fecha.Month, txtAl.fecha.Year)
        End If
        ' The end date is then always reset to the last day of the start date's month, so a start
        ' date in May sets the end to the last day of May.
        txtAl.fecha = Utilidades.ultimo_dia_mes(txtDel.fecha.Month, txtDel.fecha.Year)
        filtrar_fechas()

    End Sub

    Private Sub txtAl_Validated(sender As Object, e As EventArgs) Handles txtAl.Validated
        If Not Me.inicializado Then Exit Sub
        ' Only an empty end date is replaced with the end of the start date's month; a typed end
        ' date is kept as entered.
        If String.IsNullOrEmpty(txtAl.Text) Then
            txtAl.fecha = Utilidades.ultimo_dia_mes(txtDel.fecha.Month, txtDel.fecha.Year)
        End If
        filtrar_fechas()
    End Sub
    ''' <summary>
    ''' Handles updates from any registered child and from the rules window; the id argument is not
    ''' used, and the whole list is simply reloaded and refiltered.
    ''' </summary>
    Private Sub actualizado(ByVal id As Object) Handles hijos.Actualizar, f_reglas.Actualizado
        cargar_lista()
        filtrar()
    End Sub
End Class
End Namespace
