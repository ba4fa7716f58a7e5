' Shows a grid of open month/year records loaded by MesAbierto.lista and lets the user add, edit
' or close them. The constructor builds the grid columns, fills the month combo, defaults the
' inputs to the server date, loads the rows and starts in add mode. Enter or a double-click copies
' the selected row into the inputs and switches to edit mode, btnGuardar then inserts or updates
' depending on modo_agregar, and Delete removes the selected rows after confirmation. The
' registrar_rowleave flag stops the grid's RowLeave event from undoing edit mode while focus
' leaves the grid.
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

Namespace Gui
Public Class MesesAbiertos

    Private id_mes As Integer

    ''' <summary>
    ''' While True, leaving a grid row sets the form back to add mode. It starts False, so RowLeave
    ''' has no effect until editar_linea has run once.
    ''' </summary>
    Private registrar_rowleave As Boolean

    ''' <summary>
    ''' Backing field for modo_agregar. Set it through the property so the label and button text
    ''' stay in step.
    ''' </summary>
    Private _modo_agregar As Boolean

    Public Sub New()
        InitializeComponent()

        MyBase.Text = "Meses Abiertos"

        ' The minimum size equals the starting size, so the form can grow but not shrink.
        MyBase.Size = New Drawing.Size(355, 565)
        MyBase.MinimumSize = MyBase.Size


        ' These limits are also what btnGuardar_Click checks before saving.
        txtAnnio.Minimo = 2005
        txtAnnio.Maximo = 2050


        ' Columns must exist before cargar_lineas binds, because AutoGenerateColumns is off. The
        ' combo must be filled before its SelectedValue is set below.
        crear_columnas()
        cargar_cbbs()


        Dim hoy As Date = Servidor.fecha
        txtAnnio.Numero = hoy.Year
        ' The value member is the month number, so month 3 selects "Marzo".
        cbbMes.SelectedValue = hoy.Month


        cargar_lineas()


        Me.Icon = My.Resources.inventario
        modo_agregar = True
    End Sub


#Region "Propiedades"
    ''' <summary>
    ''' The setter shows lblEditando and labels the button "Guardar" in edit mode, or hides the
    ''' label and shows "Agregar" in add mode.
    ''' </summary>
    Private Property modo_agregar As Boolean
        Get
            Return _modo_agregar
        End Get
        Set(ByVal value As Boolean)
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

#Region "Metodos"
    Private Sub crear_columnas()
        With dgvLineas

            ' Only the three columns defined here appear, bound by DataPropertyName.
            .AutoGenerateColumns = False

            .Columns.AddRange( _
                New DataGridViewTextBoxColumn, _
                New DataGridViewTextBoxColumn, _
                New DataGridViewTextBoxColumn)


            ' Hidden, but every edit, save, select and delete path reads the row id from this
            ' column by name.
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).DataPropertyName = "mes"
            .Columns(1).HeaderText = "Mes"
            .Columns(1).Name = "mes"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(2).DataPropertyName = "annio"
            .Columns(2).HeaderText = "Año"
            .Columns(2).Name = "annio"
            .Columns(2).Width = 60
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds a twelve-row id/name table on each call. SelectedValue therefore yields 1 to 12,
    ''' which is stored into MesAbierto.mes.
    ''' </summary>
    Private Sub cargar_cbbs(Optional ByVal para_editar As Boolean = False)
        Dim dt As New DataTable
        dt.Columns.Add("id", Type.GetType("System.Int32"))
        dt.Columns.Add("nombre", Type.GetType("System.String"))

        With dt.Rows
            .Add(1, "Enero")
            .Add(2, "Febrero")
            .Add(3, "Marzo")
            .Add(4, "Abril")
            .Add(5, "Mayo")
            .Add(6, "Junio")
            .Add(7, "Julio")
            .Add(8, "Agosto")
            .Add(9, "Septiembre")
            .Add(10, "Octubre")
            .Add(11, "Noviembre")
            .Add(12, "Diciembre")
        End With

        With cbbMes
            .DataSource = dt
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    Private Sub cargar_lineas()
        dgvLineas.DataSource = MesAbierto.lista()
    End Sub

    Private Sub editar_linea()
        If 0 <> dgvLineas.SelectedRows.Count Then
            modo_agregar = False
            With dgvLineas.SelectedRows(0)
                Dim oMes As New MesAbierto(.Cells("id").Value)

                ' Picks the combo entry whose displayed text matches the grid's mes cell.
                cbbMes.Text = .Cells("mes").Value
                txtAnnio.Numero = .Cells("annio").Value

                ' Moving focus out of the grid raises RowLeave, which would switch straight back
                ' to add mode. The flag is cleared around the move.
                registrar_rowleave = False
                pnlTop.SelectNextControl(btnGuardar, True, True, True, True)
                registrar_rowleave = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Returns False on a duplicate, so the caller skips resetting the combo and the user's choice
    ''' is kept.
    ''' </summary>
    Private Function agregar_linea() As Boolean
        Dim oMes As New MesAbierto()
        oMes.mes = cbbMes.SelectedValue
        oMes.annio = txtAnnio.Numero
        Try
            oMes.insert()
        Catch ex As LlaveDuplicadaException
            MessageBox.Show("El mes seleccionado ya se encuentra abierto.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbbMes.Focus()
            Return False
        End Try
        ' Reloads the grid, then reselects the row whose id matches oMes.id.
        cargar_lineas()
        Me.seleccionar_linea(oMes.id)
        oMes = Nothing
        cbbMes.Focus()
        Return True
    End Function

    Private Function modificar_linea() As Boolean
        ' Requires a selected row; edit mode is entered only through editar_linea, which checks
        ' for one.
        Dim oMes As New MesAbierto(dgvLineas.SelectedRows(0).Cells("id").Value)
        oMes.mes = cbbMes.SelectedValue
        oMes.annio = txtAnnio.Numero
        Try
            oMes.update()
            cargar_lineas()
            Me.seleccionar_linea(oMes.id)
        Catch ex As LlaveDuplicadaException
            MessageBox.Show("El mes seleccionado ya se encuentra abierto.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbbMes.Focus()
            Return False
        End Try
        oMes = Nothing
        ' After a successful update, the form returns to the first month and to add mode.
        cbbMes.SelectedIndex = 0
        modo_agregar = True
        dgvLineas.Focus()
        Return True
    End Function

    ''' <summary>
    ''' Linear scan over the rows. If no id matches, nothing is selected.
    ''' </summary>
    Private Sub seleccionar_linea(ByVal id As Integer)
        For Each dr As DataGridViewRow In dgvLineas.Rows
            If CInt(dr.Cells("id").Value) = id Then
                dr.Selected = True
                dgvLineas.CurrentCell = dr.Cells("mes")
                Exit For
            End If
        Next
    End Sub

    Private Sub eliminar_lineas()
        If DialogResult.No = MessageBox.Show("Desea cerrar los meses seleccionados?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        End If

        ' Each row is deleted on its own. A failure shows its message and the loop goes on to the
        ' next row.
        For Each dr As DataGridViewRow In dgvLineas.SelectedRows
            Dim oMes As New MesAbierto(dr.Cells("id").Value)
            Try
                oMes.delete()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Next


        cargar_lineas()
        cargar_cbbs()
        modo_agregar = True
    End Sub
#End Region

#Region "Eventos de objetos"

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        ' For example, 2051 exceeds Maximo 2050 and is rejected before any database call.
        If txtAnnio.Numero < txtAnnio.Minimo Or txtAnnio.Numero > txtAnnio.Maximo Then
            MessageBox.Show(String.Format("El año debe ser mayor o igual a {0} o menor o igual a {1}.", txtAnnio.Minimo, txtAnnio.Maximo), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtAnnio.Focus()
            Exit Sub
        End If

        If modo_agregar Then
            If Not agregar_linea() Then Exit Sub
        Else
            If Not modificar_linea() Then Exit Sub
        End If
        ' Reached only after a successful save.
        cargar_cbbs()
        cbbMes.SelectedIndex = 0
    End Sub
#End Region

#Region "Eventos de DataGrid"
    Private Sub dgvLineas_KeyDown(ByVal sender As Object, ByVal e As Windows.Forms.KeyEventArgs) Handles dgvLineas.KeyDown
        If 0 = dgvLineas.SelectedRows.Count Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                ' Suppressing the key keeps Enter from moving the grid to the next row before the
                ' edit loads.
                e.SuppressKeyPress = True
                editar_linea()

            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminar_lineas()
        End Select
    End Sub

    Private Sub dgvLineas_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        editar_linea()
    End Sub

    Private Sub dgvLineas_RowLeave(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.RowLeave
        ' Any row change after an edit has started drops the form back to add mode.
        If registrar_rowleave Then
            modo_agregar = True
        End If
    End Sub

#End Region

    Private Sub MesesAbiertos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode.Equals(Keys.Escape) Then
            ' Escape abandons editing and returns to add mode, but leaves the current inputs
            ' unchanged.
            e.SuppressKeyPress = True
            modo_agregar = True
            dgvLineas.Focus()
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
End Namespace
