' Shows the quotations linked to one sale in a grid and lets the user link or unlink them when
' editing is allowed. Adding goes through a BusquedaCotizaciones search window, opened by the link
' label or F7, whose seleccionado event links the chosen ids to the sale. Delete unlinks the
' selected rows one by one. After each change the grid is rebound to the sale's quotation list,
' and the form raises actualizado or eliminado with the affected ids. The search window is kept in
' f_buscar and is closed along with this form.
Namespace Gui
Public Class EditarCotizacionesVenta
    Private m_venta As Venta
    Private registrar_rowleave As Boolean
    ''' <summary>
    ''' Set once in the constructor; when False, both adding and deleting do nothing.
    ''' </summary>
    Private permitido_editar As Boolean
    Private inicializado As Boolean

    Public Event actualizado(lista As List(Of Integer))

    Public Event eliminado(lista As List(Of Integer))

    Public Sub New(ByVal venta As Venta, ByVal _permitido_editar As Boolean)

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        permitido_editar = _permitido_editar

        m_venta = venta
        Size = New Size(550, 475)
        Text = "Cotizaciones Venta " & m_venta.numero_y_fecha

        ' Columns must exist before cargar_lineas binds the data, since each one is matched to a
        ' property by DataPropertyName.
        crear_columnas()
        cargar_lineas()
        inicializado = True

        Icon = My.Resources.caja
    End Sub

    Private Sub crear_columnas()

        With dgvLineas
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn,
                                                        New DataGridViewTextBoxColumn})

            ' The Delete handler looks up the hidden id cell by this Name, so the Name must stay
            ' "id".
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"


            .Columns(1).DataPropertyName = "numero"
            .Columns(1).HeaderText = "Número"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(1).Width = 100

            .Columns(2).DataPropertyName = "fecha"
            .Columns(2).HeaderText = "Fecha"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(2).Width = 70

            .Columns(3).DataPropertyName = "monto"
            .Columns(3).HeaderText = "Monto"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(3).Width = 80


            .Columns(4).DataPropertyName = "concepto"
            .Columns(4).HeaderText = "Descripción"
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        End With
        
    End Sub

    Private Sub cargar_lineas()
        dgvLineas.DataSource = m_venta.lista_cotizaciones
    End Sub

    Private Sub buscar_documentos()
        If permitido_editar Then

            ' An existing search window is reused; a new one, scoped to the sale's client, is
            ' created only when se_puede_abrir returns False.
            If Not se_puede_abrir(f_buscar) Then
                f_buscar = New BusquedaCotizaciones(m_venta.ref_cliente)
            End If

            f_buscar.Show()
            f_buscar.Focus()

        End If
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown

        If permitido_editar Then
            ' This check runs before the key test, so with no row selected every key is ignored
            ' here.
            If dgvLineas.SelectedRows.Count = 0 Then
                Exit Sub
            End If

            If e.KeyCode = Windows.Forms.Keys.Delete Then
                If Windows.Forms.DialogResult.No = Windows.Forms.MessageBox.Show("¿Desea eliminar las líneas seleccionadas?", Application.ProductName, MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) Then
                    Exit Sub
                End If

                Dim lista As New List(Of Integer)
                ' Each selected row is unlinked separately by its id, and the ids are collected
                ' for the eliminado event.
                For Each dgvr As DataGridViewRow In dgvLineas.SelectedRows
                    Dim id As Integer = dgvr.Cells("id").Value
                    Cotizacion.quitar_asociacion_venta(id)
                    lista.Add(id)
                Next

                ' The grid is rebound once, after all the rows are unlinked.
                cargar_lineas()

                RaiseEvent eliminado(lista)
            End If
        End If
    End Sub

    Private Sub EditarCotizacionesVenta_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Also closes the search window opened from this form.
        cerrar_si_se_puede(f_buscar)
    End Sub

    Private Sub EditarCotizacionesVenta_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F7 Then
            buscar_documentos()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub lblAgregar_Click(sender As System.Object, e As System.EventArgs) Handles lblAgregar.Click
        buscar_documentos()
    End Sub


    Private WithEvents f_buscar As BusquedaCotizaciones
    ''' <summary>
    ''' Links the ids picked in the search window to the sale before rebinding, then passes the same
    ''' ids to listeners of actualizado.
    ''' </summary>
    Private Sub seleccionado(lista As List(Of Integer)) Handles f_buscar.seleccionado
        m_venta.asociar_cotizaciones(lista)
        cargar_lineas()
        RaiseEvent actualizado(lista)
    End Sub
End Class
End Namespace
