' Edits one Bodega record in a form. The constructor loads an existing record or starts a blank
' one. Typing in txtNombre copies the text into the record and refreshes the title, and the save
' button validates the name, then inserts or updates the record. The inicializado flag keeps
' TextChanged from writing back while the constructor fills the box.
Imports DORSANIA.Dal
Namespace Gui
Public Class EditarBodega
    Private m_bodega As Bodega

    Sub New(Optional ByVal id As Integer = Integer.MinValue)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Me.id = id
        ' Integer.MinValue marks "no id", so calling without an argument means a new record.
        nuevo_registro = id = Integer.MinValue
        If nuevo_registro Then
            m_bodega = New Bodega(Integer.MinValue)
        Else
            m_bodega = New Bodega(id)
            txtNombre.Text = m_bodega.nombre
        End If

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Text = m_bodega(nuevo_registro)
        Me.Icon = My.Resources.catalogo
        Me.inicializado = True
    End Sub

    Protected Overrides Sub guardar()
        ' This checks the record rather than the textbox, because TextChanged copies every edit
        ' into it.
        If String.IsNullOrEmpty(m_bodega.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
            Exit Sub
        End If

        Try
            If Me.nuevo_registro Then
                m_bodega.insert()
                id = m_bodega.id
            Else
                m_bodega.update()
            End If
            OnActualizado(m_bodega.id)
            ' Clearing fires TextChanged, which sets the record's name to an empty string.
            txtNombre.Clear()
            reset(txtNombre)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If Me.inicializado Then
            m_bodega.nombre = txtNombre.Text
            Me.Text = m_bodega(nuevo_registro)
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
End Class
End Namespace
