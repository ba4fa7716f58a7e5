' Edits one TipoVehiculo name, using Int32.MinValue as the id that means a new record. Edits to
' txtCategoria flow into m_tipo.nombre once inicializado is set. guardar inserts or updates, then
' reports the id through OnActualizado. Unlike the segment form, guardar never changes
' nuevo_registro, so the form keeps the mode it opened in.
Namespace Gui

Public Class EditarTipoVehiculo
    Inherits FormEdicion
    Private m_tipo As TipoVehiculo

    Public Sub New(Optional ByVal id As Integer = Int32.MinValue)
        ' This call is required by the designer.
        Call Me.InitializeComponent()
        Me.nuevo_registro = id = Int32.MinValue
        If Me.nuevo_registro Then
            Me.m_tipo = New TipoVehiculo(Int32.MinValue)
        Else
            Me.m_tipo = New TipoVehiculo(id)
            Me.txtCategoria.Text = Me.m_tipo.nombre
        End If
        Me.Icon = My.Resources.catalogo
        Me.Text = Me.m_tipo.et(Me.nuevo_registro)
        Me.inicializado = True
    End Sub

    Protected Overrides Sub guardar()
        Try
            If Me.nuevo_registro Then
                Me.m_tipo.insert()
            Else
                Me.m_tipo.update()
            End If
            Me.OnActualizado(Me.m_tipo.id)
            ' Only a new record's text is cleared; an edited record's name stays in the box for
            ' further changes.
            If Me.nuevo_registro Then
                Me.txtCategoria.Clear()
            End If
            Me.reset(Me.txtCategoria)
            Me.Text = Me.m_tipo.et(Me.nuevo_registro)
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.txtCategoria.Focus()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub TxtCategoria_TextChanged(sender As Object, e As EventArgs) Handles txtCategoria.TextChanged
        ' This is skipped during construction, when setting the text from the loaded record raises
        ' this event.
        If Me.inicializado Then
            Me.m_tipo.nombre = Me.txtCategoria.Text
            Me.Text = Me.m_tipo.et(Me.nuevo_registro)
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub

End Class
End Namespace
