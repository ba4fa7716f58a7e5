Imports System.Text.RegularExpressions

Namespace Gui
Public Class TiposVehiculo

    Private WithEvents f_cat As EditarTipoVehiculo
    Public Event Actualizado() 'evento que se dispara cada vez que se modifica la lista de tipos

    Public Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Icon = My.Resources.catalogo
        cargar_lista()
    End Sub

    Private Sub cargar_lista()
        ' enlazar la tabla de los tipos al dataview
        Dim datos_lista As New DataView(TipoVehiculo.lista)
        datos_lista.Sort = datos_lista.Table.Columns(0).ColumnName 'ordenar por id

        ' configurar el listbox
        With lstCategorias
            .BeginUpdate()
            ' Column 1 is shown and column 0, the id, is the value; members are set before
            ' DataSource so the binding uses them from the start.
            .DisplayMember = datos_lista.Table.Columns(1).ColumnName
            .ValueMember = datos_lista.Table.Columns(0).ColumnName
            .DataSource = datos_lista
            .EndUpdate()
        End With
    End Sub

    Private Sub filtrar()
        Dim datos_lista As DataView 'no voy a tener que hacer la select de nuevo
        Dim sql As String 'para montar el where

        ' obtener datos actuales
        datos_lista = lstCategorias.DataSource
        ' An empty filter shows every row, as when the search box is cleared.
        sql = ""

        ' construir el where
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' Quotes are doubled and [, ], * and % are wrapped in brackets so RowFilter's LIKE
            ' matches them literally; "50%" becomes nombre like '*50[%]*'.
            Dim texto As String = txtBuscar.Text.Replace("'", "''")
            texto = Regex.Replace(texto, "([\[\]\*%])", "[$1]")
            sql = "nombre like '*" & texto & "*'"
        End If

        ' filtrar
        datos_lista.RowFilter = sql
        lstCategorias.DataSource = datos_lista
        ' Binding selects the first row; clearing it leaves nothing selected until the user picks.
        lstCategorias.ClearSelected()
    End Sub

    Private Sub eliminar_una()
        ' confirmación 
        Dim tipo As New TipoVehiculo(lstCategorias.SelectedValue)

        If DialogResult.No <> MessageBox.Show(tipo.desea_eliminar(), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                'si llega hasta aquí el usuario ha confirmado la eliminación:
                tipo.delete()

                'y actualizar formulario
                cargar_lista()
                ' cargar_lista binds a new DataView with no filter, so the current search text has
                ' to be applied again.
                filtrar()
                RaiseEvent Actualizado()

            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub eliminar_varias()
        ' confirmación
        If DialogResult.Yes = MessageBox.Show(TipoVehiculo.desea_eliminar_varias(), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then

            ' usuario ha confirmado la eliminación, así que eliminar los tipos (sin confirmacion)
            For Each fila As DataRowView In lstCategorias.SelectedItems
                Dim tipo As New TipoVehiculo(fila(0))

                ' Each deletion has its own Try, so one failure is reported and the remaining
                ' types are still deleted.
                Try
                    tipo.delete()

                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Next

            ' actualizar formulario
            cargar_lista()
            filtrar()
            'actualizar lista
            RaiseEvent Actualizado()
        End If
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        filtrar()
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so Escape clears the search from any control, and the text change
    ''' refilters the list.
    ''' </summary>
    Private Sub TiposVehiculo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            txtBuscar.Text = String.Empty
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub lstCategorias_KeyDown(sender As Object, e As KeyEventArgs) Handles lstCategorias.KeyDown
        If -1 = lstCategorias.SelectedIndex Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Enter
                ' editar ficha
                f_cat = New EditarTipoVehiculo(lstCategorias.SelectedValue)
                f_cat.ShowDialog()

            Case Keys.Delete
                ' A single type gets its own confirmation text; several share one.
                If 1 = lstCategorias.SelectedItems.Count Then
                    eliminar_una()
                Else
                    eliminar_varias()
                End If

            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub lstCategorias_DoubleClick(sender As Object, e As EventArgs) Handles lstCategorias.DoubleClick
        ' evitar label y problemas de cancelar clicks
        If -1 = lstCategorias.SelectedIndex Then
            Exit Sub
        End If

        ' editar ficha
        f_cat = New EditarTipoVehiculo(lstCategorias.SelectedValue)
        f_cat.ShowDialog()
    End Sub

    Private Sub btnNueva_Click(sender As Object, e As EventArgs) Handles btnNueva.Click
        ' cerrar si ya hay uno en marcha
        If Utilidades.se_puede_abrir(f_cat) Then
            Utilidades.cerrar_si_se_puede(f_cat)
        End If

        ' nuevo
        f_cat = New EditarTipoVehiculo(Integer.MinValue)
        f_cat.ShowDialog()
        f_cat.Focus()
    End Sub

    Public Sub actualizar(id As Object) Handles f_cat.Actualizado
        'actualizar lista
        cargar_lista()
        filtrar()
        ' filtrar cleared the selection, so the edited type is selected again by its id.
        lstCategorias.SelectedValue = CInt(id)
        RaiseEvent Actualizado()
    End Sub
End Class
End Namespace
