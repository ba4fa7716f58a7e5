' Shows the lines of one salary slip in a grid bound to m.lineas and lets the user add, edit or
' delete them through a group combo, a description box and an amount box above the grid. The
' constructor builds the columns, binds the combo and the lines, and shows the totals before it
' applies the edit permission and enters add mode. Enter or a double-click on a row loads that
' line into the inputs and switches to edit mode. Saving inserts or updates through
' LineaBoletaSueldo, rebinds the grid, has the slip recompute its amount, refreshes every total
' label and raises Actualizado. Escape or leaving a row returns to add mode.
Namespace Gui
Public Class EditarLineasBoletasSueldo
    ' familiares
    Private m As BoletaSueldo
    ''' <summary>
    ''' Set once in the constructor; it gates the Enter and Delete keys, double-click editing and
    ''' whether btnGuardar is enabled.
    ''' </summary>
    Private _permitido_editar As Boolean    ' permitir editar?
    Private _permitido_abiertos As Boolean    ' permitir editar para agregar LD abiertos?
    ' otros
    Private inicializado As Boolean
    ''' <summary>
    ''' Starts False, so RowLeave resets nothing until editar_linea first turns it on; editar_linea
    ''' also clears it briefly while it moves focus.
    ''' </summary>
    Private registrar_rowleave As Boolean

#Region "Eventos"
    Public Event Cerrado()
    ''' <summary>
    ''' Raised after a line is loaded for editing, after each save attempt and after deletion.
    ''' </summary>
    Public Event Actualizado()
#End Region

    ''' <summary>
    ''' Backing field only; assign through modo_agregar so the label and the button text change with
    ''' it.
    ''' </summary>
    Private _modo_agregar As Boolean

    ''' <summary>
    ''' Crear una nueva instancia de edición de líneas
    ''' </summary>
    ''' <param name="boleta">Objeto Boleta de Sueldo. Ya debe existir en la base de datos.</param>
    ''' <param name="permitido_editar">Permitir crear o alterar líneas?</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef boleta As BoletaSueldo, ByVal permitido_editar As Boolean)
        InitializeComponent()
        'definir tamaño de fromulario
        Me.Size = New System.Drawing.Size(900, 595)
        ' parámetros
        m = boleta
        Me.Text = "Detalle Boleta de Sueldo No." & m.numero
        ' valores iniciales
        Me.lblTotal.moneda = 0
        Me.txtMonto.Formato = Constantes.FMoneda
        ' inicializar grilla de resultados
        With Me.dgvLineas
            .AutoGenerateColumns = False
        End With
        ' Columns must exist before the lines are bound, because automatic column generation is
        ' off and the columns map by DataPropertyName.
        crear_columnas()
        cargar_cbbs()
        cargar_lineas()
        actualizar_total()
        ' The permission is stored only after loading; the add-mode setter below then runs, and
        ' btnGuardar follows the permission.
        _permitido_editar = permitido_editar
        Me.Icon = My.Resources.clientes
        Me.modo_agregar = True
        Me.btnGuardar.Enabled = _permitido_editar
        Me.inicializado = True
    End Sub

    ''' <summary>
    ''' Modo de agregar (True) o de editar una línea (False)
    ''' </summary>
    ''' <remarks></remarks>
    Private Property modo_agregar As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(value As Boolean)
            _modo_agregar = value
            ' Add mode hides lblEditando and labels the button "Agregar"; edit mode shows it and
            ' labels the button "Guardar".
            If _modo_agregar Then
                Me.lblEditando.Visible = False
                Me.btnGuardar.Text = "Agregar"
            Else
                Me.lblEditando.Visible = True
                Me.btnGuardar.Text = "Guardar"
            End If
        End Set
    End Property

    ' grilla
    ''' <summary>
    ''' Crear las columnas del datagridview
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub crear_columnas()
        With Me.dgvLineas
            .AutoGenerateColumns = False
            'agregar columnas
            .Columns.AddRange(New DataGridViewColumn() {
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn})
            ' id línea
            .Columns(0).DataPropertyName = "id"
            ' The name "id" is what guardar, seleccionar_linea and eliminar_lineas read, while
            ' editar_linea reads the same column by index 0, so this column must stay first.
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            ' grupo
            .Columns(1).DataPropertyName = "grupo"
            .Columns(1).HeaderText = "Grupo"
            ' Tied to the combo width, so the column lines up with the group input.
            .Columns(1).Width = Me.cbbGrupo.Width
            .Columns(1).Name = "grupo"
            ' descripcion
            .Columns(2).DataPropertyName = "descripcion"
            .Columns(2).HeaderText = "Descripción"
            ' Takes whatever width the fixed-width columns leave.
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).Name = "descripcion"
            ' percepciones
            .Columns(3).DataPropertyName = "percepciones"
            .Columns(3).Name = "percepciones"
            .Columns(3).HeaderText = "Percepciones"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The four money columns share Constantes.FMoneda, the format that txtMonto also uses.
            .Columns(3).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(3).Width = 100
            ' deducciones
            .Columns(4).DataPropertyName = "deducciones"
            .Columns(4).Name = "deducciones"
            .Columns(4).HeaderText = "Deducciones"
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(4).Width = 100
            ' retenciones
            .Columns(5).DataPropertyName = "retenciones"
            .Columns(5).Name = "retenciones"
            .Columns(5).HeaderText = "Retenciones"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(5).Width = 100
            ' gastos reembolsables
            .Columns(6).DataPropertyName = "gastos"
            .Columns(6).Name = "gastos"
            .Columns(6).HeaderText = "Gastos"
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(6).Width = 100
        End With
    End Sub

    ''' <summary>
    ''' Cargar datos en los cbbs
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cargar_cbbs(Optional ByVal para_editar As Boolean = False)
        ' ValueMember "id" makes SelectedValue the group id, which guardar stores as text in
        ' l.grupo and editar_linea assigns back from l.grupo.
        Dim dt As New DataView(BoletaSueldo.grupos)
        With Me.cbbGrupo
            .DataSource = dt
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' Cargar las líneas en el datagridview
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cargar_lineas()
        ' Reassigning the DataSource is how the grid is refreshed after each insert, update or
        ' delete.
        Me.dgvLineas.DataSource = m.lineas
    End Sub

    Private Sub actualizar_total()
        ' lblTotal and labelTotalAPagar both show total_a_pagar; call m.actualizarMonto first when
        ' the lines have changed.
        Me.lblTotal.moneda = m.total_a_pagar
        Me.labelTotalAPagar.moneda = m.total_a_pagar
        Me.labelTotalContable.moneda = m.total_contable
        Me.labelSubtotalPercepciones.moneda = m.total_percepciones
        Me.labelSubtotalDeducciones.moneda = m.total_deducciones
        Me.labelSubtotalRetenciones.moneda = m.total_retenciones
        Me.labelSubtotalGastos.moneda = m.total_gastos
    End Sub

    ''' <summary>
    ''' Editar la línea seleccionada
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub editar_linea()
        If _permitido_editar Then    ' si se permite editar
            ' Count is used as a Boolean, so any nonzero number of selected rows passes.
            If Me.dgvLineas.SelectedRows.Count Then ' si hay una fila seleccionada
                Dim r As DataGridViewRow = Me.dgvLineas.SelectedRows(0)
                ' The line is reloaded by the id in hidden column 0 instead of being read from the
                ' grid cells.
                Dim l As New LineaBoletaSueldo(CInt(r.Cells(0).Value))
                Me.cbbGrupo.SelectedValue = l.grupo
                Me.txtDescripcion.Text = l.descripcion
                Me.txtMonto.Numero = l.monto
                Me.cbbGrupo.Focus()
                ' RowLeave is muted while focus moves to the control after btnGuardar in pnlTop,
                ' with wrapping, so the mode cannot be reset on the way; edit mode is set only
                ' afterwards.
                Me.registrar_rowleave = False
                Me.pnlTop.SelectNextControl(Me.btnGuardar, True, True, True, True)
                Me.registrar_rowleave = True
                Me.modo_agregar = False
                RaiseEvent Actualizado()
            End If
        End If
    End Sub

    ''' <summary>
    ''' guarda la línea actual
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub guardar()
        If Me.modo_agregar Then
            ' agregar nueva línea
            Dim l As New LineaBoletaSueldo(Integer.MinValue)
            With l
                .boleta_sueldo = m.id
                .grupo = cbbGrupo.SelectedValue.ToString
                .descripcion = Me.txtDescripcion.Text
                ' The amount is assigned together with the group, so .grupo must be set first.
                .asignar_monto(.grupo, Me.txtMonto.Numero)
                Try
                    .insert()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End Try
                Me.cargar_lineas()
                seleccionar_linea(l.id)
            End With
        Else
            ' editar línea
            Dim l As New LineaBoletaSueldo(CInt(Me.dgvLineas.SelectedRows(0).Cells("id").Value))
            With l
                .grupo = cbbGrupo.SelectedValue.ToString
                .descripcion = Me.txtDescripcion.Text
                .asignar_monto(.grupo, Me.txtMonto.Numero)
                Try
                    .update()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End Try
                Me.cargar_lineas()
                seleccionar_linea(l.id)
                ' After an update the form returns to add mode; the focus moved to the grid here
                ' is then moved on to cbbGrupo at the end.
                Me.modo_agregar = True
                Me.dgvLineas.Focus()
            End With
        End If
        ' Only the amount is cleared; group and description stay for the next entry.
        Me.txtMonto.Numero = 0
        ' The slip recomputes its amount before actualizar_total reads the totals.
        m.actualizarMonto()
        actualizar_total()
        Me.cbbGrupo.Focus()
    End Sub

    ''' <summary>
    ''' Seleccionar la línea
    ''' </summary>
    ''' <param name="id">id de la línea a seleccionar</param>
    ''' <remarks></remarks>
    Private Sub seleccionar_linea(ByVal id As Integer)
        ' Linear scan by id; when no row matches, the selection stays as it was.
        For Each r As DataGridViewRow In Me.dgvLineas.Rows
            If CInt(r.Cells("id").Value) = id Then
                r.Selected = True
                ' Setting CurrentCell also makes that row current and scrolls it into view.
                Me.dgvLineas.CurrentCell = r.Cells("grupo")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Eliminar las líneas seleccionadas en la grilla
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub eliminar_lineas()
        Dim r As DialogResult = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"),
                                                Application.ProductName,
                                                MessageBoxButtons.YesNo,
                                                MessageBoxIcon.Question)
        If r = Windows.Forms.DialogResult.No Then Exit Sub
        ' Lines are deleted one at a time; a MesCerradoException stops the loop, and on that path
        ' the reload and the total refresh below are skipped.
        For Each row As DataGridViewRow In Me.dgvLineas.SelectedRows
            Dim l As New LineaBoletaSueldo(CInt(row.Cells("id").Value))
            Try
                l.delete()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End Try
        Next
        Me.cargar_lineas()
        m.actualizarMonto()
        actualizar_total()
        modo_agregar = True
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' Presionar botón guardar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' guardar already refreshes the totals; Actualizado is raised here even when guardar
        ' leaves early.
        guardar()
        actualizar_total()
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' Tecla presionada en el datagridview
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        ' SuppressKeyPress keeps Enter from moving the grid to the next row and keeps the grid
        ' from handling Delete itself.
        If _permitido_editar Then
            If Me.dgvLineas.SelectedRows.Count Then
                Select Case e.KeyCode
                    Case Keys.Enter
                        e.SuppressKeyPress = True
                        editar_linea()
                    Case Keys.Delete
                        e.SuppressKeyPress = True
                        eliminar_lineas()
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tecla presionada en el formulario
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Runs alongside EditarLineasBoletasSueldo_KeyDown, since both handle Me.KeyDown; events
        ' already marked Handled are skipped.
        If Not e.Handled Then
            If e.KeyCode = Keys.F3 Then
                ' A new search window is created only when Utilidades.se_puede_abrir returns
                ' False; otherwise the current one is shown again.
                If Not Utilidades.se_puede_abrir(f_busqueda) Then
                    f_busqueda = New BusquedaProductos(False, True, False, 0)
                End If
                f_busqueda.Show()
                f_busqueda.Focus()
                e.Handled = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Escape Then
                e.SuppressKeyPress = True
                modo_agregar = True
                dgvLineas.Focus()
            ElseIf e.KeyCode = Keys.F7 Then
                ' F7 does nothing when Empresa.unica is True.
                If Not Empresa.unica Then
                    If Not Utilidades.se_puede_abrir(f_empresa) Then
                        f_empresa = New EmpresaActual
                    End If
                    f_empresa.Show()
                    f_empresa.Focus()
                    e.Handled = True
                    e.SuppressKeyPress = True
                End If
            ElseIf e.KeyCode = Keys.C AndAlso e.Alt Then
                Me.Close()
            End If
            ' Checked after the key chain above, so Enter anywhere except the grid clicks save; in
            ' the grid, dgvLineas_KeyDown handles Enter instead.
            If e.KeyCode = Keys.Enter AndAlso Not Me.dgvLineas.Focused Then
                ' presionó la tecla enter, esta a nivel de formulario, porque muchos controles no la reciben
                e.Handled = True
                Me.btnGuardar.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Doble click en celda de grilla
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        ' Permission and selection are checked inside editar_linea.
        editar_linea()
    End Sub

    ''' <summary>
    ''' Fila deja de estar seleccionada
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvLineas_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        ' Leaving a row cancels any edit in progress by returning to add mode.
        If registrar_rowleave Then
            Me.modo_agregar = True
        End If
    End Sub

    Private Sub EditarLineasBoletasSueldo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Repeats the Escape handling of Form_KeyDown; both run, and each sets add mode and
        ' focuses the grid.
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            modo_agregar = True
            dgvLineas.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Presionar botón cerrar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
End Namespace
