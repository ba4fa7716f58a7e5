' A Windows Forms dialog that exports a yearly per-employee report to an Excel workbook. The
' constructor fills the year combo box with the distinct issue years of salary slips. The Generate
' button asks for an .xlsx path and writes a 45-column header row (A through AS). It then runs a
' resource query with the chosen year and copies each result row into the sheet from row 2 on.
' Date columns get a day/month/year format, the file is saved and opened through the shell, and
' any exception is shown in an error message box.
Imports DORSANIA.Dal
Imports DORSANIA.General.Controles
Imports System.Windows.Forms

Namespace Gui
Public Class GenerarInformeEmpleador

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Icon = My.Resources.clientes

        ' The query orders years descending, so item 0 of the bound table is the most recent year
        ' with salary slips; display and value members both use the same "periodo" column.
        cbbAño.DataSource = Pg.Query.tabla("SELECT DISTINCT extract(year FROM boletas.fecha_emision) AS periodo FROM boletas_sueldos AS boletas ORDER BY periodo DESC", "tabla")
        cbbAño.DisplayMember = "periodo"
        cbbAño.ValueMember = "periodo"


        ' With an empty table the constructor stops here, so the form is still built but no year
        ' is selected when the user clicks Generate.
        If cbbAño.Items.Count = 0 Then
            MessageBox.Show("No se encontraron boletas de sueldo en la base de datos.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Because of the DESC ordering, index 0 selects the newest year by default.
        cbbAño.SelectedIndex = 0

    End Sub

    Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        ' An empty or null path ends the handler before any database or Excel work is done.
        Dim filename = Dialogos.get_xlsx("Seleccione el archivo para exportar...")
        If String.IsNullOrEmpty(filename) Then
            Exit Sub
        End If
        Try
            ' The Using block disposes the package even when an exception escapes; the outer Catch
            ' runs only after that disposal.
            Using ep As New OfficeOpenXml.ExcelPackage
            Dim ws = ep.Workbook.Worksheets.Add("Empleado")

            ' Row 1 holds the headers, and data starts at row 2. The column letters here must stay
            ' in step with the reader ordinals mapped in the loop below.
            ws.Cells("A1").Value = "Número de empleado"
            ws.Cells("B1").Value = "Primer nombre"
            ws.Cells("C1").Value = "Segundo nombre"
            ws.Cells("D1").Value = "Tercer nombre"
            ws.Cells("E1").Value = "Primer apellido"
            ws.Cells("F1").Value = "Segundo apellido"
            ws.Cells("G1").Value = "Apellido de casada"
            ws.Cells("H1").Value = "Nacionalidad"
            ws.Cells("I1").Value = "Tipo de discapacidad"
            ws.Cells("J1").Value = "Estado civil"
            ws.Cells("K1").Value = "Documento identificación (DPI, Pasaporte u otro)"""
            ws.Cells("L1").Value = "Número de documento"
            ws.Cells("M1").Value = "País de origen"
            ws.Cells("N1").Value = "Número de expediente del permiso de extranjero"
            ws.Cells("O1").Value = "Lugar de nacimiento (municipio)"
            ws.Cells("P1").Value = "Número de Identificación Tributaria (NIT)"
            ws.Cells("Q1").Value = "Número de afiliación IGSS"
            ws.Cells("R1").Value = "Sexo"
            ws.Cells("S1").Value = "Fecha de nacimiento"
            ws.Cells("T1").Value = "Nivel académico más alto alcanzado"
            ws.Cells("U1").Value = "Titulo o diploma (profesión)"
            ws.Cells("V1").Value = "Pueblo de pertenencia"
            ws.Cells("W1").Value = "Comunidad Lingüística"
            ws.Cells("X1").Value = "Cantidad de hijos"
            ws.Cells("Y1").Value = "Temporalidad del contrato"
            ws.Cells("Z1").Value = "Tipo de contrato"
            ws.Cells("AA1").Value = "Fecha de inicio de labores"
            ws.Cells("AB1").Value = "Fecha  de reinicio de labores"
            ws.Cells("AC1").Value = "Fecha de finalización de labores"
            ws.Cells("AD1").Value = "Ocupación (puesto)"
            ws.Cells("AE1").Value = "Jornada de trabajo"
            ws.Cells("AF1").Value = "Días laborados en el año"
            ws.Cells("AG1").Value = "Salario mensual nominal"
            ws.Cells("AH1").Value = "Salario anual nominal"
            ws.Cells("AI1").Value = "Bonificación Decreto 78-89 (Q.250.00)"
            ws.Cells("AJ1").Value = "Total horas extras anuales"
            ws.Cells("AK1").Value = "Valor de la hora extra"
            ws.Cells("AL1").Value = "Monto Aguinaldo Decreto 76-78"
            ws.Cells("AM1").Value = "Monto Bono 14 Decreto 42-92"
            ws.Cells("AN1").Value = "Retribución por comisiones"
            ws.Cells("AO1").Value = "Viáticos"
            ws.Cells("AP1").Value = "Bonificaciones adicionales"
            ws.Cells("AQ1").Value = "Retribución por vacaciones"
            ws.Cells("AR1").Value = "Retribución por indemnización (Artículo 82 Código de Trabajo)"
            ws.Cells("AS1").Value = "Sucursal"

            ' The resource query text has the year substituted into its {0} placeholder as an
            ' integer. Its result columns are read by ordinal 0 to 43, so adding or reordering
            ' columns in the query shifts every cell below.
            Dim reader = Dal.Pg.Query.reader(String.Format(My.Resources.qry_informe_empleador, nz_integer(cbbAño.SelectedValue)))
            ' i is the next sheet row to write, and after the loop it is one past the last data
            ' row.
            Dim i As Integer = 2

            ' The Finally block closes the reader even if writing a cell throws, before the
            ' exception reaches the outer Catch.
            Try
            While reader.Read
                ws.Cells(String.Format("A{0}", i)).Value = nz_integer(reader.GetValue(0))
                ws.Cells(String.Format("B{0}", i)).Value = nz_string(reader.GetValue(1))
                ws.Cells(String.Format("C{0}", i)).Value = nz_string(reader.GetValue(2))
                ws.Cells(String.Format("D{0}", i)).Value = nz_string(reader.GetValue(3))
                ws.Cells(String.Format("E{0}", i)).Value = nz_string(reader.GetValue(4))
                ws.Cells(String.Format("F{0}", i)).Value = nz_string(reader.GetValue(5))
                ws.Cells(String.Format("G{0}", i)).Value = nz_string(reader.GetValue(6))
                ws.Cells(String.Format("H{0}", i)).Value = nz_string(reader.GetValue(7))
                ws.Cells(String.Format("I{0}", i)).Value = nz_integer(reader.GetValue(8))
                ws.Cells(String.Format("J{0}", i)).Value = nz_integer(reader.GetValue(9))
                ws.Cells(String.Format("K{0}", i)).Value = nz_integer(reader.GetValue(10))
                ws.Cells(String.Format("L{0}", i)).Value = nz_string(reader.GetValue(11))
                ws.Cells(String.Format("M{0}", i)).Value = nz_string(reader.GetValue(12))
                ws.Cells(String.Format("N{0}", i)).Value = nz_string(reader.GetValue(13))
                ' Ordinals 14, 18, 22 and 28 are checked for DBNull, so a null leaves the cell
                ' blank instead of receiving whatever the nz_ helper yields for null.
                If Not IsDBNull(reader.GetValue(14)) Then
                    ws.Cells(String.Format("O{0}", i)).Value = nz_integer(reader.GetValue(14))
                End If
                ws.Cells(String.Format("P{0}", i)).Value = nz_string(reader.GetValue(15))
                ws.Cells(String.Format("Q{0}", i)).Value = nz_string(reader.GetValue(16))
                ws.Cells(String.Format("R{0}", i)).Value = nz_integer(reader.GetValue(17))
                If Not IsDBNull(reader.GetValue(18)) Then
                    ws.Cells(String.Format("S{0}", i)).Value = nz_date(reader.GetValue(18))
                End If
                ws.Cells(String.Format("T{0}", i)).Value = nz_integer(reader.GetValue(19))
                ws.Cells(String.Format("U{0}", i)).Value = nz_string(reader.GetValue(20))
                ws.Cells(String.Format("V{0}", i)).Value = nz_integer(reader.GetValue(21))
                If Not IsDBNull(reader.GetValue(22)) Then
                    ws.Cells(String.Format("W{0}", i)).Value = nz_integer(reader.GetValue(22))
                End If
                ' Column X is always written empty, and reader ordinal 23 is never read; skipping
                ' it keeps the ordinal-to-column mapping aligned.
                ws.Cells(String.Format("X{0}", i)).Value = Nothing
                ws.Cells(String.Format("Y{0}", i)).Value = nz_integer(reader.GetValue(24))
                ws.Cells(String.Format("Z{0}", i)).Value = nz_integer(reader.GetValue(25))
                ws.Cells(String.Format("AA{0}", i)).Value = nz_date(reader.GetValue(26))
                ' Column AB is likewise left empty, and ordinal 27 is skipped for the same
                ' alignment.
                ws.Cells(String.Format("AB{0}", i)).Value = Nothing
                If Not IsDBNull(reader.GetValue(28)) Then
                    ws.Cells(String.Format("AC{0}", i)).Value = nz_date(reader.GetValue(28))
                End If
                ws.Cells(String.Format("AD{0}", i)).Value = nz_integer(reader.GetValue(29))
                ws.Cells(String.Format("AE{0}", i)).Value = nz_integer(reader.GetValue(30))
                ws.Cells(String.Format("AF{0}", i)).Value = nz_integer(reader.GetValue(31))
                ws.Cells(String.Format("AG{0}", i)).Value = nz_decimal(reader.GetValue(32))
                ws.Cells(String.Format("AH{0}", i)).Value = nz_decimal(reader.GetValue(33))
                ws.Cells(String.Format("AI{0}", i)).Value = nz_decimal(reader.GetValue(34))
                ws.Cells(String.Format("AJ{0}", i)).Value = nz_decimal(reader.GetValue(35))
                ws.Cells(String.Format("AK{0}", i)).Value = nz_decimal(reader.GetValue(36))
                ws.Cells(String.Format("AL{0}", i)).Value = nz_decimal(reader.GetValue(37))
                ws.Cells(String.Format("AM{0}", i)).Value = nz_decimal(reader.GetValue(38))
                ws.Cells(String.Format("AN{0}", i)).Value = nz_decimal(reader.GetValue(39))
                ws.Cells(String.Format("AO{0}", i)).Value = nz_decimal(reader.GetValue(40))
                ws.Cells(String.Format("AP{0}", i)).Value = nz_decimal(reader.GetValue(41))
                ws.Cells(String.Format("AQ{0}", i)).Value = nz_decimal(reader.GetValue(42))
                ws.Cells(String.Format("AR{0}", i)).Value = nz_decimal(reader.GetValue(43))
                ' Sucursal (AS) is always empty, so no ordinal beyond 43 is read.
                ws.Cells(String.Format("AS{0}", i)).Value = Nothing

                i = i + 1
            End While
            Finally
                reader.Close()
            End Try
            ' Each format range runs from row 2 to i, one row past the data. For example, with
            ' three employees, rows 2–4 hold data, i ends at 5, and the range is S2:S5. With no
            ' rows, it is just S2:S2.
            ws.Cells(String.Format("S2:S{0}", i)).Style.Numberformat.Format = "dd/MM/yyyy"
            ws.Cells(String.Format("AA2:AA{0}", i)).Style.Numberformat.Format = "dd/MM/yyyy"
            ws.Cells(String.Format("AC2:AC{0}", i)).Style.Numberformat.Format = "dd/MM/yyyy"

            ws = Nothing
            ep.SaveAs(New IO.FileInfo(filename))

            ' UseShellExecute must be True to open a document file through its associated
            ' application, since Process.Start cannot launch a .xlsx file directly otherwise.
            Dim startInfo As New ProcessStartInfo() With {.FileName = filename, .UseShellExecute = True}
            Process.Start(startInfo)
            End Using
        Catch ex As Exception
            ' Failures in the query, the cell writes, saving or opening the file all end up here
            ' and are reported with only the exception message.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
End Namespace
