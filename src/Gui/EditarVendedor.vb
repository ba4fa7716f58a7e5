' Creates or edits a Vendedor through a form: the constructor fills the supervisor list, copies
' the record's fields into the controls and only then sets inicializado. From that point each
' control's change handler writes its value back into m_vendedor and refreshes the title. guardar
' validates the object, inserts or updates it, reports the id through OnActualizado and closes the
' form. An id of Int32.MinValue means a new record.
Namespace Gui
Partial Public Class EditarVendedor
    Inherits FormEdicion

    ''' <summary>
    ''' Working copy that the change handlers edit and guardar persists; the controls are not read
    ''' again at save time.
    ''' </summary>
    Private m_vendedor As Vendedor


    ' ****************************************************************************************
    ' Constructor
    Public Sub New(Optional _id As Integer = Int32.MinValue)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        id = _id
        ' Because the parameter defaults to Int32.MinValue, calling New() with no argument opens
        ' the form for a new record.
        nuevo_registro = (id = Int32.MinValue)

        ' Must run before Cargar_datos, because setting SelectedValue only selects an item once
        ' the list is bound.
        Cargar_cbbs()

        ' Añadir cualquier inicialización después de la llamada a InicializaComponente().
        Cargar_datos()
        Me.Icon = My.Resources.proveedores

        ' Set last, so the change events raised while loading the controls are ignored by the
        ' handlers.
        inicializado = True

    End Sub

    Private Sub cargar_cbbs()
        ' The Vendedor list doubles as the supervisor choices, so the table it returns needs
        ' "nombre" and "id" columns for the bindings below.
        Dim dt = New DataView(Vendedor.lista())
        With cbbSupervisor
            .DataSource = dt
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    Private Sub Cargar_datos()

        If nuevo_registro Then
            ' Every field gets a value, with empty strings rather than Nothing, before the title
            ' and validation read them.
            m_vendedor = New Vendedor(Int32.MinValue)
            With m_vendedor
                .apellidos = String.Empty
                .nombres = String.Empty
                .desactivado = False
                .comision = 0
                .comision_supervision = 0
                .supervisor = 1
                txtNombre.Text = .nombres
                txtApelido.Text = .apellidos
                txtComision.Valor = .comision
                txtSupervision.Valor = .comision_supervision
                ' Runs while inicializado is still False, so the selection handler ignores it;
                ' supervisor stays 1, and the list shows that entry, until the user picks another.
                cbbSupervisor.SelectedIndex = 0
                cbbSupervisor.SelectedValue = .supervisor
                ckbDesactivar.Checked = .desactivado
            End With
        Else
            ' The field values shown come from the Vendedor constructor that receives this id.
            m_vendedor = New Vendedor(id)
            With m_vendedor

                txtNombre.Text = .nombres
                txtApelido.Text = .apellidos
                txtComision.Valor = .comision
                txtSupervision.Valor = .comision_supervision
                ckbDesactivar.Checked = .desactivado
                cbbSupervisor.SelectedValue = .supervisor
            End With
        End If

        cambiar_nombre()
    End Sub

    Private Sub cambiar_nombre()
        If nuevo_registro Then
            Me.Text = "<Nuevo vendedor>:" & m_vendedor.nombre_completo
        Else
            Me.Text = "Vendedor:" & m_vendedor.nombre_completo
        End If
    End Sub

    Private Function verificar_datos() As Boolean
        ' Checks the object, not the text boxes. With both names empty, only the Apellidos message
        ' appears and the focus goes there.
        If String.IsNullOrEmpty(m_vendedor.apellidos) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Apellidos"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtApelido.Focus()
            Return False
        ElseIf String.IsNullOrEmpty(m_vendedor.nombres) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombres"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
            Return False
        Else
            Return True
        End If
    End Function


    ' ****************************************************************************************
    ' Guardar
    Protected Overrides Sub guardar()
        ' On failure the form stays open, with the focus on the empty field.
        If Not Me.verificar_datos Then Exit Sub

        If nuevo_registro Then
            m_vendedor.insert()
            ' The id is read back after the insert, so OnActualizado receives the new record's id
            ' and not the sentinel.
            id = m_vendedor.id
        Else
            m_vendedor.update()
        End If

        Me.OnActualizado(m_vendedor.id)


        Me.Close()
    End Sub


    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If inicializado Then
            m_vendedor.nombres = txtNombre.Text
            cambiar_nombre()
        End If
    End Sub

    Private Sub txtApelido_TextChanged(sender As Object, e As EventArgs) Handles txtApelido.TextChanged
        If inicializado Then
            m_vendedor.apellidos = txtApelido.Text
            cambiar_nombre()
        End If
    End Sub

    Private Sub txtComision_TextChanged(sender As Object, e As EventArgs) Handles txtComision.TextChanged
        If inicializado Then
            m_vendedor.comision = txtComision.Valor
        End If
    End Sub

    Private Sub txtSupervision_TextChanged(sender As Object, e As EventArgs) Handles txtSupervision.TextChanged
        If inicializado Then
            m_vendedor.comision_supervision = txtSupervision.Valor
        End If
    End Sub

    Private Sub ckbDesactivar_CheckedChanged(sender As Object, e As EventArgs) Handles ckbDesactivar.CheckedChanged
        If inicializado Then
            m_vendedor.desactivado = ckbDesactivar.Checked
        End If
    End Sub

    Private Sub cbbSupervisor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbSupervisor.SelectedIndexChanged
        If inicializado Then
            ' SelectedValue comes from the "id" column bound in cargar_cbbs.
            m_vendedor.supervisor = CInt(cbbSupervisor.SelectedValue)
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
End Class
End Namespace
