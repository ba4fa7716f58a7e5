' Edits a vehicle line record, which is a name plus the id of a brand chosen from a combo box. The
' constructor either starts a new record or loads an existing one, and fills the controls. From
' then on, the change handlers copy each edit into the record and refresh the window title.
' guardar inserts or updates the record, reports its id, and clears the name box.
Option Strict On
Option Explicit On
Option Infer Off

Imports DORSANIA.Dal
Imports DORSANIA.General.Controles
Imports DORSANIA.Servicio

Namespace Gui
Public Class EditarLineaVehiculo
    Inherits FormEdicion

    Private m_linea As LineaVehiculo

    Public Sub New(Optional id As Integer = Integer.MinValue)
        InitializeComponent()

        ' Brands are bound before the record is loaded so that SelectedValue can then be set to
        ' the record's stored brand id.
        cargar_marcas()

        ' Integer.MinValue is the default id and marks a new record; any other value loads that
        ' record.
        nuevo_registro = (id = Integer.MinValue)

        If nuevo_registro Then
            m_linea = New LineaVehiculo
            ' A new record preselects the first brand in name order, so this needs at least one
            ' brand in the list.
            comboMarca.SelectedIndex = 0
            m_linea.marca = CInt(comboMarca.SelectedValue)
        Else
            m_linea = New LineaVehiculo(id)
            comboMarca.SelectedValue = m_linea.marca
            txtCategoria.Text = m_linea.nombre
        End If

        Icon = My.Resources.catalogo
        Me.Text = m_linea(nuevo_registro)
        ' This is set last so that the change events raised by the setup above do not write back
        ' into the record.
        inicializado = True
    End Sub

    Private Sub cargar_marcas()
        ' Sorting the view by name fixes which brand sits at index 0.
        Dim marcas_view As New DataView(MarcaVehiculo.lista())
        marcas_view.Sort = "nombre"

        With comboMarca
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = marcas_view
        End With
    End Sub

    Protected Overrides Sub guardar()
        Try
            If nuevo_registro Then
                m_linea.insert()
            Else
                m_linea.update()
            End If

            OnActualizado(m_linea.id)
            ' Clearing the box raises TextChanged, which also empties the record's name and
            ' refreshes the title.
            txtCategoria.Clear()
            reset(txtCategoria)

            Text = m_linea(nuevo_registro)
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtCategoria.Focus()
        Catch ex As DORSANIA.Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub TxtCategoria_TextChanged(sender As Object, e As EventArgs) Handles txtCategoria.TextChanged
        If inicializado Then
            m_linea.nombre = txtCategoria.Text
            Text = m_linea(nuevo_registro)
        End If
    End Sub

    Private Sub comboMarca_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboMarca.SelectedIndexChanged
        If inicializado Then
            m_linea.marca = CInt(comboMarca.SelectedValue)
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
End Class
End Namespace
