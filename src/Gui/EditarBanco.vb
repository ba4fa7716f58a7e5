' Edits one bank record in a form. The constructor either starts a blank Banco or loads an
' existing one into the two text boxes. The boxes copy typed text into that object only after the
' inicializado flag is set. Saving checks the name, then the abbreviation, before inserting or
' updating.
Option Strict On
Option Explicit On
Option Infer Off

Imports DORSANIA.Dal

Namespace Gui
Public Class EditarBanco

    ''' <summary>
    ''' Representa el banco en edición.
    ''' </summary>
    Dim m_banco As Banco

    ''' <summary>
    ''' Nuevo formulario para la edición de bancos, <paramref name="id"></paramref> determina si es una edición o una creación.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        InitializeComponent()
        Me.id = id
        ' Integer.MinValue marks creation; any other id loads that bank.
        If id = Integer.MinValue Then
            m_banco = New Banco(Integer.MinValue)
            Me.nuevo_registro = True
        Else
            m_banco = New Banco(id)
            ' The boxes are filled before inicializado is set, so their TextChanged handlers do
            ' not write back into m_banco during loading.
            Me.txtAbreviatura.Text = m_banco.abreviatura
            Me.txtNombre.Text = m_banco.nombre
            Me.nuevo_registro = False
        End If
        Me.Text = m_banco(nuevo_registro)
        inicializado = True
    End Sub

    ''' <summary>
    ''' Guarda el banco actual.
    ''' </summary>
    Protected Overrides Sub guardar()
        ' The check reads m_banco, not the boxes. With both fields empty, only the Nombre message
        ' shows and focus goes to txtNombre.
        If String.IsNullOrEmpty(m_banco.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtNombre.Focus()
        ElseIf String.IsNullOrEmpty(m_banco.abreviatura) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Abreviatura"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtAbreviatura.Focus()
        Else
            Try
                If nuevo_registro Then
                    m_banco.insert()
                    ' After an insert, the form's id takes the id that m_banco now holds.
                    id = m_banco.id
                Else
                    m_banco.update()
                End If

                OnActualizado(m_banco.id)
                ' Clearing raises TextChanged while inicializado is still set, so m_banco's fields
                ' become empty too.
                Me.txtAbreviatura.Clear()
                Me.txtNombre.Clear()
                Me.reset(txtAbreviatura)
            Catch ex As DORSANIA.Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub txtAbreviatura_TextChanged(sender As Object, e As EventArgs) Handles txtAbreviatura.TextChanged
        If Me.inicializado Then m_banco.abreviatura = Me.txtAbreviatura.Text
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If Me.inicializado Then
            m_banco.nombre = txtNombre.Text
            ' The title is recomputed on every name edit.
            Me.Text = m_banco(nuevo_registro)
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

End Class
End Namespace
