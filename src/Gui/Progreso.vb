Namespace Gui
Public Class Progreso
    ''' <summary>
    ''' Each actualizar call advances the bar by one step, up to total.
    ''' </summary>
    Sub New(ByVal total As Integer)
        InitializeComponent()
        Me.Icon = My.Resources.reportes
        Me.ProgressBar1.Maximum = total
        Me.ProgressBar1.Step = 1
        Me.labelProgreso.Text = "0 / " & Format(total, "###,###,##0;-###,###,##0")
    End Sub

    Public Sub actualizar()
        Me.ProgressBar1.PerformStep()
        Me.labelProgreso.Text = Format(Me.ProgressBar1.Value, "###,###,##0;-###,###,##0") & " / " & Format(Me.ProgressBar1.Maximum, "###,###,##0;-###,###,##0")
        ' Refresh repaints the form right away, so the new count shows even if the caller keeps
        ' the UI thread busy.
        Me.Refresh()
    End Sub
End Class
End Namespace
