''' <summary>
''' Shows the given report source in a maximized preview form whose viewer offers export but hides
''' open, refresh, save and designer, starting in single-page mode.
''' </summary>
Public Class PreviewReport
    Inherits PerpetuumSoft.Reporting.View.PreviewForm


    Public Sub New(reporte As PerpetuumSoft.Reporting.Components.IReportSource)
        MyBase.New(reporte)


        Me.Icon = My.Resources.reportes
        With MyBase.ReportViewer


            .ShowExport = True
            .ShowOpen = False
            .ShowRefresh = False
            .ShowSave = False
            .ShowDesigner = False
            .Actions("SinglePage").ExecuteAction()
        End With
        MyBase.WindowState = FormWindowState.Maximized


    End Sub


End Class
