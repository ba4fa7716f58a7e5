' Edits one price list, either a new one or one loaded by id, through a form that keeps a
' ListaPrecios in m_lista. The constructor fills the rounding combo first, then copies defaults or
' stored values into the controls, and only then sets inicializado. After that, each control's
' change handler writes its value back into m_lista, so guardar saves whatever is on screen.
' Saving inserts or updates, raises OnActualizado with the list's id, and clears the name and
' rounding fields.
Namespace Gui
Public Class EditarListaPrecios
    Inherits FormEdicion

    Sub New(Optional id As Integer = Integer.MinValue)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.id = id
        ' Integer.MinValue is the parameter's default, so calling New() with no id opens a blank
        ' record.
        nuevo_registro = (id = Integer.MinValue)
        ' The combo is bound before either branch, so SelectedValue already has a value to read
        ' for a new list or to set for a stored one.
        cargar_cbb()
        If nuevo_registro Then
            m_lista = New ListaPrecios
            m_lista.porcentaje = 0
            txtDescuento.Valor = m_lista.porcentaje
            m_lista.mostrar_como_descuento = False
            chbMostrar.Checked = m_lista.mostrar_como_descuento
            ' A new list starts with whatever rounding option the combo selects once it is bound.
            m_lista.redondear = cbbRedondear.SelectedValue
        Else
            m_lista = New ListaPrecios(id)
            txtNombre.Text = m_lista.nombre
            txtDescuento.Valor = m_lista.porcentaje
            chbMostrar.Checked = m_lista.mostrar_como_descuento
            cbbRedondear.SelectedValue = m_lista.redondear
        End If
        Me.Text = m_lista.titulo(nuevo_registro)
        Me.Icon = My.Resources.catalogo
        ' This is set last, so handlers that fire while the controls are filled above do not write
        ' into m_lista.
        inicializado = True
    End Sub

    Private Sub cargar_cbb()
        With cbbRedondear
            .DataSource = ListaPrecios.lista_redondeo()
            .ValueMember = "id"
            .DisplayMember = "nombre"
        End With
    End Sub
    Protected Overrides Sub guardar()
        ' The name is checked on m_lista, which txtNombre_TextChanged keeps in step with the text
        ' box.
        If String.IsNullOrEmpty(m_lista.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
            Exit Sub
        End If
        Try
            If nuevo_registro Then
                m_lista.insert()
                ' The form's id takes the id that insert assigned to the list.
                id = m_lista.id
            Else
                m_lista.update()
            End If
            OnActualizado(m_lista.id)
            txtNombre.Clear()
            cbbRedondear.SelectedValue = 0
            reset(txtNombre)
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("El nombre ya existe, ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
            txtNombre.SelectAll()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Dim m_lista As ListaPrecios
    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If inicializado Then
            m_lista.nombre = txtNombre.Text
            Me.Text = m_lista.titulo(nuevo_registro)
        End If
    End Sub

    Private Sub txtDescuento_Validated(sender As Object, e As EventArgs) Handles txtDescuento.Validated
        If inicializado Then
            ' Because this runs on Validated, the percentage reaches m_lista only after the field
            ' loses focus and passes validation.
            m_lista.porcentaje = txtDescuento.Valor
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub chbMostrar_CheckedChanged(sender As Object, e As EventArgs) Handles chbMostrar.CheckedChanged
        If inicializado Then
            m_lista.mostrar_como_descuento = chbMostrar.Checked
        End If
    End Sub

    Private Sub cbbRedondear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbRedondear.SelectedIndexChanged
        If inicializado Then
            m_lista.redondear = cbbRedondear.SelectedValue
        End If
    End Sub
End Class
End Namespace
