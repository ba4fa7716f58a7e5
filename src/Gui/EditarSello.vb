' Edits one Sello record, either new or loaded by id. The constructor fills the category combo,
' loads or creates the Sello in m, and only then sets inicializado, so the change handlers copy
' the name and category into m only after the controls hold their starting values. guardar
' validates the name, inserts or updates m, reports the id through OnActualizado and clears the
' name for the next entry, turning data errors into message boxes.
Namespace Gui
Public Class EditarSello

    Private m As Sello
    Private Sub txtNombre_TextChanged(sender As Object, e As System.EventArgs) Handles txtNombre.TextChanged
        If Me.inicializado Then
            Me.m.nombre = Me.txtNombre.Text.Trim
            Me.Text = Me.m(Me.nuevo_registro)
        End If
    End Sub

    Public Sub New(Optional id As Integer = Integer.MinValue)

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        With cbbCategoria
            .DataSource = CategoriaSello.lista()
            .ValueMember = "id"
            ' ValueMember and DisplayMember are both id, so the text shown for a category is also
            ' the value stored in m.categoria.
            .DisplayMember = "id"
        End With

        ' Integer.MinValue, the default of id, marks a new record; any other value loads the
        ' existing Sello with that id.
        Me.nuevo_registro = (id = Integer.MinValue)

        If Me.nuevo_registro Then
            Me.m = New Sello
            cbbCategoria.SelectedValue = "< general >"
            m.categoria = cbbCategoria.SelectedValue.ToString()
        Else
            Me.m = New Sello(id)
            Me.txtNombre.Text = Me.m.nombre
            Me.cbbCategoria.SelectedValue = Me.m.categoria
        End If

        Me.Icon = My.Resources.catalogo
        Me.Text = Me.m(Me.nuevo_registro)

        Me.inicializado = True
    End Sub

    Private Sub cbbCategoria_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbCategoria.SelectedIndexChanged
        If Me.inicializado Then
            Me.m.categoria = Me.cbbCategoria.SelectedValue.ToString
        End If
    End Sub

    Protected Overrides Sub guardar()
        If Me.txtNombre.Text = String.Empty Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "nombre"), _
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.txtNombre.Focus()
            Exit Sub
        End If
        ' Catch clauses are tried in order, so the duplicate-key case is checked before the
        ' broader Dal.Exception.
        Try
            If Me.nuevo_registro Then
                Me.m.insert()
            Else
                Me.m.update()
            End If
            Me.OnActualizado(Me.m.id)

            Me.txtNombre.Clear()
            Me.reset(Me.txtNombre)
            Me.Text = Me.m(Me.nuevo_registro)
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.txtNombre.Focus()
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show(String.Format("El sello {0} ya existe, por favor ingrese un nuevo nombre.", Me.m.nombre), _
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.txtNombre.Focus()
            Me.txtNombre.SelectAll()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Call Me.guardar()
    End Sub
End Class
End Namespace
