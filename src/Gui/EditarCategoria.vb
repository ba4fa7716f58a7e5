' Edits one product category: the constructor loads or creates a Categoria, copies its id, group
' and discount limit into the controls, and only then sets inicializado. This keeps the event
' handlers silent while the form loads. Afterwards each text box, combo and radio button writes
' its change straight into the shared m_categoria and marks the form modified. guardar inserts or
' updates that object, notifies listeners with its id and switches the form to the saved state.
' The price-list and additional-field forms receive the same Categoria instance and are closed
' with this one.
Imports DORSANIA.General
Imports DORSANIA.General.Controles

Namespace Gui
Partial Public Class EditarCategoria : Inherits FormEdicion

    Private m_categoria As Categoria
    Private f_listas As EditarListaPreciosCategorias
    Private f_campos As EditarCamposAdicionalesCategoria

    ''' <summary>
    ''' An empty id means a new category; otherwise the category is loaded by that id. mostrarGrupos
    ''' decides whether the group combo is filled and shown at all.
    ''' </summary>
    Public Sub New(mostrarGrupos As Boolean, Optional id As String = "")

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        txtMonto.Formato = Constantes.FMoneda
        ' Values are kept with 6 decimals but displayed through FPorcentaje(3).
        txtPorcentaje.decimales = 6
        txtPorcentaje.Formato = Constantes.FPorcentaje(3)

        If mostrarGrupos Then
            cbbGrupo.DataSource = CategoriaGrupo.lista()
            cbbGrupo.DisplayMember = "id"
            cbbGrupo.ValueMember = "id"
        Else
            cbbGrupo.Visible = False
            lblGrupo.Visible = False
        End If

        Me.nuevo_registro = (id = "")

        If nuevo_registro Then
            m_categoria = New Categoria("")
            ' Price lists need a saved category, so the button stays off until guardar succeeds.
            btnListas.Enabled = False
            If mostrarGrupos Then
                ' A new category takes the first group in the list as its default.
                cbbGrupo.SelectedIndex = 0
                m_categoria.grupo = cbbGrupo.SelectedValue.ToString
            End If
        Else
            m_categoria = New Categoria(id)
            txtCategoria.Text = m_categoria.id
            If mostrarGrupos Then
                cbbGrupo.SelectedValue = m_categoria.grupo
            End If
        End If

        ' DESACTIVADO is tested before the type, because disabling still stores the type as
        ' "porcentaje". Any other type string matches no case, which leaves no radio checked and
        ' both boxes as the designer left them.
        If m_categoria.limite_descuento = LimitesDescuentoProductos.DESACTIVADO Then
            rbDesactivado.Checked = True
            txtPorcentaje.Enabled = False
            txtPorcentaje.numero = 0
            txtMonto.Enabled = False
            txtMonto.numero = 0
        Else
            Select Case m_categoria.limite_descuento_tipo
                Case "porcentaje"
                    rbPorcentaje.Checked = True
                    txtPorcentaje.Enabled = True
                    txtPorcentaje.numero = m_categoria.limite_descuento
                    txtMonto.Enabled = False
                    txtMonto.numero = 0

                Case "monto"
                    rbMonto.Checked = True
                    txtPorcentaje.Enabled = False
                    txtPorcentaje.numero = 0
                    txtMonto.Enabled = True
                    txtMonto.numero = m_categoria.limite_descuento

            End Select
        End If

        Me.Icon = My.Resources.catalogo
        Me.Text = m_categoria(nuevo_registro)
        ' Set last, so the TextChanged, CheckedChanged and SelectedIndexChanged events raised by
        ' the assignments above neither write into m_categoria nor mark the form modified.
        Me.inicializado = True

        ' Additional fields share the permission needed for saving, and guardar checks it again.
        Me.btnGuardar.Enabled = Permiso.permitido(Tarea.Tareas.EditarFichaProducto)
        btnCamposAdicionales.Enabled = btnGuardar.Enabled
    End Sub

    Protected Overrides Sub guardar()
        If Not Permiso.permitido(Tarea.Tareas.EditarFichaProducto) Then
            MessageBox.Show("No tiene permiso para editar fichas de productos.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Try
            If nuevo_registro Then
                m_categoria.insert()
            Else
                m_categoria.update()
            End If

            ' Listeners get the saved id before the form resets its controls.
            Me.OnActualizado(m_categoria.id)

            ' Clearing fires TextChanged, which sets m_categoria.id to empty, so the saved id is
            ' put back afterwards.
            Dim idGuardado As String = m_categoria.id
            txtCategoria.Clear()
            m_categoria.id = idGuardado
            Me.reset(txtCategoria)
            Me.Text = m_categoria(nuevo_registro)
            Me.btnListas.Enabled = True
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCategoria.Focus()

        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    Private Sub TxtCategoria_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCategoria.TextChanged
        If inicializado Then
            ' Typing renames the in-memory category, and the window title follows.
            m_categoria.id = txtCategoria.Text
            Me.Text = m_categoria(nuevo_registro)
        End If
    End Sub

    Private Sub cbbGrupo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbGrupo.SelectedIndexChanged
        If inicializado Then
            m_categoria.grupo = cbbGrupo.SelectedValue.ToString
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub btnListas_Click(sender As System.Object, e As System.EventArgs) Handles btnListas.Click
        ' The new form gets this same Categoria object; the field holds only the latest form,
        ' which FormClosed tries to close.
        f_listas = New EditarListaPreciosCategorias(m_categoria)
        f_listas.Show()
        f_listas.Focus()
    End Sub

    Private Sub btnCamposAdicionales_Click(sender As System.Object, e As System.EventArgs) Handles btnCamposAdicionales.Click
        f_campos = New EditarCamposAdicionalesCategoria(m_categoria)
        f_campos.Show()
        f_campos.Focus()
    End Sub

    Private Sub EditarCategoria_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_listas)
        Utilidades.cerrar_si_se_puede(f_campos)
    End Sub

    Private Sub rbPorcentaje_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbPorcentaje.CheckedChanged
        If inicializado Then
            txtMonto.numero = 0
            txtMonto.Enabled = False

            ' Switching type clears the boxes, but limite_descuento keeps its old number until the
            ' newly enabled box is validated.
            txtPorcentaje.numero = 0
            txtPorcentaje.Enabled = True
            txtPorcentaje.Focus()

            m_categoria.limite_descuento_tipo = "porcentaje"
            Modificado = True
        End If
    End Sub

    Private Sub rbMonto_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbMonto.CheckedChanged
        If inicializado Then
            txtMonto.numero = 0
            txtMonto.Enabled = True

            txtPorcentaje.numero = 0
            txtPorcentaje.Enabled = False
            txtMonto.Focus()

            m_categoria.limite_descuento_tipo = "monto"
            Modificado = True
        End If
    End Sub

    Private Sub rbDesactivado_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbDesactivado.CheckedChanged
        If inicializado Then
            txtMonto.numero = 0
            txtMonto.Enabled = False
            txtPorcentaje.numero = 0
            txtPorcentaje.Enabled = False
            ' Disabled is stored as type "porcentaje" with limit DESACTIVADO, which is the case
            ' the constructor tests first.
            m_categoria.limite_descuento_tipo = "porcentaje"
            m_categoria.limite_descuento = LimitesDescuentoProductos.DESACTIVADO
            Modificado = True
        End If
    End Sub

    Private Sub txtPorcentaje_Validated(sender As System.Object, e As System.EventArgs) Handles txtPorcentaje.Validated
        If inicializado Then
            ' Both boxes write the same field; limite_descuento_tipo decides whether that number
            ' reads as a percentage or an amount.
            m_categoria.limite_descuento = txtPorcentaje.numero
            Modificado = True
        End If
    End Sub

    Private Sub txtMonto_Validated(sender As System.Object, e As System.EventArgs) Handles txtMonto.Validated
        If inicializado Then
            m_categoria.limite_descuento = txtMonto.numero
            Modificado = True
        End If
    End Sub

End Class
End Namespace
