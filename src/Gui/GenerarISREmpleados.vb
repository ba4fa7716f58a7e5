' Exports employee income-tax data for a chosen year and month to an .xls file, in one of two
' layouts fixed when the form is built. The constructor stores the chosen Tipo, titles the window,
' fills the month combo and defaults year and month from the server's date. The Generar button
' dispatches on the stored Tipo to proyeccion or retenciones. Each of those checks the year, reads
' rows from a database function and maps them into a DataTable with fixed column headers. It then
' asks for a file name, exports the table and opens the file.
Imports DORSANIA.Dal.Pg
Imports Npgsql
Imports DORSANIA.General.Controles

Namespace Gui
Public Class GenerarISREmpleados

    ''' <summary>
    ''' Selects which report the form produces; it is chosen once, through the constructor.
    ''' </summary>
    Public Enum Tipo
        Proyeccion
        Retenciones
    End Enum

    ''' <summary>
    ''' Set only in the constructor and read by the title switch and by btnGenerar_Click, so one
    ''' form instance always produces the same report.
    ''' </summary>
    Dim m_tipo As Tipo

    Sub New(ByVal tipo As Tipo)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        m_tipo = tipo

        ' Any other value falls through to the empty Case Else, which keeps the designer's title.
        Select Case m_tipo
            Case Tipo.Proyeccion
                Me.Text = "Proyección de ISR"
            Case Tipo.Retenciones
                Me.Text = "Retenciones por pago"
            Case Else

        End Select

        Me.Icon = My.Resources.clientes

        '------------------------------------------
        'llenar cbbMes
        '------------------------------------------

        Dim dtMes As DataTable = New DataTable()
        ' The id column holds the month number 1 to 12, so SelectedValue can be set from, and read
        ' back as, a month number.
        dtMes.Columns.Add("id", Type.GetType("System.Int32"))
        dtMes.Columns.Add("nombre", Type.GetType("System.String"))
        With dtMes.Rows
            .Add(1, "Enero")
            .Add(2, "Febrero")
            .Add(3, "Marzo")
            .Add(4, "Abril")
            .Add(5, "Mayo")
            .Add(6, "Junio")
            .Add(7, "Julio")
            .Add(8, "Agosto")
            .Add(9, "Septiembre")
            .Add(10, "Octubre")
            .Add(11, "Noviembre")
            .Add(12, "Diciembre")
        End With

        With cbbMes
            .DataSource = dtMes
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        ' The defaults come from the server's date rather than the local clock. Because
        ' ValueMember is id, setting SelectedValue to 7 selects "Julio".
        Me.txtAño.Numero = DORSANIA.Dal.Pg.Servidor.fecha().Year
        Me.cbbMes.SelectedValue = DORSANIA.Dal.Pg.Servidor.fecha().Month

    End Sub

    ''' <summary>
    ''' Builds the annual projection sheet with 41 columns. The query fills columns 0–5 and 36–40,
    ''' and the other-employer and ex-employer columns 6–35 stay DBNull.
    ''' </summary>
    Private Sub proyeccion()

        Dim dt As DataTable = New DataTable()
        dt.TableName = "Cargaproyeccionesyactualización"
        With dt.Columns
            .Add("NIT Empleado (sin guión)")
            .Add("Nombre del Empleado")
            .Add("Fecha de Alta (inicio de labores)", Type.GetType("System.DateTime"))
            .Add("Renta Patrono Actual (Renta percibida con el agente retenedor)", Type.GetType("System.Decimal"))
            .Add("Bono Anual de Trabajadores (14 Renta percibida con el agente retenedor)", Type.GetType("System.Decimal"))
            .Add("Aguinaldo (Renta percibida con el agente retenedor)", Type.GetType("System.Decimal"))
            .Add("NIT Otro Patrono 1 (sin guión)")
            .Add("Renta Otro Patrono 1")
            .Add("Retencion Otro Patrono 1")
            .Add("NIT Otro Patrono 2 (sin guión)")
            .Add("Renta Otro Patrono 2")
            .Add("Retencion Otro Patrono 2")
            .Add("NIT Otro Patrono 3 (sin guión)")
            .Add("Renta Otro Patrono 3")
            .Add("Retencion Otro Patrono 3")
            .Add("NIT Otro Patrono 4 (sin guión)")
            .Add("Renta Otro Patrono 4")
            .Add("Retencion Otro Patrono 4")
            .Add("NIT Otro Patrono 5 (sin guión)")
            .Add("Renta Otro Patrono 5")
            .Add("Retencion Otro Patrono 5")
            .Add("NIT ex patrono 1 (sin guión)")
            .Add("Renta Ex Patrono 1")
            .Add("Retencion Ex Patrono 1")
            .Add("NIT Ex Patrono 2 (sin guión)")
            .Add("Renta Ex Patrono 2")
            .Add("Retencion Ex Patrono 2")
            .Add("NIT Ex Patrono 3 (sin guión)")
            .Add("Renta Ex Patrono 3")
            .Add("Retencion Ex Patrono 3")
            .Add("NIT Ex Patrono 4 (sin guión)")
            .Add("Renta Ex Patrono 4")
            .Add("Retencion Ex Patrono 4")
            .Add("NIT Ex Patrono 5 (sin guión)")
            .Add("Renta Ex Patrono 5")
            .Add("Retencion Ex Patrono 5")
            .Add("Otros Ingresos Gravados", Type.GetType("System.Decimal"))
            .Add("Aguinaldo (Renta exentas con el agente retenedor)", Type.GetType("System.Decimal"))
            .Add("Bono Anual de Trabajadores (14 Renta exentas con el agente retenedor)", Type.GetType("System.Decimal"))
            .Add("Cuotas IGSS  y Otros Planes de Seguridad Social", Type.GetType("System.Decimal"))
            .Add("Fecha de actualización de Renta", Type.GetType("System.DateTime"))
        End With

        Dim strsql As String = "SELECT nit_empleado, nombre_empleado, fecha_alta, ingresos, bono14, aguinaldo, otros_ingresos, cuotas_igss, fecha_actualizacion FROM proyeccion_anual_isr_empleados({0}, {1}, {2}, {3})"

        Dim año As Integer = txtAño.Numero
        ' Accepted years span eleven values around the server year. With server year Y, minAño is
        ' Y-5 and maxAño is Y+5, both inclusive. Any other year aborts before querying and returns
        ' focus to the year box.
        Dim minAño As Integer = Servidor.fecha().Year - 5
        Dim maxAño As Integer = minAño + 10

        If año < minAño Or año > maxAño Then
            MessageBox.Show(String.Format("El año debe ser entre {0} y {1}", minAño, maxAño), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtAño.Focus()
            txtAño.SelectAll()
            Return
        End If

        Dim mes As Integer = nz_integer(cbbMes.SelectedValue)

        Dim minVal As Decimal
        Dim maxVacacionIgss As Decimal

        ' The values 250 and 0.0483 are passed to the database function as its third and fourth
        ' arguments, after year and month.
        minVal = New Decimal(250)

        maxVacacionIgss = 0.0483D

        ' The reader is disposed at the end of the Using block, before the save dialog opens.
        Using reader As NpgsqlDataReader = Query.reader(String.Format(strsql, fix(año, True, False), fix(mes, True, False), fix(minVal, True, False), fix(maxVacacionIgss, True, False)))

            While reader.Read

                Dim row As DataRow = dt.NewRow

                row(0) = nz_string(reader.GetValue(0))
                row(1) = nz_string(reader.GetValue(1))
                row(2) = nz_date(reader.GetValue(2))
                row(3) = nz_decimal(reader.GetValue(3))
                row(4) = nz_decimal(reader.GetValue(4))
                row(5) = nz_decimal(reader.GetValue(5))

                ' Column 36 is "Otros Ingresos Gravados". Columns 37 and 38 are the exempt
                ' aguinaldo and Bono 14 columns, filled from the same reader fields 5 and 4
                ' already written to columns 5 and 4. Each amount therefore appears both as
                ' received and as exempt.
                row(36) = nz_decimal(reader.GetValue(6))
                row(37) = nz_decimal(reader.GetValue(5))
                row(38) = nz_decimal(reader.GetValue(4))
                row(39) = nz_decimal(reader.GetValue(7))

                ' Column 40, the last one, holds the renta update date taken from the ninth
                ' selected field.
                row(40) = nz_date(reader.GetValue(8))

                dt.Rows.Add(row)

            End While


        End Using

        ' The format {1:00} zero-pads the month, so month 3 gives a suggested name ending in
        ' "-03.xls".
        Dim arch As String = Dialogos.xls("Exportar archivo...", String.Format("Proyección Anual ISR Empleados {0}-{1:00}.xls", año, mes))

        ' A cancelled dialog leaves arch empty, and the rows already read are dropped without
        ' writing anything.
        If Not String.IsNullOrEmpty(arch) Then
            With New ExportarExcel(arch, dt, True)
                .exportarXls()
            End With

            Try
                ' Shell execution opens the file with whatever program is associated with .xls. If
                ' that fails, the file is still written and only the error message is shown.
                System.Diagnostics.Process.Start(New ProcessStartInfo() With {.FileName = arch, .UseShellExecute = True})
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Builds the per-payment withholding sheet. It follows the same year check, query, export and
    ''' open sequence as proyeccion. Its four columns map one to one onto the four selected fields,
    ''' and only year and month are passed to the function.
    ''' </summary>
    Private Sub retenciones()

        Dim dt As DataTable = New DataTable()
        dt.TableName = "Retención por pago"
        With dt.Columns
            .Add("NIT empleado")
            .Add("Base Gravada o Pagada", Type.GetType("System.Decimal"))
            .Add("Retencion por pago", Type.GetType("System.Decimal"))
            .Add("Fecha de retencion", Type.GetType("System.DateTime"))
        End With

        Dim strsql As String = "SELECT nit_empleado, base_gravada, retenido, fecha_retencion FROM retenciones_isr_empleados({0}, {1})"

        Dim año As Integer = txtAño.Numero
        Dim minAño As Integer = Servidor.fecha().Year - 5
        Dim maxAño As Integer = minAño + 10

        ' Same eleven-year window as in proyeccion, recomputed from the server date on each click.
        If año < minAño Or año > maxAño Then
            MessageBox.Show(String.Format("El año debe ser entre {0} y {1}", minAño, maxAño), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtAño.Focus()
            txtAño.SelectAll()
            Return
        End If

        Dim mes As Integer = nz_integer(cbbMes.SelectedValue)

        Using reader As NpgsqlDataReader = Query.reader(String.Format(strsql, fix(año, True, False), fix(mes, True, False)))

            While reader.Read

                Dim row As DataRow = dt.NewRow

                row(0) = nz_string(reader.GetValue(0))
                row(1) = nz_decimal(reader.GetValue(1))
                row(2) = nz_decimal(reader.GetValue(2))
                row(3) = nz_date(reader.GetValue(3))

                dt.Rows.Add(row)

            End While


        End Using

        ' Uses the same zero-padded naming as the projection export, so month 11 gives a name
        ' ending in "-11.xls".
        Dim arch As String = Dialogos.xls("Exportar archivo...", String.Format("Retenciones por pago ISR Empleados {0}-{1:00}.xls", año, mes))

        If Not String.IsNullOrEmpty(arch) Then
            With New ExportarExcel(arch, dt, True)
                .exportarXls()
            End With

            Try
                System.Diagnostics.Process.Start(New ProcessStartInfo() With {.FileName = arch, .UseShellExecute = True})
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Only the two Tipo values are handled; with no Case Else, any other m_tipo makes the button
    ''' do nothing.
    ''' </summary>
    Private Sub btnGenerar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerar.Click

        Select Case m_tipo
            Case Tipo.Proyeccion
                proyeccion()
            Case Tipo.Retenciones
                retenciones()
        End Select

    End Sub

End Class
End Namespace
