' Edits one reference unit that belongs to a parent reference code. The constructor either starts
' a blank unit tied to the parent's id or loads an existing one and fills the controls, setting
' inicializado only at the end. Each change handler copies its trimmed control value into the
' model. guardar validates the code and description, inserts or updates, raises OnActualizado, and
' then clears the code box so another unit can be entered.
Namespace Gui
Public Class EditarUnidadReferencia
    Inherits FormEdicion

    Private m As UnidadReferencia
    Private tipo As TipoReferencia

    Sub New(padre As CodigoReferencia, Optional id As Integer = Integer.MinValue)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().


        Me.id = id

        ' Integer.MinValue is the "no id given" value, so it decides whether guardar will insert
        ' or update.
        nuevo_registro = (id = Integer.MinValue)
        If nuevo_registro Then
            m = New UnidadReferencia(Integer.MinValue)
            m.padre = padre.id
        Else
            m = New UnidadReferencia(id)

            ' These assignments raise the change handlers, but inicializado is still False, so the
            ' handlers return without writing back into m.
            txtCodigo.Text = m.codigo
            txtDescripcion.Text = m.descripcion
            chkDesactivado.Checked = m.desactivada
            txtNotas.Text = m.notas
        End If

        tipo = New TipoReferencia(padre.tipo)

        ' The title comes from the parent's type and follows the code as it is typed.
        Text = tipo.tituloUnidad(nuevo_registro, m.codigo)

        Icon = My.Resources.catalogo
        inicializado = True
    End Sub


    Protected Overrides Sub guardar()
        If String.IsNullOrEmpty(m.codigo) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtCodigo.Focus()
            Return
        End If

        If String.IsNullOrEmpty(m.descripcion) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Descripción"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDescripcion.Focus()
            Return
        End If

        Try
            If nuevo_registro Then
                m.insert()
                id = m.id
            Else
                m.update()
            End If

            ' Listeners are notified with the saved id before the code box is cleared.
            OnActualizado(m.id)

            'Limpio el formulario para cargar una nueva unidad
            'si no es que se va a cerrar y no hay problema.
            txtCodigo.Clear()
            ' Clearing raises TextChanged, which sets m.codigo to empty, so saving again without a
            ' new code stops at the empty-name check.
            reset(txtCodigo)

        Catch ex1 As Dal.LlaveDuplicadaException
            txtCodigo.Focus()
            txtCodigo.SelectAll()
            MessageBox.Show("El código ya existe, por favor elija uno distinto.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub


    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
        If Not inicializado Then Exit Sub
        ' Trimming means a code of only spaces counts as empty in guardar.
        m.codigo = txtCodigo.Text.Trim
        Me.Text = tipo.tituloUnidad(nuevo_registro, m.codigo)
    End Sub


    Private Sub chkDesactivado_CheckedChanged(sender As Object, e As EventArgs) Handles chkDesactivado.CheckedChanged
        If Not inicializado Then Exit Sub
        m.desactivada = chkDesactivado.Checked
    End Sub


    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If Not inicializado Then Exit Sub
        m.descripcion = txtDescripcion.Text.Trim
    End Sub


    Private Sub txtNotas_TextChanged(sender As Object, e As EventArgs) Handles txtNotas.TextChanged
        If Not inicializado Then Exit Sub
        m.notas = txtNotas.Text.Trim
    End Sub


    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

End Class
End Namespace
