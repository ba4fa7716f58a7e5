' Edits one quotation unit name. Built without a name, it inserts the trimmed text, reports it
' through OnActualizado and clears the box for another entry. Built with a name, it renames that
' unit and closes. The title follows the text box once inicializado is set.
Imports DORSANIA.Dal

Namespace Gui
Public Class EditarUnidadesCotizaciones
  Private nombreOriginal As String

  Public Sub New()
    InitializeComponent()
    Me.Text = "Unidad Cotizaciones: " & txtNombre.Text.Trim()
    Me.Icon = My.Resources.inventario
    inicializado = True
  End Sub

  Public Sub New(ByVal nombre As String)
    InitializeComponent()
    Me.nombreOriginal = nombre
    txtNombre.Text = nombre
    Me.Text = "Unidad Cotizaciones: " & txtNombre.Text.Trim()
    Me.Icon = My.Resources.inventario
    inicializado = True
  End Sub

  Protected Overrides Sub guardar()
    If String.IsNullOrEmpty(txtNombre.Text) Then
      MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      txtNombre.Focus()
      Return
    End If

    Try
      ' String = treats Nothing as empty, so a form made with the parameterless constructor, whose
      ' nombreOriginal stays Nothing, takes the insert branch.
      If nombreOriginal = "" Then
        LineaCotizacion.insertarUnidad(txtNombre.Text.Trim())

        OnActualizado(txtNombre.Text)
        txtNombre.Clear()
        reset(txtNombre)
      Else
        LineaCotizacion.actualizarUnidad(nombreOriginal, txtNombre.Text.Trim())

        OnActualizado(txtNombre.Text)
        Me.Close()
      End If
    Catch ex As LlaveDuplicadaException
      MessageBox.Show("Ya existe esta unidad.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
      txtNombre.Focus()
      txtNombre.SelectAll()
    Catch ex As Dal.Exception
      MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Try
  End Sub

  Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtNombre.TextChanged
    ' Setting txtNombre.Text in the constructor fires this handler before inicializado is True, so
    ' the constructor sets the title itself.
    If inicializado Then Me.Text = "Unidad Cotizaciones: " & txtNombre.Text.Trim()
  End Sub

  Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGuardar.Click
    guardar()
  End Sub
End Class
End Namespace
