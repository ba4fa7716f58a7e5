' Shows the work sheets associated with a quotation in a grid and lets the user change that
' association. Sheets are added through a search window, opened by F4 or the add label. Enter or a
' double-click opens them in editor windows, and Delete removes them. After each add or remove,
' the grid is reloaded from the quotation and the affected ids are raised through actualizado or
' eliminado.
Namespace Gui
Public Class EditarHojasCotizacion
    Private m As Cotizacion
    Private registrar_rowleave, permitido_editar, inicializado As Boolean
    Event actualizado(ByVal lista As List(Of Integer))
    Event eliminado(ByVal lista As List(Of Integer))
    ''' <summary>
    ''' Declared WithEvents so that the search window's seleccionado and seleccionados events reach
    ''' the handlers below; the window is closed when this form closes.
    ''' </summary>
    Private WithEvents f_buscar As BusquedaHojasTrabajo


    ''' <summary>
    ''' Columns are created before binding so that each DataPropertyName is already in place when
    ''' lista_hojas fills the grid; inicializado becomes True only after that first load.
    ''' </summary>
    Sub New(cotizacion As Cotizacion, ByVal _permitido_editar As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        permitido_editar = _permitido_editar
        m = cotizacion
        Me.Size = New Size(550, 475)
        Me.Text = "Hojas asociadas a la Cotización " + m.numero_con_fecha
        crear_columnas()
        cargar_lineas()
        inicializado = True
        Me.Icon = My.Resources.caja
    End Sub

    ''' <summary>
    ''' The hidden first column is named "id" so that the handlers can read a row's sheet id through
    ''' Cells("id").
    ''' </summary>
    Private Sub crear_columnas()
        With dgvLineas
            .Columns.AddRange(New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn())
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"
            '
            .Columns(1).DataPropertyName = "numero"
            .Columns(1).HeaderText = "Número"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(1).Width = 100
            '
            .Columns(2).DataPropertyName = "fecha"
            .Columns(2).HeaderText = "Fecha"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(2).Width = 70

            '
            .Columns(3).DataPropertyName = "encargado"
            .Columns(3).HeaderText = "Encargado"
            ' The two Fill columns share whatever width remains after the fixed 100 and 70 pixel
            ' columns.
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            '
            .Columns(4).DataPropertyName = "descripcion"
            .Columns(4).HeaderText = "Descripción"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub
    ''' <summary>
    ''' Replacing the DataSource rebuilds every row from the quotation, so this runs after each
    ''' change to the association.
    ''' </summary>
    Private Sub cargar_lineas()
        dgvLineas.DataSource = m.lista_hojas()
    End Sub
    ''' <summary>
    ''' Does nothing without edit permission; an existing search window is reused when
    ''' se_puede_abrir allows it, otherwise a new one is built from the quotation's client
    ''' reference.
    ''' </summary>
    Private Sub buscar_documentos()
        If permitido_editar Then
            If se_puede_abrir(f_buscar) = False Then
                f_buscar = New BusquedaHojasTrabajo(m.ref_cliente, True)
            End If
            f_buscar.Show()
            f_buscar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Opens one editor per selected row, keeping them in hijos by sheet id so a sheet already open
    ''' is focused rather than duplicated.
    ''' </summary>
    Private Sub editar_hoja()
        If IsNothing(Me.hijos) Then Me.hijos = New Hijos(Me)
        For Each r As DataGridViewRow In dgvLineas.SelectedRows
            Try
                Dim _id As Integer = nz_integer(r.Cells("id").Value)
                Dim f As EditarHojaTrabajo
                If IsNothing(Me.hijos.referencia(_id)) Then
                    f = New EditarHojaTrabajo(_id)
                    Me.hijos.registrar(f)
                Else
                    f = Me.hijos.referencia(_id)
                End If
                ' A cached editor the user has already closed is disposed and cannot be shown
                ' again, so a fresh one is created and registered.
                If f.IsDisposed Then
                    f = New EditarHojaTrabajo(_id)
                    Me.hijos.registrar(f)
                End If
                f.Show()
                f.Focus()
            Catch ex As Exception


                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Next

    End Sub
    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If permitido_editar Then
            If dgvLineas.SelectedRows.Count <> 0 Then
                If e.KeyCode = Keys.Enter Then
                    Me.editar_hoja()
                ElseIf e.KeyCode = Keys.Delete Then
                    ' With Yes and No as the only buttons, only Yes continues.
                    If DialogResult.No <> MessageBox.Show("¿Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                        Dim lista As New List(Of Integer)
                        Dim id_hoja As Integer
                        ' Each sheet is detached separately, then the grid reloads once; selecting
                        ' ids 5 and 9 raises eliminado with {5, 9}.
                        For Each r As DataGridViewRow In dgvLineas.SelectedRows
                            id_hoja = r.Cells("id").Value
                            m.quitar_asociacion_hoja(id_hoja)
                            lista.Add(id_hoja)
                        Next
                        cargar_lineas()
                        RaiseEvent eliminado(lista)
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub EditarHojasCotizacion_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_buscar)
    End Sub
    Private Sub EditarHojasCotizacion_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F4 Then Me.buscar_documentos()
    End Sub
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    Private Sub lblAgregar_Click(sender As Object, e As EventArgs) Handles lblAgregar.Click
        Me.buscar_documentos()
    End Sub

    ''' <summary>
    ''' Unlike Enter, a double-click opens editors without checking permitido_editar.
    ''' </summary>
    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        Me.editar_hoja()
    End Sub

    ''' <summary>
    ''' A single pick is wrapped in a one-item list so asociar_hojas and actualizado receive the
    ''' same shape as a multiple selection.
    ''' </summary>
    Private Sub seleccionado(ByVal hoja As HojaTrabajo) Handles f_buscar.seleccionado
        Dim lista As New List(Of Integer)
        lista.Add(hoja.id)
        m.asociar_hojas(lista)
        cargar_lineas()
        RaiseEvent actualizado(lista)
    End Sub
    Private Sub seleccionado(ByVal lista As List(Of HojaTrabajo)) Handles f_buscar.seleccionados
        Dim lista_hojas As New List(Of Integer)
        For Each h In lista
            lista_hojas.Add(h.id)
        Next
        m.asociar_hojas(lista_hojas)
        cargar_lineas()
        RaiseEvent actualizado(lista_hojas)

    End Sub
    ''' <summary>
    ''' Reloads the grid when a child editor reports a change, so edited sheet data shows here.
    ''' </summary>
    Private Sub hijoActualizado(ByVal id As Object) Handles hijos.Actualizar
        cargar_lineas()
    End Sub
End Class
End Namespace
