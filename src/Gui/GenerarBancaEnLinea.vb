' A Windows form that exports payroll payments to a bank upload file, either xlsx or csv. On load
' it fills the payroll and bank account combo boxes and sets the period to the current server
' month. If the payroll list comes back empty, it closes itself instead. The generate button
' checks the dates and the savings and monetary codes, then builds the chosen account. It calls
' one exporter by comparing the selected file type text with the two label fields. Each exporter
' asks for a path, queries payslips with a positive payment inside the period for employees of the
' account's bank and the chosen payroll, writes the file and opens it.
Imports DORSANIA.Dal
Imports DORSANIA.General
Imports DORSANIA.General.Controles

Namespace Gui
Public Class GenerarBancaEnLinea
    ''' <summary>
    ''' These labels are both the combo items and the values btnGenerar_Click compares against, so
    ''' editing one text keeps both in step.
    ''' </summary>
    Private XLSX As String = "Excel (xlsx)"
    Private CSV As String = "Archivo separado por comas (csv)"

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Size = New Size(365, 385)
        Me.Icon = My.Resources.clientes
    End Sub

    Private Sub GenerarBancaEnLinea_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cbbNomina.DataSource = ConfiguracionNomina.listaCombo()
        ' The Return after Close and Dispose keeps the rest of Load from binding controls on a
        ' form that is already disposed.
        If CType(cbbNomina.DataSource, DataTable).Rows.Count = 0 Then
            MessageBox.Show("Para poder generar archivos de carga de banca en línea debe configurar al menos una cuenta bancaria.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
            Me.Dispose()
            Return
        End If
        cbbTipoArchivo.Items.Add(XLSX)
        cbbTipoArchivo.Items.Add(CSV)
        cbbTipoArchivo.SelectedIndex = 0
        cbbNomina.DisplayMember = "nombre"
        ' With nombre as the value member, SelectedValue is the payroll name, which both queries
        ' match against boletas_sueldos.nomina.
        cbbNomina.ValueMember = "nombre"

        cbbCuenta.DataSource = CuentaBancaria.lista_combobox()
        cbbCuenta.DisplayMember = "nombre"
        cbbCuenta.ValueMember = "id"
        cbbCuenta.SelectedIndex = 0
        Dim fecha As Date = Dal.Pg.Servidor.fecha()
        ' The period defaults to the whole month of the server date, from its first to its last
        ' day as computed by these helpers.
        txtDesde.set_fecha(Utilidades.primer_dia_mes(fecha.Month, fecha.Year))
        txtHasta.set_fecha(Utilidades.ultimo_dia_mes(fecha.Month, fecha.Year))
        txtFechaPago.set_fecha(fecha)
    End Sub

    Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        ' An unset date reads as Nothing, the default Date value, so either box being empty stops
        ' generation.
        If txtDesde.Fecha = Nothing Or txtHasta.Fecha = Nothing Then
            MessageBox.Show("La fecha desde debe ser antes que hasta", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDesde.Focus()
            Return
        End If
        If txtDesde.Fecha > txtHasta.Fecha Then
            MessageBox.Show("La fecha desde debe ser antes que hasta", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDesde.Focus()
            Return
        End If
        ' Both codes are required whatever the format, though only the csv query uses them.
        If String.IsNullOrEmpty(txtAhorro.Text.Trim()) Then
            MessageBox.Show("Debe escribir un código para cuentas tipo ahorro", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtAhorro.Focus()
            Return
        End If
        If String.IsNullOrEmpty(txtMonetario.Text.Trim()) Then
            MessageBox.Show("Debe escribir un código para cuentas tipo monetario", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtMonetario.Focus()
            Return
        End If
        ' The selected account id is turned into an integer before the account is loaded.
        Dim cuenta As New CuentaBancaria(Utilidades.nz_integer(cbbCuenta.SelectedValue))
        If cbbTipoArchivo.SelectedItem.ToString = XLSX Then
            exportar_xlsx(cuenta)
        End If
        If cbbTipoArchivo.SelectedItem.ToString = CSV Then
            exportar_csv(cuenta)
        End If
    End Sub
    Private Sub exportar_xlsx(cuenta As CuentaBancaria)
        Dim file As String = Dialogos.get_xlsx("Seleccione el archivo para exportar...")
        If String.IsNullOrEmpty(file) Then Return
        Dim tabla As DataTable
        ' Origin is the selected account number and destination is each employee's own account.
        ' Text and date values go through Utilidades.fix before being formatted into the SQL,
        ' while cuenta.banco is inserted as it is. Rows come out in payslip number order.
        tabla = Dal.Pg.Query.tabla(String.Format("SELECT {0} AS origen, cuenta_bancaria AS destino, {1}::date AS fecha_pago, ROUND(monto_pago,2) AS salario_a_recibir, boletas_sueldos.numero AS referencia, nombre_cliente(contactos.nombres, contactos.apellidos, NULL) AS nombre FROM boletas_sueldos LEFT JOIN contactos ON boletas_sueldos.empleado=contactos.id WHERE monto_pago>0 AND pago_desde>={2} AND pago_hasta <={3} AND contactos.banco = {4} AND boletas_sueldos.nomina={5} ORDER BY boletas_sueldos.numero",
                                        Utilidades.fix(cuenta.numero, True, False), Utilidades.fix(Me.txtFechaPago.Fecha, True, False), Utilidades.fix(Me.txtDesde.Fecha, True, False), Utilidades.fix(Me.txtHasta.Fecha, True, False), cuenta.banco, Utilidades.fix(Me.cbbNomina.SelectedValue.ToString, True, False)), "tabla")
        Try
            Dim exp2excel As New ExportarExcel(file, tabla, True)
            exp2excel.exportarXlsx()
            ' UseShellExecute lets the operating system open the file with its associated program.
            Process.Start(New ProcessStartInfo With {.FileName = file, .UseShellExecute = True})
        Catch ex As Exception
            ' Errors from writing or opening the file are shown here, but a failing query throws
            ' before this Try.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub exportar_csv(cuenta As CuentaBancaria)
        Dim file As String = Dialogos.get_csv("Seleccione el archivo para exportar...")
        If String.IsNullOrEmpty(file) Then Return
        ' A true cuenta_es_ahorro gives the savings code and any other value the monetary one. The
        ' amount is rounded to two decimals and then cast to text. No row order is requested here.
        Dim tabla As DataTable = Dal.Pg.Query.tabla(String.Format("SELECT nombre_cliente(contactos.nombres, contactos.apellidos, NULL) AS nombre, cuenta_bancaria AS cuenta, COALESCE(CASE WHEN cuenta_es_ahorro THEN {0} ELSE {1} END, {1}) AS tipo, ROUND(monto_pago,2)::text AS monto, concepto AS comentario FROM boletas_sueldos LEFT JOIN contactos ON boletas_sueldos.empleado=contactos.id WHERE monto_pago>0 AND pago_desde>={2} AND pago_hasta <={3} AND contactos.banco = {4} AND boletas_sueldos.nomina={5}",
                                        Utilidades.fix(Me.txtAhorro.Text.Trim(), True, False), Utilidades.fix(Me.txtMonetario.Text.Trim(), True, False), Utilidades.fix(Me.txtDesde.Fecha, True, False), Utilidades.fix(Me.txtHasta.Fecha, True, False), cuenta.banco, Utilidades.fix(Me.cbbNomina.SelectedValue.ToString, True, False)), "tabla")
        Try
            ' The comma is passed as the field separator.
            Dim exp2csv As New ExportarTexto(file, tabla, False, ",")
            exp2csv.exportar()
            Process.Start(New ProcessStartInfo With {.FileName = file, .UseShellExecute = True})
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


End Class
End Namespace
