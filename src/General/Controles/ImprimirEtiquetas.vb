' Shows a form with 30 numbered labels in three columns so the user can pick the label to start
' printing from. Clicking label n marks labels 1 to n-1 as pressed and releases labels n to 30.
' Aceptar raises actualizado with n and closes the form. Cancelar closes it without raising
' anything.
Namespace General.Controles
Public Class ImprimirEtiquetas

    Public Event actualizado(etiqueta_inicial As Integer)
    ''' <summary>
    ''' Stays 1 if the user accepts without clicking any label.
    ''' </summary>
    Private primera_etiqueta As Integer = 1

    Private Class Etiqueta
        Inherits Label

        Public Event on_click(indice As Integer)
        Public apachada As Boolean
        Public Property Indice As Integer

        ''' <summary>
        ''' Toggles the pressed state, using the border style as the source of truth; apachada
        ''' mirrors it so callers can read the state.
        ''' </summary>
        Public Sub apachar()

            If Me.BorderStyle = Windows.Forms.BorderStyle.Fixed3D Then
                Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                Me.ForeColor = Drawing.SystemColors.ControlText
                apachada = False
            Else
                Me.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
                Me.ForeColor = Drawing.SystemColors.ActiveCaptionText
                apachada = True
            End If
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent on_click(Indice)
        End Sub
    End Class

    Public Sub New()
        InitializeComponent()
        crear_etiquetas()
    End Sub

    Private Sub crear_etiquetas()
        Dim actual_x, actual_y As Integer
        Dim lbl As Etiqueta
        Dim offset_x As Integer = btnAceptar.Left + 10
        Dim ancho_etiqueta As Integer = 90
        Dim alto_etiqueta As Integer = 30

        ' Each row starts from the panel's left edge plus the offset of the Aceptar button plus 10
        ' pixels.
        actual_x = pnlEtiquetas.Left + offset_x
        actual_y = 0

        For i As Integer = 1 To 30
            lbl = New Etiqueta
            lbl.Text = i
            lbl.Location = New System.Drawing.Point(actual_x, actual_y)
            lbl.BorderStyle = BorderStyle.FixedSingle
            lbl.ForeColor = SystemColors.ControlText
            lbl.AutoSize = False
            lbl.TextAlign = ContentAlignment.MiddleCenter
            lbl.Size = New Size(ancho_etiqueta, alto_etiqueta)
            ' manejar_etiquetas finds each label by this name, so the "Etiqueta" & index pattern
            ' must match there.
            lbl.Name = "Etiqueta" & i
            lbl.Indice = i

            AddHandler lbl.on_click, AddressOf manejar_etiquetas

            pnlEtiquetas.Controls.Add(lbl)

            actual_x += lbl.Width + 1

            ' Wraps after every third label. Example: label 4 starts the second row at y = 31,
            ' which is the height of 30 plus a 1-pixel gap.
            If i Mod 3 = 0 Then
                actual_x = pnlEtiquetas.Left + offset_x
                actual_y += lbl.Height + 1
            End If
        Next
    End Sub

    Private Sub manejar_etiquetas(indice As Integer)
        Dim etiq As Etiqueta
        primera_etiqueta = indice

        ' Example: clicking 4 presses 3, 2 and 1, and the second loop releases 4 through 30, so
        ' earlier selections are undone.
        For i As Integer = indice - 1 To 1 Step -1
            etiq = pnlEtiquetas.Controls.Item("Etiqueta" & i)

            If Not etiq.apachada Then
                etiq.apachar()
            End If
        Next

        For i As Integer = indice To 30

            etiq = pnlEtiquetas.Controls.Item("Etiqueta" & i)

            If etiq.apachada Then
                etiq.apachar()
            End If

        Next

    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        RaiseEvent actualizado(primera_etiqueta)
        Me.Close()
    End Sub

End Class
End Namespace
