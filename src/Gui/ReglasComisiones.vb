' Edits the commission rules held by one ReglaComision. The constructor copies its flags into the
' radio buttons and checkboxes, and once inicializado is set each change handler writes the
' control state back to the object. guardar persists it with update, raises OnActualizado, clears
' modificado and closes the form.
Namespace Gui
Public Class ReglasComisiones
    Inherits FormEdicion

    Dim reglas As ReglaComision
    Dim cambio As Boolean
    Public Sub New()

        InitializeComponent()
        reglas = New ReglaComision
        cambio = reglas.base_comision_emitida

        rbtnEmitidas.Checked = reglas.base_comision_emitida
        chkComision.Checked = reglas.descontar_tarjeta_credito
        ckbIsr.Checked = reglas.descontar_isr
        ckbIva.Checked = reglas.descontar_iva
        ckbIsr.Enabled = ckbIva.Checked
        ' Set last so the handlers ignore the CheckedChanged events fired while the constructor
        ' loads the controls.
        Me.inicializado = True
        Me.Icon = My.Resources.proveedores
    End Sub


    Protected Overrides Sub guardar()
        reglas.update()
        Me.OnActualizado(Nothing)
        modificado = False
        Me.Close()
    End Sub
    Private Sub rbtnContado_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnContado.CheckedChanged
        If Not inicializado Then
            Return
        End If
        ' Both radio handlers set the same flag, this one as the negation of Contado and the other
        ' as Emitidas.
        reglas.base_comision_emitida = Not rbtnContado.Checked
        modificado = True
    End Sub

    Private Sub rbtnEmitidas_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnEmitidas.CheckedChanged
        If Not inicializado Then
            Return
        End If
        reglas.base_comision_emitida = rbtnEmitidas.Checked
        modificado = True
    End Sub

    Private Sub ckbIva_CheckedChanged(sender As Object, e As EventArgs) Handles ckbIva.CheckedChanged
        If Not inicializado Then
            Return
        End If
        reglas.descontar_iva = ckbIva.Checked
        ' After the IVA change, the ISR box is reloaded from the rules object, and it can only be
        ' edited while IVA is checked.
        ckbIsr.Checked = reglas.descontar_isr
        ckbIsr.Enabled = ckbIva.Checked

    End Sub

    Private Sub ckbIsr_CheckedChanged(sender As Object, e As EventArgs) Handles ckbIsr.CheckedChanged
        If Not inicializado Then
            Return
        End If
        reglas.descontar_isr = ckbIsr.Checked
    End Sub

    Private Sub chkComision_CheckedChanged(sender As Object, e As EventArgs) Handles chkComision.CheckedChanged
        If Not inicializado Then
            Return
        End If
        reglas.descontar_tarjeta_credito = chkComision.Checked

    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
End Class
End Namespace
