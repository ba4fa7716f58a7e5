' Dialog that lets the user pick a first and a last check number from a bank account and prints
' that range through a report template stored on the account. Each change in either combo recounts
' the range, and Accept is enabled only when the range is valid. Accept loads the template and
' binds the range as the "Datos" data source, then prepares the report. While the report runs, the
' parameter handler supplies the non-negotiable flag and the company location. When rendering
' finishes, a preview opens that is owned by this dialog.
Imports Dal = DORSANIA.Dal
Imports DORSANIA.Interfaces
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.DOM
Namespace Gui
Public Class SeleccionarChequesImprimir

    Public Event Seleccion(ByVal precio As Decimal)
    ''' <summary>
    ''' Account whose checks and print template this dialog uses; it is set only in the constructor.
    ''' </summary>
    Private m_cuenta As CuentaBancaria

    Public Sub New(ByVal header_text As String, ByVal cuenta As CuentaBancaria)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        Me.Text = header_text
        Me.Icon = My.Resources.compras
        labelCuenta.Text = "Seleccione desde y hasta."
        m_cuenta = cuenta

        ' Both combos show and return the numero field of each check.
        comboDesde.DataSource = cuenta.listaCheques()
        comboDesde.ValueMember = "numero"
        comboDesde.DisplayMember = "numero"

        comboHasta.DataSource = cuenta.listaCheques()
        comboHasta.ValueMember = "numero"
        comboHasta.DisplayMember = "numero"

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Private Sub actualizarCuenta()
        Try
            ' The count is inclusive: desde 100 and hasta 104 give 1 + 104 - 100 = 5 checks.
            Dim cantidad As Integer = 1 + CInt(comboHasta.SelectedValue) - CInt(comboDesde.SelectedValue)
            If cantidad = 1 Then
                labelCuenta.Text = "1 Cheque"
                btnAceptar.Enabled = True
            ElseIf cantidad > 1 Then
                ' Groups thousands, so 1500 shows as "1,500 Cheques" with the culture's separator.
                labelCuenta.Text = cantidad.ToString("###,###,##0;-###,###,##0") & " Cheques"
                btnAceptar.Enabled = True
            Else
                labelCuenta.Text = "Seleccione desde y hasta" & vbCrLf & "(desde debe ser menor que hasta)."
                btnAceptar.Enabled = False
            End If
        Catch ex As InvalidCastException
            labelCuenta.Text = "Seleccione desde y hasta."
            btnAceptar.Enabled = False
        End Try
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        imprimir()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        'CANCELA
        Me.Close()
    End Sub

    Private Sub comboDesde_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboDesde.SelectedIndexChanged
        actualizarCuenta()
    End Sub
    Private Sub comboHasta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboHasta.SelectedIndexChanged
        actualizarCuenta()
    End Sub

#Region " INFORME TRANSACCIONES "

    ''' <summary>
    ''' One report slot is reused for every print, and WithEvents routes its parameter and render
    ''' events to the handlers below.
    ''' </summary>
    Private WithEvents ImpresionTransaccion As New InlineReportSlot
    Private Sub imprimir()
        If String.IsNullOrEmpty(m_cuenta.formato_cheques) Then
            MessageBox.Show("No se encontró formato de cheques para la cuenta " & m_cuenta.nombre_completo, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Try
            ImpresionTransaccion.DocumentStream = m_cuenta.formato_cheques
            ReportManager1.DataSources("Datos") = m_cuenta.chequesImpresion(CType(comboDesde.SelectedValue, String), CType(comboHasta.SelectedValue, String))
            ' The slot is added only once, so repeated prints do not register it twice.
            If Not ReportManager1.Reports.Contains(ImpresionTransaccion) Then
                ReportManager1.Reports.Add(ImpresionTransaccion)
            End If
            ' The preview is opened from the RenderCompleted handler, not here.
            ImpresionTransaccion.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor = Cursors.Default
            Return
        End Try

    End Sub

    Private Sub Al_Contables_GetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ImpresionTransaccion.GetReportParameter

        ' Parameter names must match those defined in the account's template.
        e.Parameters("no_negociable").Value = checkNoNegociable.Checked

        ' Location comes from a new Empresa built from the account's company each time parameters
        ' are requested.
        Dim empresa As New Empresa(m_cuenta.empresa)
        e.Parameters("ubicacion").Value = empresa.ubicacion

    End Sub

    Private Sub ImpresionTransaccionRenderCompleted(sender As Object, e As EventArgs) Handles ImpresionTransaccion.RenderCompleted
        Try
            ' The preview is shown modeless and owned by this dialog, and a failure to show it is
            ' reported in a message box.
            Dim p As New PreviewReport(ImpresionTransaccion)
            p.Show(Me)

        Catch ex As InvalidOperationException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region


End Class
End Namespace
