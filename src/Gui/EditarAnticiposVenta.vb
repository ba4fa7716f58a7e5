Namespace Gui
Public Class EditarAnticiposVenta
    ''' <summary>
    ''' The sale being edited; it is assigned only by the first constructor, so it stays Nothing
    ''' when the form is opened for a client or a project.
    ''' </summary>
    Private m_venta As Venta
    ''' <summary>
    ''' When deCliente and deProyecto are both False, every change goes through the sale and the
    ''' grid reloads from its data. Otherwise the grid and the asociados list are edited in memory.
    ''' </summary>
    Private deCliente As Boolean = False
    Private deProyecto As Boolean = False
    Private idCliente As Integer
    Private registrar_rowleave As Boolean
    Private permitido_editar As Boolean
    Private inicializado As Boolean
    ''' <summary>
    ''' Holds the same list object the caller passed in, so any additions or removals made here are
    ''' visible to the caller; it is also sent back through actualizadoCliente.
    ''' </summary>
    Private asociados As List(Of ReciboCaja)

    Public Event actualizado()
    Public Event actualizadoCliente(lista As List(Of ReciboCaja))

    ''' <summary>
    ''' Sale mode: a fresh Venta is loaded by id rather than reusing the passed object, and its
    ''' reference contact becomes the client that the receipt search is filtered by.
    ''' </summary>
    Public Sub New(venta As Venta, _permitido_editar As Boolean)
        InitializeComponent()
        permitido_editar = _permitido_editar
        m_venta = New Venta(venta.id)
        idCliente = m_venta.idReferenciaContacto
        deCliente = False
        deProyecto = False
        Me.Size = New Size(550, 475)
        Me.Text = "Anticipos Venta " + m_venta.numero_y_fecha

        crear_columnas()
        cargar_lineas()
        inicializado = True
        Me.Icon = My.Resources.caja
    End Sub
    ''' <summary>
    ''' Client mode: no sale is loaded; the caller's list is shown and edited directly, and editing
    ''' is always allowed.
    ''' </summary>
    Sub New(cliente As Contacto, ByRef asociados As List(Of ReciboCaja))
        InitializeComponent()
        permitido_editar = True
        Me.Size = New Size(550, 475)
        Me.Text = "Anticipos"
        crear_columnas()
        deCliente = True
        idCliente = cliente.id
        Me.asociados = asociados
        cargarRecibos(asociados)
        inicializado = True
        Me.Icon = My.Resources.caja
    End Sub
    ''' <summary>
    ''' Project mode works like client mode, but the search client is taken from the project's
    ''' cliente field.
    ''' </summary>
    Sub New(proyecto As Proyecto, ByRef asociados As List(Of ReciboCaja))
        InitializeComponent()
        permitido_editar = True
        Me.Size = New Size(550, 475)
        Me.Text = "Anticipos"
        crear_columnas()
        deCliente = False
        deProyecto = True
        idCliente = proyecto.cliente
        Me.asociados = asociados
        cargarRecibos(asociados)

        inicializado = True
        Me.Icon = My.Resources.caja
    End Sub
    ''' <summary>
    ''' Builds five columns whose order matches the argument order of every Rows.Add call.
    ''' DataPropertyName only takes effect when the grid is bound, which happens in sale mode; the
    ''' other modes add rows by hand with preformatted text.
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})
            'Id
            .Columns(0).DataPropertyName = "id"
            ' The id column is hidden but still needed, because deletion reads the receipt id from
            ' it by name.
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            'numero
            .Columns(1).DataPropertyName = "numero"
            .Columns(1).Name = "numero"
            .Columns(1).HeaderText = "Número"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(1).Width = 100

            'fecha
            .Columns(2).DataPropertyName = "fecha"
            .Columns(2).Name = "fecha"
            .Columns(2).HeaderText = "Fecha"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(2).Width = 70

            'monto
            .Columns(3).DataPropertyName = "monto"
            .Columns(3).Name = "monto"
            .Columns(3).HeaderText = "Monto"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(3).Width = 80

            'proyecto
            .Columns(4).DataPropertyName = "proyecto"
            .Columns(4).Name = "proyecto"
            .Columns(4).HeaderText = "Proyecto"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub
    ''' <summary>
    ''' Rebinds the grid to the sale's current advances; it is called after each change so the grid
    ''' shows the stored state.
    ''' </summary>
    Private Sub cargar_lineas()
        dgvLineas.DataSource = m_venta.lista_anticipos()
    End Sub
    ''' <summary>
    ''' Keeps a single search window, creating it only when se_puede_abrir reports the old one
    ''' unusable; chosen ids come back through the seleccionado handler.
    ''' </summary>
    Private Sub buscar_documentos()
        If permitido_editar Then
            If Not Utilidades.se_puede_abrir(f_buscar) Then
                f_buscar = New BusquedaAnticipos(idCliente, False)
            End If
            f_buscar.Show()
            f_buscar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Clears the grid and adds one row per receipt, with date and amount already formatted as
    ''' text; a Proyecto is loaded only when the receipt has one associated.
    ''' </summary>
    Private Sub cargarRecibos(lista As List(Of ReciboCaja))
        dgvLineas.Rows.Clear()
        For Each r As ReciboCaja In lista
            If r.proyecto_asociado Then
                dgvLineas.Rows.Add(r.id, r.numero, r.fecha.ToString("dd/MM/yyyy"), r.monto.ToString(Constantes.FMoneda), New Proyecto(r.proyecto).nombre_completo)
            Else
                dgvLineas.Rows.Add(r.id, r.numero, r.fecha.ToString("dd/MM/yyyy"), r.monto.ToString(Constantes.FMoneda), "")
            End If
        Next
    End Sub
    ''' <summary>
    ''' The Delete key removes the selected rows after the user confirms. Sale mode unlinks each
    ''' receipt from the sale and reloads the grid; list modes drop the matching receipt and its
    ''' grid row.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If permitido_editar Then
            If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
            If e.KeyCode = Keys.Delete Then
                If DialogResult.No = MessageBox.Show("¿Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                    Exit Sub
                End If
                For Each r As DataGridViewRow In dgvLineas.SelectedRows
                    If Not deCliente And Not deProyecto Then
                        Call ReciboCaja.quitar_asociacion_venta(r.Cells("id").Value)
                    Else
                        For Each a In asociados
                            ' Only the first receipt with a matching id is removed.
                            If a.id = Utilidades.nz_integer(r.Cells("id").Value) Then
                                asociados.Remove(a)
                                ' Leaving the loop right after Remove keeps the For Each from
                                ' continuing over a list that has just changed, which would throw.
                                Exit For
                            End If
                        Next
                        dgvLineas.Rows.Remove(r)
                    End If
                Next
                ' Each mode raises its own event once, after all selected rows have been handled.
                If Not deCliente And Not deProyecto Then
                    cargar_lineas()
                    RaiseEvent actualizado()
                Else
                    RaiseEvent actualizadoCliente(asociados)
                End If
            End If
        End If
    End Sub
#Region "buscar"
    ''' <summary>
    ''' Declared WithEvents so that seleccionado can handle the search window's selection event.
    ''' </summary>
    Private WithEvents f_buscar As BusquedaAnticipos
    Private Sub EditarAnticiposVenta_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closes the search window together with this form, so it does not stay open on its own.
        Call Utilidades.cerrar_si_se_puede(f_buscar)
    End Sub
#End Region
    Private Sub EditarAnticiposVenta_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            buscar_documentos()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub lblAgregar_Click(sender As Object, e As EventArgs) Handles lblAgregar.Click
        buscar_documentos()
    End Sub
#Region "seleccionado"
    ''' <summary>
    ''' Receives the receipt ids picked in the search window. Sale mode links them to the sale and
    ''' reloads. List modes load each ReciboCaja, append a row and add it to the shared list.
    ''' </summary>
    Private Sub seleccionado(lista As List(Of Integer)) Handles f_buscar.seleccionado
        If Not deCliente And Not deProyecto Then
            m_venta.asociar_anticipos(lista)
            cargar_lineas()
            RaiseEvent actualizado()
        Else
            For Each l As Integer In lista
                Dim r As New ReciboCaja(l)
                If r.proyecto_asociado Then
                    dgvLineas.Rows.Add(l, r.numero, r.fecha.ToString("dd/MM/yyyy"), r.monto.ToString(Constantes.FMoneda), New Proyecto(r.proyecto).nombre_completo)
                Else
                    dgvLineas.Rows.Add(l, r.numero, r.fecha.ToString("dd/MM/yyyy"), r.monto.ToString(Constantes.FMoneda), "")
                End If
                asociados.Add(r)
            Next
            ' Raised once after the whole batch has been added, passing the updated shared list.
            RaiseEvent actualizadoCliente(asociados)
        End If
    End Sub
#End Region
End Class
End Namespace
