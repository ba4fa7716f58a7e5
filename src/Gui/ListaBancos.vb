' A bank list window that loads Banco.lista into a list box, narrows it as the user types, and
' opens EditarBanco windows to edit or create banks. Child windows are tracked through hijos. When
' a child raises Actualizar, the list is reloaded, the search filter is applied again, the given
' id is reselected and Actualizado is raised. Deletes follow the same order of reload, filter and
' raise.
Namespace Gui
Public Class ListaBancos
    Inherits Form
    Implements IFormPadre
    Public Event Actualizado()

    Public Sub New()

        ' Llamada necesaria para diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Icon = My.Resources.catalogo
        hijos = New Hijos(Me)
        'Cargar los datos de la lista de bancos
        cargar_lista()
        Me.Size = New Size(310, 423)
    End Sub

    Private Sub cargar_lista()
        Dim datos As New DataView(Banco.lista)
        With Me.lstBancos
            .BeginUpdate()
            ' Columns are taken by position, not name: index 2 is shown and index 0 is the value
            ' that editar and eliminar cast with CInt as the bank id.
            .DisplayMember = datos.Table.Columns(2).ColumnName
            .ValueMember = datos.Table.Columns(0).ColumnName
            .DataSource = datos
            .EndUpdate()
        End With
    End Sub

    Private Sub filtrar()
        Dim ds As DataView = Me.lstBancos.DataSource
        Dim texto As New System.Text.StringBuilder()
        For Each ch As Char In txtBuscar.Text
            ' LIKE wildcards are wrapped in brackets and quotes are doubled, so typing a*b gives
            ' the filter nombre like '*a[*]b*' and the star is matched as itself.
            If ch = "*"c OrElse ch = "%"c OrElse ch = "["c OrElse ch = "]"c Then
                texto.Append("[").Append(ch).Append("]")
            ElseIf ch = "'"c Then
                texto.Append("''")
            Else
                texto.Append(ch)
            End If
        Next
        ' The text is wrapped in stars so it matches anywhere in the nombre column.
        ds.RowFilter = "nombre like '*" & texto.ToString() & "*'"
        Me.lstBancos.DataSource = ds
        ' Filtering always clears the selection, so Enter and Delete do nothing until the user
        ' picks a row again.
        Me.lstBancos.ClearSelected()
    End Sub

    Private Sub editar()
        ' A window already open for this id is reused. When Utilidades.se_puede_abrir rejects it,
        ' a new window is built and registered.
        Dim ventana As EditarBanco = hijos.referencia(CInt(Me.lstBancos.SelectedValue))
        If Utilidades.se_puede_abrir(ventana) = False Then
            ventana = New EditarBanco(CInt(Me.lstBancos.SelectedValue))
            hijos.registrar(ventana)
        End If
        ventana.Show()
        ventana.Focus()
    End Sub

    Private Sub eliminar()
        Dim bco As Banco = New Banco(CInt(Me.lstBancos.SelectedValue))
        If DialogResult.Yes = MessageBox.Show(String.Format("Desea eliminar el banco '{0}'?", bco.nombre), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                bco.delete()
                ' cargar_lista replaces the DataSource with a fresh, unfiltered view, so filtrar
                ' must follow it to keep the search text applied.
                cargar_lista()
                filtrar()
                RaiseEvent Actualizado()
            Catch ex As Exception
                MessageBox.Show("No se pudo eliminar el banco " & bco.nombre & vbNewLine & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub eliminar_varios()
        If DialogResult.No = MessageBox.Show("Desea eliminar los bancos seleccionados?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        End If
        ' The list is reloaded only after the loop. A failed delete asks whether to go on.
        ' Answering No reloads, raises Actualizado and leaves the remaining selected banks
        ' untouched.
        For Each dr As DataRowView In Me.lstBancos.SelectedItems
            Dim bco As New Banco(CInt(dr.Item(0)))
            Try
                bco.delete()
            Catch ex As Exception
                If DialogResult.No = MessageBox.Show("No se puede eliminar el banco " & bco.nombre & vbNewLine & ex.Message & vbNewLine & "¿Desea continuar eliminando el resto de la selección?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) Then
                    cargar_lista()
                    filtrar()
                    RaiseEvent Actualizado()
                    Exit Sub
                End If
            End Try
        Next
        cargar_lista()
        filtrar()
        RaiseEvent Actualizado()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    Private Sub ListaBancos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.txtBuscar.Text = String.Empty
            Me.txtBuscar.Focus()
        End If
    End Sub

    Private Sub lstBancos_KeyDown(sender As Object, e As KeyEventArgs) Handles lstBancos.KeyDown
        If Me.lstBancos.SelectedIndex = -1 Then Return
        Select Case e.KeyCode
            Case Keys.Enter
                editar()
            Case Keys.Delete
                ' One selected row gets a confirmation naming the bank. Several rows get one
                ' confirmation for the whole selection.
                If Me.lstBancos.SelectedItems.Count = 1 Then
                    eliminar()
                Else
                    eliminar_varios()
                End If
        End Select
    End Sub

    Private Sub lstBancos_DoubleClick(sender As Object, e As EventArgs) Handles lstBancos.DoubleClick
        If Me.lstBancos.SelectedIndex = -1 Then Return
        editar()
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNueva.Click
        ' Unlike editar, nothing is looked up here, so each click opens another window.
        Dim ventana As New EditarBanco(Integer.MinValue)
        hijos.registrar(ventana)
        ventana.Show()
        ventana.Focus()
    End Sub

    Public Sub actualizar(ByVal id As Object) Handles hijos.Actualizar
        cargar_lista()
        filtrar()
        ' The id is set after filtrar, because filtrar clears the selection.
        Me.lstBancos.SelectedValue = id
        RaiseEvent Actualizado()
    End Sub

End Class
End Namespace
