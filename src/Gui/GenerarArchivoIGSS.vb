' Windows form that lets the user pick a payroll month, loads per-employee payroll lines for that
' month into a grid, and writes a text file from the IGSS template. The constructor sets the
' defaults. The emission date comes from the server, and the month and year default to the month
' before it. btnLlenar_Click fills the grid. btnGenerar_Click reuses the rows already in the grid
' but queries suspensions and leaves again for the month selected at that moment, so the grid
' should be filled for the same month before generating. Company settings on Sesion.empresa supply
' the header fields, and edits to the version are saved back to that record.
Imports System.IO
Imports DORSANIA.General

Namespace Gui
Public Class GenerarArchivoIGSS
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Icon = My.Resources.clientes
        txtVersion.Text = Sesion.empresa.igss_version
        ' The emission date is taken from the database server's clock, not the local machine's.
        txtEmision.Fecha = Dal.Pg.Servidor.fecha

        ' In-memory list of months 1–12 with Spanish names, so the combo shows the name while
        ' SelectedValue yields the integer month number.
        Dim t As DataTable = New DataTable
        t.Columns.Add("id", Type.GetType("System.Int32"))
        t.Columns.Add("nombre", Type.GetType("System.String"))
        With t.Rows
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
            .DataSource = t
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        ' Month and year each come from AddMonths(-1), so an emission date in January selects
        ' month 12 of the previous year rather than month 0.
        cbbMes.SelectedValue = txtEmision.Fecha.AddMonths(-1).Month
        txtAño.Numero = txtEmision.Fecha.AddMonths(-1).Year

        ' Turning off automatic columns means only the 19 columns defined below appear, and each
        ' DataPropertyName must match a column name returned by the payroll query or that column
        ' stays empty.
        With dgvLineas
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() {
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn
            })

            ' Name and DataPropertyName differ. DataPropertyName binds to the query column, while
            ' Name is the key for addressing cells in the rows that btnGenerar_Click passes to the
            ' template.
            .Columns(0).Name = "afiliacion"
            .Columns(0).DataPropertyName = "afiliacion"
            .Columns(0).HeaderText = "Código Afiliación"

            .Columns(1).Name = "primerNombre"
            .Columns(1).DataPropertyName = "primer_nombre"
            .Columns(1).HeaderText = "Primer Nombre"

            .Columns(2).Name = "segundoNombre"
            .Columns(2).DataPropertyName = "segundo_nombre"
            .Columns(2).HeaderText = "Segundo Nombre"

            .Columns(3).Name = "primerApellido"
            .Columns(3).DataPropertyName = "primer_apellido"
            .Columns(3).HeaderText = "Primer Apellido"

            .Columns(4).Name = "segundoApellido"
            .Columns(4).DataPropertyName = "segundo_apellido"
            .Columns(4).HeaderText = "Segundo Apellido"

            .Columns(5).Name = "apellidoCasada"
            .Columns(5).DataPropertyName = "apellido_casada"
            .Columns(5).HeaderText = "Apellido de Casada"

            .Columns(6).Name = "sueldo"
            .Columns(6).DataPropertyName = "sueldo"
            .Columns(6).HeaderText = "Sueldo"
            ' The money format only changes how the value is displayed; the bound value keeps its
            ' full precision.
            .Columns(6).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(7).Name = "alta"
            .Columns(7).DataPropertyName = "alta"
            .Columns(7).HeaderText = "Fecha Alta"
            ' Dates are displayed day/month/year, the same pattern used for the date strings put
            ' into the template.
            .Columns(7).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(8).Name = "baja"
            .Columns(8).DataPropertyName = "baja"
            .Columns(8).HeaderText = "Fecha Baja"
            .Columns(8).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(9).Name = "codigoOcupacion"
            .Columns(9).DataPropertyName = "codigo_ocupacion"
            .Columns(9).HeaderText = "Código de Ocupación"

            .Columns(10).Name = "temporal"
            .Columns(10).DataPropertyName = "temporal"
            .Columns(10).HeaderText = "Condición Laboral"

            .Columns(11).Name = "tipo_salario"
            .Columns(11).DataPropertyName = "tipo_salario"
            .Columns(11).HeaderText = "Tipo de Salario"

            .Columns(12).Name = "tiempo_contrato"
            .Columns(12).DataPropertyName = "tiempo_contrato"
            .Columns(12).HeaderText = "Tiempo de Contrato"

            .Columns(13).Name = "deducciones"
            .Columns(13).DataPropertyName = "deducciones"
            .Columns(13).HeaderText = "Deducciones"
            .Columns(13).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(14).Name = "igss"
            .Columns(14).DataPropertyName = "igss"
            .Columns(14).HeaderText = "IGSS"
            .Columns(14).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(15).Name = "patronal"
            .Columns(15).DataPropertyName = "patronal"
            .Columns(15).HeaderText = "Patronal"
            .Columns(15).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(15).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(16).Name = "irtra"
            .Columns(16).DataPropertyName = "irtra"
            .Columns(16).HeaderText = "IRTRA"
            .Columns(16).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(16).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(17).Name = "intecap"
            .Columns(17).DataPropertyName = "intecap"
            .Columns(17).HeaderText = "INTECAP"
            .Columns(17).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(17).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(18).Name = "total"
            .Columns(18).DataPropertyName = "total"
            .Columns(18).HeaderText = "Total"
            .Columns(18).DefaultCellStyle.Format = Constantes.FMoneda
            ' Only the last column also right-aligns its header. Fill lets it absorb the remaining
            ' grid width, and it never drops below 120 pixels.
            .Columns(18).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(18).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(18).MinimumWidth = 120
            .Columns(18).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

    ''' <summary>
    ''' Validating a new emission date overwrites any month and year the user picked by hand with
    ''' the month before the new date.
    ''' </summary>
    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        cbbMes.SelectedValue = txtEmision.Fecha.AddMonths(-1).Month
        txtAño.Numero = txtEmision.Fecha.AddMonths(-1).Year
    End Sub

    ''' <summary>
    ''' The company record is saved on every text change, so each keystroke in the box triggers its
    ''' own update call.
    ''' </summary>
    Private Sub txtVersion_TextChanged(sender As Object, e As EventArgs) Handles txtVersion.TextChanged
        Sesion.empresa.igss_version = txtVersion.Text.Trim
        Sesion.empresa.update()
    End Sub

    Private Sub btnLlenar_Click(sender As Object, e As EventArgs) Handles btnLlenar.Click
        ' SelectedValue is an Object holding the month id and is converted implicitly to Integer,
        ' giving the first day of the chosen month.
        Dim desde = New DateTime(txtAño.Numero, cbbMes.SelectedValue, 1)
        ' ultimo_dia_mes takes month first and year second, the reverse of the DateTime
        ' constructor above.
        Dim hasta = Utilidades.ultimo_dia_mes(cbbMes.SelectedValue, txtAño.Numero)

        ' Clearing DataSource before assigning a new table drops the previous binding, so rows
        ' from an earlier month are not kept.
        dgvLineas.SuspendLayout()
        dgvLineas.DataSource = Nothing
        ' The query text is a resource string with two placeholders, filled with the start and end
        ' dates after both pass through Utilidades.fix with the same flags.
        dgvLineas.DataSource = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_planilla_igss, Utilidades.fix(desde, True, False), Utilidades.fix(hasta, True, False)), "tabla")
        dgvLineas.ResumeLayout()
    End Sub

    Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        ' The range is recomputed from the current selection, not from the month that was loaded
        ' into the grid.
        Dim desde = New DateTime(txtAño.Numero, cbbMes.SelectedValue, 1)
        Dim hasta = Utilidades.ultimo_dia_mes(cbbMes.SelectedValue, txtAño.Numero)

        ' Suspensions and leaves for the same range are fetched as separate tables and handed to
        ' the template alongside the grid rows.
        Dim suspensiones = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_suspensiones_igss, Utilidades.fix(desde, True, False), Utilidades.fix(hasta, True, False)), "tabla")
        Dim licencias = Dal.Pg.Query.tabla(String.Format(My.Resources.qry_licencias_igss, Utilidades.fix(desde, True, False), Utilidades.fix(hasta, True, False)), "tabla")

        ' The template receives the live grid rows, so the file reflects whatever the grid
        ' currently shows.
        Dim template As IGSS = New IGSS(dgvLineas.Rows, suspensiones, licencias)

        With template
            .desde = desde.ToString("dd/MM/yyyy")
            .hasta = hasta.ToString("dd/MM/yyyy")
            .version = txtVersion.Text
            .emision = txtEmision.Fecha.ToString("dd/MM/yyyy")
            .codigoPatronal = Sesion.empresa.patronal
            .mesPlanilla = cbbMes.SelectedValue.ToString
            .añoPlanilla = txtAño.Numero.ToString
            .nombrePatrono = Sesion.empresa.nombre
            ' Hyphens are removed from the tax number before it is placed in the file.
            .nitPatrono = Sesion.empresa.nit.Replace("-", "")
            .emailPatrono = Sesion.empresa.igss_email_patrono
            ' The test flag is fixed at "0" and the payroll class at "N". Neither can be changed
            ' from this form.
            .esPrueba = "0"
            .nombreCentro = Sesion.empresa.igss_nombre_centro
            .direccionCentro = Sesion.empresa.igss_direccion_centro
            .nombreContacto = Sesion.empresa.igss_nombre_contacto
            .telefonoContacto = Sesion.empresa.igss_telefono_contacto
            .faxContacto = Sesion.empresa.igss_fax_contacto
            .emailContacto = Sesion.empresa.igss_email_contacto
            .codigoDepartamento = Sesion.empresa.igss_departamento.ToString
            .codigoMunicipio = Sesion.empresa.igss_municipio.ToString
            .codigoActividad = Sesion.empresa.igss_actividad_economica
            ' The boolean company setting becomes a one-letter code: "C" when affiliates are
            ' covered by IVS, otherwise "S".
            If Sesion.empresa.igss_afiliados_con_ivs Then
                .tipoAfiliados = "C"
            Else
                .tipoAfiliados = "S"
            End If
            .clasePlanilla = "N"
        End With

        ' The whole file is rendered into memory before the user is asked for a file name.
        Dim output As String = template.TransformText

        Dim escritor As StreamWriter = Nothing
        ' The target path comes from a dialog helper. The StreamWriter below is created with that
        ' path as returned.
        Dim archivo As String = Controles.Dialogos.get_texto("Seleccione el nombre del archivo a exportar...")

        ' There is no Catch, so a write error still reaches the caller. Finally releases the file
        ' handle in that case, and closing again after a successful Close has no further effect.
        Try
            escritor = New StreamWriter(archivo)
            escritor.Write(output)
            escritor.Close()

            MessageBox.Show("Archivo generado con éxito.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' UseShellExecute set to True opens the generated file in the program associated with
            ' its extension.
            Dim inicio As New ProcessStartInfo
            inicio.FileName = archivo
            inicio.UseShellExecute = True
            Process.Start(inicio)
        Finally
            If escritor IsNot Nothing Then escritor.Close()
        End Try
    End Sub
End Class
End Namespace
