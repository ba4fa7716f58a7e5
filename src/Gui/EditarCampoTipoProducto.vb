Imports System.Windows.Forms
Imports DORSANIA.General.Controles

Namespace Gui
Public Class EditarCampoTipoProducto
    Inherits FormEdicion
    Dim m As CampoTipoProducto


    Public Sub New(ByVal id As Integer)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Loaded before m exists; inicializado is still False, so the SelectedIndexChanged raised
        ' by binding does not touch m.
        cargarCbb()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        nuevo_registro = False
        Me.id = id
        m = New CampoTipoProducto(id)
        txtNombre.Text = m.nombre
        ' Integer.MinValue means no option list, so the combo stays on the empty selection set by
        ' cargarCbb.
        If m.opciones > Integer.MinValue Then
            ' Needs the data source from cargarCbb to find the value.
            cbbOpciones.SelectedValue = m.opciones
        End If
        ' Por defecto el titulo solo tiene el nombre de la clase
        Me.Text = String.Format("Campo {0}", m.nombre)
        Me.Icon = My.Resources.catalogo
        inicializado = True
        ' solo cuando se carga el registro se puede guardar
        btnGuardar.Enabled = True
        txtNombre.Focus()
    End Sub


    Public Sub New(ByVal tipo As TipoProducto)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        cargarCbb()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        nuevo_registro = True
        Me.id = id
        m = New CampoTipoProducto(Integer.MinValue)
        m.tipo = tipo.id
        Me.Text = "< nuevo campo >"
        Me.cbbOpciones.Visible = True
        Me.Icon = My.Resources.catalogo
        inicializado = True
        ' solo cuando se carga el registro se puede guardar
        btnGuardar.Enabled = True
        txtNombre.Focus()
    End Sub

    Private Sub cargarCbb()
        With cbbOpciones
            .DataSource = Producto.listasOpcionesCampos()
            .DisplayMember = "nombre"
            .ValueMember = "id"
            ' Start with nothing chosen, which SelectedIndexChanged maps to no option list.
            .SelectedIndex = -1
        End With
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
            ' Reached only when the save did not throw; on a caught exception the form stays open
            ' so the name can be fixed.
            Me.Close()
        Catch ex As CampoRequeridoException
            MessageBox.Show("Por favor ingrese el nombre del campo.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtNombre.Focus()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If inicializado Then
            m.nombre = txtNombre.Text
            Me.Text = String.Format("Campo Adicional: {0}", m.nombre)
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        Call Me.guardar()
    End Sub

    Private Sub cbbOpciones_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbOpciones.SelectedIndexChanged
        If inicializado Then
            If cbbOpciones.SelectedIndex = -1 Then
                ' A cleared selection stores Integer.MinValue, the same no-list marker the
                ' constructor checks.
                m.opciones = Integer.MinValue
            Else
                m.opciones = Utilidades.nz_integer(cbbOpciones.SelectedValue)
            End If
        End If
    End Sub
End Class
End Namespace
