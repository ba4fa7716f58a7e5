''' <summary>
''' The IGSS monthly payroll file (planilla electrónica) that GenerarArchivoIGSS writes: a first
''' line with the employer and the month, then the sections [centros], [tiposplanilla],
''' [liquidaciones], [empleados], [suspendidos], [licencias], [juramento] and [finplanilla], one
''' record a line with its fields separated by "|". The employees come from the rows of the
''' screen's grid, the suspensions and leaves from the two tables.
''' </summary>
Public Class IGSS
    ''' <summary>
    ''' All fields are strings, set by the caller before TransformText and written unchanged except
    ''' that "|" becomes a space and Nothing becomes empty.
    ''' </summary>
    Public Property desde As String
    Public Property hasta As String
    Public Property version As String
    Public Property emision As String
    Public Property codigoPatronal As String
    Public Property mesPlanilla As String
    Public Property añoPlanilla As String
    Public Property nombrePatrono As String
    Public Property nitPatrono As String
    Public Property emailPatrono As String
    Public Property esPrueba As String
    Public Property nombreCentro As String
    Public Property direccionCentro As String
    Public Property nombreContacto As String
    Public Property telefonoContacto As String
    Public Property faxContacto As String
    Public Property emailContacto As String
    Public Property codigoDepartamento As String
    Public Property codigoMunicipio As String
    Public Property codigoActividad As String
    Public Property tipoAfiliados As String
    Public Property clasePlanilla As String

    ''' <summary>
    ''' The grid's row collection is kept by reference, so the employees are read as the grid stands
    ''' when TransformText runs, not when the object is built.
    ''' </summary>
    Private ReadOnly empleados As DataGridViewRowCollection
    Private ReadOnly suspensiones As DataTable
    Private ReadOnly licencias As DataTable

    Public Sub New(empleados As DataGridViewRowCollection, suspensiones As DataTable, licencias As DataTable)
        Me.empleados = empleados
        Me.suspensiones = suspensiones
        Me.licencias = licencias
    End Sub

    Public Function TransformText() As String
        Dim t As New StringBuilder
        ' The header line comes first, before any section marker, with the employer and month
        ' fields in this order.
        linea(t, version, emision, codigoPatronal, mesPlanilla, añoPlanilla, nombrePatrono, nitPatrono, emailPatrono, esPrueba)
        t.AppendLine("[centros]")
        linea(t, "1", nombreCentro, direccionCentro, codigoDepartamento, codigoMunicipio, nombreContacto, telefonoContacto, faxContacto, emailContacto, codigoActividad)
        t.AppendLine("[tiposplanilla]")
        linea(t, "1", "Planilla mensual", tipoAfiliados, "M", clasePlanilla)
        t.AppendLine("[liquidaciones]")
        linea(t, "1", "1", desde, hasta, clasePlanilla, "")
        t.AppendLine("[empleados]")
        For Each fila As DataGridViewRow In empleados
            ' The grid's placeholder row for new entries is skipped.
            If fila.IsNewRow Then Continue For
            ' Text cells become empty when null and have "|" replaced. Amounts use monto and dates
            ' use fecha, so an employee with no leaving date gets an empty field in that position.
            linea(t, celda(fila, "afiliacion"), celda(fila, "primerNombre"), celda(fila, "segundoNombre"),
                  celda(fila, "primerApellido"), celda(fila, "segundoApellido"), celda(fila, "apellidoCasada"),
                  monto(fila.Cells("sueldo").Value), fecha(fila.Cells("alta").Value), fecha(fila.Cells("baja").Value),
                  "1", celda(fila, "codigoOcupacion"), celda(fila, "temporal"), celda(fila, "tipo_salario"),
                  celda(fila, "tiempo_contrato"), monto(fila.Cells("deducciones").Value))
        Next
        t.AppendLine("[suspendidos]")
        For Each r As DataRow In suspensiones.Rows
            ' Suspensions and leaves share one record layout through ausencia, so both tables must
            ' carry the same column names.
            ausencia(t, r)
        Next
        t.AppendLine("[licencias]")
        For Each r As DataRow In licencias.Rows
            ausencia(t, r)
        Next
        t.AppendLine("[juramento]")
        t.AppendLine("BAJO MI EXCLUSIVA Y ABSOLUTA RESPONSABILIDAD, DECLARO QUE LA INFORMACION QUE AQUI CONSIGNO ES FIDEDIGNA, REAL Y ESTA SUJETA A LAS RESPONSABILIDADES QUE LAS LEYES IMPONEN.")
        t.AppendLine("[finplanilla]")
        Return t.ToString
    End Function

    Private Sub ausencia(t As StringBuilder, r As DataRow)
        linea(t, "1", Utilidades.nz_string(r("afiliacion")), Utilidades.nz_string(r("primer_nombre")),
              Utilidades.nz_string(r("segundo_nombre")), Utilidades.nz_string(r("primer_apellido")),
              Utilidades.nz_string(r("segundo_apellido")), Utilidades.nz_string(r("apellido_casada")),
              fecha(r("desde")), fecha(r("hasta")))
    End Sub

    Private Shared Function celda(fila As DataGridViewRow, nombre As String) As String
        Return Utilidades.nz_string(fila.Cells(nombre).Value).Replace("|", " ")
    End Function

    Private Shared Function monto(valor As Object) As String
        ' The invariant culture with "0.00" always gives two decimals, a "." point and no
        ' thousands separator: 3500.5 becomes "3500.50" whatever the machine's culture.
        Return Utilidades.nz_decimal(valor).ToString("0.00", Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Function fecha(valor As Object) As String
        ' Nothing or DBNull give an empty field; any other value is written as dd/MM/yyyy.
        If IsNothing(valor) OrElse IsDBNull(valor) Then Return ""
        Return Convert.ToDateTime(valor).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Sub linea(t As StringBuilder, ParamArray campos() As String)
        ' Nothing becomes an empty field and "|" a space, so each record keeps its field count:
        ' ("1", "a|b", Nothing) is written as "1|a b|".
        t.AppendLine(String.Join("|", campos.Select(Function(c) If(c, "").Replace("|", " "))))
    End Sub
End Class
