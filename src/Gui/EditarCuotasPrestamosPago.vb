' Shows the installments already paid by a loan payment in a grid and lets the user change that
' set when editing is permitted. The grid is rebound from pago.cuotasPagadas after every change,
' so it shows the payment's own state rather than local edits. Adding goes through a separate
' search window, opened with F5 or the add label. Its seleccionado event associates the chosen
' installments and raises actualizado. Pressing Delete on selected rows removes each one from the
' payment and raises eliminado, and closing this form also closes the search window.
Namespace Gui
Public Class EditarCuotasPrestamosPago
    Private m As IPagoPrestamoTerceros
    Private registrar_rowleave As Boolean
    ''' <summary>
    ''' When False, both adding and deleting are ignored; it is set only in the constructor.
    ''' </summary>
    Private permitido_editar As Boolean
    Private inicializado As Boolean
    Public Event actualizado(ByVal lista As List(Of Integer))
    Public Event eliminado()
    Private WithEvents f_buscar As Gui.BusquedaPrestamosCuotasPendientes

    Public Sub New(ByVal pago As IPagoPrestamoTerceros, ByVal _permitido_editar As Boolean)
        MyBase.New()

        'Do not remove - required for Windows Forms Designer support  
        InitializeComponent()
        permitido_editar = _permitido_editar
        m = pago
        Size = New Size(550, 475)
        Me.Text = "Cuotas Pagadas " & m(False)

        ' Columns are created before the first binding so the bound data is shown through their
        ' DataPropertyName mappings.
        crear_columnas()
        cargar_lineas()
        inicializado = True
        Icon = My.Resources.caja
    End Sub

    Private Sub crear_columnas()
        With Me.dgvLineas
            'Columnas
            .Columns.AddRange(New DataGridViewColumn() _
                           {
                           New DataGridViewTextBoxColumn,
                           New DataGridViewTextBoxColumn,
                           New DataGridViewTextBoxColumn,
                           New DataGridViewTextBoxColumn
                           })

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            ' The column Name lets the delete handler read each row's id through r.Cells("id").
            .Columns(0).Name = "id"

            .Columns(1).DataPropertyName = "fecha"
            .Columns(1).HeaderText = "Fecha"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(1).Width = 70

            .Columns(2).DataPropertyName = "descripcion"
            .Columns(2).HeaderText = "Descripción"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns(3).DataPropertyName = "monto"
            .Columns(3).HeaderText = "Monto"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(3).Width = 80
        End With
    End Sub

    Private Sub cargar_lineas()
        Me.dgvLineas.DataSource = m.cuotasPagadas()
    End Sub

    Private Sub buscar_documentos()
        If permitido_editar Then
            ' A new search window is built only when se_puede_abrir reports that the current one
            ' can't be reused.
            If Not Utilidades.se_puede_abrir(f_buscar) Then
                f_buscar = New Gui.BusquedaPrestamosCuotasPendientes(m)
            End If
            f_buscar.Show()
            f_buscar.Focus()
        End If
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If permitido_editar AndAlso Me.dgvLineas.SelectedRows.Count <> 0 AndAlso
                e.KeyCode = Keys.Delete Then
            ' Any answer other than No goes ahead with the deletion.
            If DialogResult.No <> MessageBox.Show("¿Desea eliminar las líneas seleccionadas?",
                                               Application.ProductName, MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Question) Then
                Dim qs As New List(Of Integer)
                For Each r As DataGridViewRow In Me.dgvLineas.SelectedRows()
                    Dim i As Integer = CInt(r.Cells("id").Value)
                    m.quitarCuota(i)
                    qs.Add(i)
                Next
                ' Rebinding once after the loop, rather than per row, keeps SelectedRows unchanged
                ' while it is being iterated.
                cargar_lineas()
                RaiseEvent eliminado()
            End If
        End If
    End Sub

    Private Sub EditarCuotasPrestamosPago_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_buscar)
    End Sub

    Private Sub EditarCuotasPrestamosPago_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            buscar_documentos()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub lblAgregar_Click(sender As Object, e As EventArgs) Handles lblAgregar.Click
        buscar_documentos()
    End Sub

    ''' <summary>
    ''' The search window passes the picked ids, which are associated with the payment before the
    ''' grid is rebound, and the same list is forwarded to listeners of actualizado.
    ''' </summary>
    Private Sub seleccionado(ByVal lista As List(Of Integer)) Handles f_buscar.seleccionado
        m.asociarCuota(lista)
        cargar_lineas()
        RaiseEvent actualizado(lista)
    End Sub
End Class
End Namespace
