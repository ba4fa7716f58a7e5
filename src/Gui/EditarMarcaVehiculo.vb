' Edits a vehicle brand, whose only edited field is its name. The constructor starts a new record
' or loads an existing one, and TextChanged keeps the record's name and the window title in step
' with the box. guardar inserts or updates the record, reports its id, and clears the name box.
Option Strict On
Option Explicit On
Option Infer Off

Imports DORSANIA.Dal
Imports DORSANIA.Servicio

Namespace Gui
Public Class EditarMarcaVehiculo
    Inherits FormEdicion

    Private m_marca As MarcaVehiculo

    Public Sub New(Optional id As Integer = Integer.MinValue)
        InitializeComponent()

        ' Integer.MinValue, the default, marks a new record.
        nuevo_registro = (id = Integer.MinValue)

        If nuevo_registro Then
            m_marca = New MarcaVehiculo
        Else
            m_marca = New MarcaVehiculo(id)
            txtCategoria.Text = m_marca.nombre
        End If

        Icon = My.Resources.catalogo
        Me.Text = m_marca(nuevo_registro)
        ' Set after filling the box, so that loading the name does not trigger the handler.
        inicializado = True
    End Sub

    Protected Overrides Sub guardar()
        Try
            If nuevo_registro Then
                m_marca.insert()
            Else
                m_marca.update()
            End If

            OnActualizado(m_marca.id)
            txtCategoria.Clear()
            reset(txtCategoria)

            Text = m_marca(nuevo_registro)
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' When a required field is missing, focus returns to the name box; other data-layer
            ' errors only show the message.
            txtCategoria.Focus()
        Catch ex As DORSANIA.Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub TxtCategoria_TextChanged(sender As Object, e As EventArgs) Handles txtCategoria.TextChanged
        If inicializado Then
            m_marca.nombre = txtCategoria.Text
            Text = m_marca(nuevo_registro)
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
End Class
End Namespace
