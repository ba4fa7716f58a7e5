' Keeps a tree of ledger accounts, loaded by CuentaContable.cargar_arbol, in which menu items,
' keys and double-clicks all lead to editar_arbol, insertar_arbol or eliminar_arbol. Edits and
' inserts run in EditarCuentaContable dialogs registered with hijos. When hijos raises Actualizar,
' actualizar_hijo renames the matching node or adds a new one under its parent. Deletes and tree
' updates raise Actualizado. Printing stores a table as the "Datos" source of ReportManager1, and
' the preview's Export action is routed to exportar_excel, which reads that same source back.
Imports DORSANIA.Dal
Imports PerpetuumSoft.Reporting.Components

Namespace Gui
Public Class Nomenclatura
    Inherits Form

    Event Actualizado()
    ''' <summary>
    ''' Set to True only as the last step of the constructor.
    ''' </summary>
    Private inicializado As Boolean

    Sub New()
        MyBase.New()

        ' The size is set before InitializeComponent, so any size the designer code assigns
        ' replaces it.
        Me.Size = New Drawing.Size(675, 510)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        CuentaContable.cargar_arbol(Me.treeNomen)

        Me.Icon = My.Resources.catalogo
        inicializado = True
    End Sub

#Region "Métodos"

    Private Sub editar_arbol()
        Dim _nodo As Node = treeNomen.SelectedNode
        If _nodo Is Nothing Then
            Exit Sub
        End If
        ' Looks for an edit form already registered with hijos for this account.
        Dim _forma As EditarCuentaContable = hijos.referencia(_nodo.cuenta)

        ' A new dialog is built and registered only when se_puede_abrir rejects the form found, so
        ' an acceptable form is shown again instead of a duplicate.
        If Not se_puede_abrir(_forma) Then
            _forma = New EditarCuentaContable(Integer.MinValue, _nodo.cuenta)
            hijos.registrar(_forma)
        End If

        _forma.ShowDialog()
        _forma.Focus()
    End Sub

    ''' <summary>
    ''' Decides where the new account goes. With no selection it is created at the root. With
    ''' insertar_hermano set it goes under the selected node's parent, or at the root when that node
    ''' has no parent. Otherwise the selected node becomes the parent.
    ''' </summary>
    Private Sub insertar_arbol(ByVal insertar_hermano As Boolean)
        Dim _frm As EditarCuentaContable = Nothing

        If IsNothing(treeNomen.SelectedNode) Then
            _frm = New EditarCuentaContable
        ElseIf insertar_hermano Then
            If IsNothing(treeNomen.SelectedNode.Parent) Then
                _frm = New EditarCuentaContable
            Else
                _frm = New EditarCuentaContable(treeNomen.SelectedNode.Parent.Name, Integer.MinValue)
            End If
        Else
            _frm = New EditarCuentaContable(treeNomen.SelectedNode.Name, Integer.MinValue)
        End If

        ' Registered with hijos so that saving in the dialog reaches actualizar_hijo.
        hijos.registrar(_frm)
        _frm.ShowDialog()
    End Sub

    Private Sub eliminar_arbol()
        Dim _nodo As Node = treeNomen.SelectedNode
        If _nodo Is Nothing Then
            Exit Sub
        End If

        ' Any answer other than No goes ahead with the delete.
        If DialogResult.No <> MessageBox.Show( _
              String.Format("Desea eliminar la cuenta {0}?", _nodo.nombre), _
               Application.ProductName, _
               MessageBoxButtons.YesNo, _
               MessageBoxIcon.Question) Then

            Try
                Dim _cuenta As New CuentaContable(_nodo.cuenta)
                ' The record is deleted before the node is removed, so if delete throws, the node
                ' stays in the tree.
                _cuenta.delete()
                _nodo.Remove()
                RaiseEvent Actualizado()
            Catch ex As Npgsql.NpgsqlException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch ex As Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

#End Region

#Region "Eventos"

    '
    'Catalogo
    '
    Private Sub dgvLista_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' A row index of -1 is the header row, which has no account to edit.
        If e.RowIndex = -1 Then ' -1 encabezado
            Exit Sub
        End If
        editar_arbol()
    End Sub

    Private Sub NuevaCuentaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles NuevaCuentaToolStripMenuItem.Click
        insertar_arbol(False)
    End Sub

    Private Sub NuevaSubcuentaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles NuevaSubcuentaToolStripMenuItem.Click
        insertar_arbol(True)
    End Sub

    Private Sub EliminarSelecciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles EliminarSelecciónToolStripMenuItem.Click
        eliminar_arbol()
    End Sub

    Private Sub EditarCuentaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles EditarCuentaToolStripMenuItem.Click
        editar_arbol()
    End Sub

    Private Sub treeNomen_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles treeNomen.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                editar_arbol()
            Case Keys.Insert
                ' Shift+Insert passes True, like the NuevaSubcuenta menu item; a plain Insert
                ' passes False.
                If e.Shift Then
                    insertar_arbol(True)
                Else
                    insertar_arbol(False)
                End If
            Case Keys.Delete
                eliminar_arbol()
        End Select
    End Sub

    Private Sub treeNomen_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles treeNomen.NodeMouseDoubleClick
        ' Double-clicking a node that has children does not open the editor.
        If treeNomen.SelectedNode.Nodes.Count > 0 Then
            Exit Sub
        End If
        editar_arbol()
    End Sub

#End Region

    Private Sub ImprimirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirToolStripMenuItem.Click
        Dim _dt As DataTable = ReportesContables.imprimir_nomenclatura
        If _dt.Rows.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK)
            Return
        End If

        ' exportar_excel reads the table back from this same "Datos" key.
        ReportManager1.DataSources("Datos") = _dt

        If Not IsNothing(Imprimir) Then
            Try
                Imprimir.Prepare()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                ' Resets the cursor only after a failed Prepare.
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub Imprimir_RenderCompleted(sender As Object, e As EventArgs) Handles Imprimir.RenderCompleted
        Try
            Dim form As PerpetuumSoft.Reporting.View.PreviewForm = New PerpetuumSoft.Reporting.View.PreviewForm(Imprimir)
            ' Replaces the preview's default Export action with exportar_excel.
            AddHandler form.ReportViewer.Actions("Export").Executing, New PerpetuumSoft.Reporting.Windows.Forms.Action.ExecutingEventHandler(AddressOf exportar_excel)
            form.Show(Me)
        Catch ex As InvalidOperationException
        End Try
    End Sub

    Private Sub actualizar_hijo(ByVal cuenta As Object) Handles hijos.Actualizar
        Dim _cuenta As CuentaContable = cuenta
        Try
            ' Nodes.Find returns an empty array when no node has this id as its key, so indexing
            ' element 0 throws IndexOutOfRangeException, which marks the account as new.
            treeNomen.Nodes.Find(_cuenta.id, True)(0).Text = _cuenta.nombre_completo
        Catch ex As System.IndexOutOfRangeException
            ' Debe crearlo
            Dim _node As New Node(_cuenta.id, _cuenta.codigo, _cuenta.nombre, _cuenta.padre)

            With treeNomen
                .BeginUpdate()

                'Hay dos posibilidades el padre es 0 o no
                If _cuenta.padre = 0 Then
                    .Nodes.Add(_node)
                    .Sort()
                Else
                    ' Selecting and expanding the parent makes the new child visible.
                    .SelectedNode = .Nodes.Find(_cuenta.padre, True)(0)
                    .SelectedNode.Nodes.Add(_node)
                    .SelectedNode.Expand()
                End If

                .EndUpdate()
            End With

        End Try
        RaiseEvent Actualizado()
    End Sub

    Private Sub exportar_excel(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        ' Handled is set to True so the viewer's own export does not run, and the report data goes
        ' to Sesion.exportar_reporte instead.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Nomenclatura")
    End Sub

End Class
End Namespace
