' Shows the custom accounting reports in a list box bound to a DataView over
' ReporteContable.lista, filters them as the user types, and opens or deletes the selected
' entries. Editor windows are tracked through hijos, so a report that already has a usable window
' is brought forward instead of being opened twice. After a deletion, or when a child raises
' Actualizar, the list is reloaded, the search is reapplied, and Actualizado is raised so the
' owner can refresh. cargar_lista replaces the DataSource, so filtrar must run after it to restore
' the current search.
Namespace Gui
Public Class ListaReportesContablesPersonalizados
    Inherits Form

#Region "  CONSTRUCTOR  "

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Me.Icon = My.Resources.catalogo

        ' hijos must exist before any editor is opened, because editar and btnNuevo_Click register
        ' their windows with it.
        Me.hijos = New Hijos(Me)
        Me.cargar_lista()
        Me.Size = New Size(690, 400)
        ' Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region
#Region "  LISTA  "

    Private Sub cargar_lista()
        Dim lista As New DataView(ReporteContable.lista)
        With Me.lstReportes
            .BeginUpdate()
            ' Column 0 holds the report id that editar and the delete methods convert with CInt,
            ' and column 1 is the text shown to the user.
            .DisplayMember = lista.Table.Columns(1).ColumnName
            .ValueMember = lista.Table.Columns(0).ColumnName
            .DataSource = lista
            .EndUpdate()
        End With
    End Sub

#End Region
#Region "  FILTROS  "

    Private Sub filtrar()
        Dim dt As DataView = Me.lstReportes.DataSource
        ' Quotes are doubled to close the string literal safely, and [, * and % are wrapped in
        ' brackets so LIKE matches them literally. For example, typing 50% gives nombre like
        ' '*50[%]*', and an empty box gives '**', which matches every row.
        dt.RowFilter = "nombre like '*" & Me.txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*'"
        Me.lstReportes.DataSource = dt
        ' Leaves no row selected after the view changes, so Enter and Delete do nothing until the
        ' user picks a row, because the KeyDown handler checks SelectedIndex.
        Me.lstReportes.ClearSelected()
    End Sub

#End Region
#Region "  ABRIR UN REPORTE  "

    Private Sub editar()
        Dim frm As EditarReporteContablePersonalizado = _
            Me.hijos.referencia(CInt(Me.lstReportes.SelectedValue))

        ' Reuses the window registered for this id when Utilidades.se_puede_abrir accepts it;
        ' otherwise a new editor is created and registered.
        If Not Utilidades.se_puede_abrir(frm) Then
            frm = New EditarReporteContablePersonalizado(CInt(Me.lstReportes.SelectedValue))
            Me.hijos.registrar(frm)
        End If
        frm.Show()
        frm.Focus()
    End Sub

#End Region
#Region "  ELIMINAR UN REPORTE  "

    Private Sub eliminar()
        ' Builds the report from the selected id so its nombre can appear in the confirmation
        ' prompt.
        Dim reporte As New ReporteContable(CInt(Me.lstReportes.SelectedValue))
        If Windows.Forms.DialogResult.Yes = Windows.Forms.MessageBox.Show( _
            String.Format("Desea eliminar el reporte '{0}'?", reporte.nombre), _
            Application.ProductName, _
            Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) Then

            Try
                reporte.delete()
                Me.cargar_lista()
                Me.filtrar()
                RaiseEvent Actualizado()

            Catch ex As Exception
                Windows.Forms.MessageBox.Show("No se pudo eliminar el reporte " & reporte.nombre & vbCrLf & ex.Message, _
                                Application.ProductName, _
                                Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub eliminar_varios()
        If Windows.Forms.DialogResult.No = Windows.Forms.MessageBox.Show( _
            "Desea eliminar los reportes seleccionados?", _
            Application.ProductName, _
            Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) Then
            Return
        End If

        Dim reporte As ReporteContable

        ' The list is reloaded only after the loop or on an early exit, so SelectedItems does not
        ' change while it is being enumerated.
        For Each item As Data.DataRowView In Me.lstReportes.SelectedItems
            reporte = New ReporteContable(CInt(item.Item(0)))
            Try
                reporte.delete()
            Catch ex As Exception
                ' Answering No stops the batch but still reloads the list, so reports that were
                ' already deleted disappear.
                If Windows.Forms.DialogResult.No = Windows.Forms.MessageBox.Show( _
                    "No se puede eliminar el reporte " & reporte.nombre & vbCrLf & ex.Message & vbCrLf & "¿Desea continuar eliminando el resto de la selección?", _
                    Application.ProductName, _
                    Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation) Then
                    Me.cargar_lista()
                    Me.filtrar()
                    RaiseEvent Actualizado()
                    Return
                End If
            End Try
        Next
        Me.cargar_lista()
        Me.filtrar()
        RaiseEvent Actualizado()
    End Sub

#End Region
#Region "  EVENTOS DE  CONTROLES  "

    Public Event Actualizado()

    Private Sub txtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Me.filtrar()
    End Sub

    Private Sub ListaReportesContablesPersonalizados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            Me.txtBuscar.Text = String.Empty
            Me.txtBuscar.Focus()
        End If
    End Sub

    Private Sub lstBancos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstReportes.KeyDown
        If Me.lstReportes.SelectedIndex <> -1 Then
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Enter
                    Me.editar()
                Case Windows.Forms.Keys.Delete
                    ' A single selection gets a confirmation that names the report, while several
                    ' selected reports share one confirmation.
                    If Me.lstReportes.SelectedItems.Count = 1 Then
                        Me.eliminar()
                    Else
                        Me.eliminar_varios()
                    End If
            End Select
        End If
    End Sub

    Private Sub lstBancos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstReportes.DoubleClick
        If Me.lstReportes.SelectedIndex = -1 Then Return
        Me.editar()
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNueva.Click
        ' Unlike editar, this does not look up an existing window, so each click opens and
        ' registers a new editor.
        Dim nuevo As New EditarReporteContablePersonalizado(Integer.MinValue)
        Me.hijos.registrar(nuevo)
        nuevo.Show()
        nuevo.Focus()
    End Sub

    Public Sub actualizar(ByVal id As Object) Handles hijos.Actualizar
        Me.cargar_lista()
        Me.filtrar()
        ' Restores the selection to the saved report, but only if it is still visible under the
        ' current filter.
        Me.lstReportes.SelectedValue = id
        RaiseEvent Actualizado()
    End Sub

#End Region

End Class
End Namespace
