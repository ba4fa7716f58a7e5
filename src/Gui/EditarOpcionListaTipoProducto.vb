Imports System.Windows.Forms

Namespace Gui
Public Class EditarOpcionListaTipoProducto
    Inherits FormEdicion

    Dim m As OpcionListaTipoProducto

    Public Sub New(ByVal id As Integer)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        nuevo_registro = False
        Me.id = id
        m = New OpcionListaTipoProducto(id)
        txtNombre.Text = m.nombre
        txtFragmentoCodigo.Text = m.fragmento_codigo
        txtFragmentoNombre.Text = m.fragmento_nombre
        ' Por defecto el titulo solo tiene el nombre de la clase
        Me.Text = String.Format("Opción {0}", m.nombre)
        Me.Icon = My.Resources.catalogo
        ' Set only after the fields are filled, so the TextChanged handlers skip the values just
        ' loaded and do not write them back into m or change the title.
        inicializado = True
        ' solo cuando se carga el registro se puede guardar
        btnGuardar.Enabled = True
        txtNombre.Focus()
    End Sub


    Public Sub New(ByVal lista As ListaTipoProducto)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        nuevo_registro = True
        Me.id = id
        ' Integer.MinValue is passed for a record that does not exist yet; the option is tied to
        ' its list through m.lista.
        m = New OpcionListaTipoProducto(Integer.MinValue)
        m.lista = lista.id
        Me.Text = "< nueva opción >"
        Me.Icon = My.Resources.catalogo
        inicializado = True
        ' solo cuando se carga el registro se puede guardar
        btnGuardar.Enabled = True
        txtNombre.Focus()
    End Sub

    Protected Overrides Sub guardar()
        Try
            'Guardar/actualizar los datos generales
            If nuevo_registro Then
                m.insert()

            Else
                m.update()
            End If
            ' Actualizar la clase
            OnActualizado(m.id)
            ' Reached only when insert or update did not throw; on a caught exception the form
            ' stays open with the edits kept.
            Me.Close()
        Catch ex As CampoRequeridoException
            MessageBox.Show("Por favor ingrese la descripción de la opción.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtNombre.Focus()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If inicializado Then
            m.nombre = txtNombre.Text
            Me.Text = String.Format("Opción: {0}", m.nombre)
        End If
    End Sub

    Private Sub txtFragmentoCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtFragmentoCodigo.TextChanged
        ' Fragments are trimmed; the description is stored as typed.
        If inicializado Then m.fragmento_codigo = txtFragmentoCodigo.Text.Trim
    End Sub

    Private Sub txtFragmentoNombre_TextChanged(sender As Object, e As EventArgs) Handles txtFragmentoNombre.TextChanged
        If inicializado Then m.fragmento_nombre = txtFragmentoNombre.Text.Trim
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        Call Me.guardar()
    End Sub

End Class
End Namespace
