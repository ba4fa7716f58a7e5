' Dialog for creating or editing a Vencimiento identified by its number of days, keeping the
' record m in step with the text boxes. The constructor picks the mode, the change handlers copy
' input into m once inicializado is set, and guardar inserts or updates, then raises OnActualizado
' with the saved days.
Namespace Gui
Public Class EditarVencimiento
    Private m As Vencimiento
    Public Sub New(Optional ByVal dias As Int32 = Int32.MinValue)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        txtDias.Minimo = 1

        ' Int32.MinValue marks the omitted argument, so any real day count, including zero or a
        ' negative value, opens an existing record for editing.
        If dias = Int32.MinValue Then
            nuevo_registro = True
            m = New Vencimiento
            txtDias.Numero = 1
        Else
            nuevo_registro = False
            m = New Vencimiento(dias)
            txtDias.Numero = m.dias
            txtNombre.Text = m.nombre
        End If

        Me.Text = m(nuevo_registro)

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Icon = My.Resources.clientes

        ' Set last so the TextChanged raised by filling txtNombre above does not run the handlers
        ' before construction ends.
        inicializado = True
    End Sub

    Protected Overrides Sub guardar()
        If String.IsNullOrEmpty(m.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
        Else
            Try
                If nuevo_registro Then
                    m.insert()
                    ' Captured before m is replaced, so listeners receive the days of the record
                    ' just inserted.
                    Dim diasInsertados As Int32 = m.dias
                    txtNombre.Clear()
                    reset(txtNombre)
                    m = New Vencimiento
                    ' The new blank record keeps the current day value, so the next entry starts
                    ' from it while the form stays open.
                    m.dias = txtDias.Numero

                    OnActualizado(diasInsertados)
                Else
                    m.update()

                    OnActualizado(m.dias)

                    Me.Close()
                End If

                Me.Text = m(nuevo_registro)
            Catch de As Dal.LlaveDuplicadaException
                MessageBox.Show("Ya existe este vencimiento.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDias.Focus()
                txtDias.SelectAll()
            Catch e As Dal.Exception
                MessageBox.Show(e.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If inicializado Then
            m.nombre = txtNombre.Text
            Me.Text = m(nuevo_registro)
        End If
    End Sub

    Private Sub txtDias_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDias.Validated
        If inicializado Then
            m.dias = txtDias.Numero
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
End Class
End Namespace
