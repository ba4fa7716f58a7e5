' Builds the accounting reports as DataTables by filling placeholders in SQL text, mostly taken
' from My.Resources, with values formatted by Utilidades.fix, then running it through
' Dal.Pg.Query.tabla. Most report functions share one signature: selected categories, start date,
' end date and selected ids. Each one that filters by scenario takes the scenario from the first
' selected category via elegirEscenario. The scenario lists come from the distinct non-null
' escenario values of polizas; the report list adds SIN_ESCENARIO as its first entry, and
' elegirEscenario turns that entry back into an empty scenario. Most reports come in pairs whose
' fiscal variant differs only by a flag or a separate query resource.
Option Strict On
Public Class ReportesContables
  ''' <summary>
  ''' Sentinel shown as the first choice by listaEscenariosReportes; elegirEscenario compares
  ''' against this same constant to map it to an empty scenario.
  ''' </summary>
  Public Const SIN_ESCENARIO As String = "< sin escenario >"


  ''' <summary>
  ''' Reads each distinct non-null scenario in ascending order into an autocomplete collection and
  ''' closes the reader once all rows are read.
  ''' </summary>
  Public Shared Function listaEscenarios() As AutoCompleteStringCollection
    Dim escenarios As New AutoCompleteStringCollection
    Dim rs As Npgsql.NpgsqlDataReader = Dal.Pg.Query.reader("SELECT DISTINCT escenario FROM polizas WHERE escenario IS NOT NULL ORDER BY escenario")
    While rs.Read() = True
      escenarios.Add(Utilidades.nz_string(rs.GetValue(0)))
    End While
    rs.Close()
    Return escenarios
  End Function

  ''' <summary>
  ''' Runs the same query as listaEscenarios, but returns the scenarios as a List(Of String) instead
  ''' of an autocomplete collection.
  ''' </summary>
  Public Shared Function listaEscenariosFiltro() As List(Of String)
    Dim escenarios As New List(Of String)
    Dim rs As Npgsql.NpgsqlDataReader = Dal.Pg.Query.reader("SELECT DISTINCT escenario FROM polizas WHERE escenario IS NOT NULL ORDER BY escenario")
    While rs.Read() = True
      escenarios.Add(Utilidades.nz_string(rs.GetValue(0)))
    End While
    rs.Close()
    Return escenarios
  End Function


  Public Shared Function listaEscenariosReportes() As DataTable
    ' The sentinel is selected as a literal row before the UNION ALL, so it comes first, while the
    ' parenthesized subquery orders the real scenarios. Both parts name their only column id.
    Return Dal.Pg.Query.tabla(String.Format("SELECT {0} AS id UNION ALL (SELECT DISTINCT escenario AS id FROM polizas WHERE escenario IS NOT NULL ORDER BY escenario)", Utilidades.fix(SIN_ESCENARIO, True, False)), "tabla")
  End Function

  ''' <summary>
  ''' Only the first selected category counts. Nothing, an empty list or the SIN_ESCENARIO sentinel
  ''' all give an empty string. For example, {"Real", "Plan"} yields "Real", and {SIN_ESCENARIO}
  ''' yields an empty string, which the queries then receive as the scenario value.
  ''' </summary>
  Private Shared Function elegirEscenario(categorias As List(Of String)) As String
    Dim escenario As String = String.Empty
    If IsNothing(categorias) Then Return escenario

    If categorias.Count > 0 Then escenario = categorias(0)

    If escenario = SIN_ESCENARIO Then escenario = String.Empty
    Return escenario
  End Function

  Public Shared Function balance_saldos(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Called with the end date's year before the query is built. The query itself receives only
    ' the end date and the scenario, so the start date plays no part here.
    CuentaContable.fecha_inicial(al.Year)
    Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_balance_saldos, Utilidades.fix(al, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function balance_saldos_fiscal(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Same order of steps as balance_saldos, but with the fiscal query resource.
    CuentaContable.fecha_inicial(al.Year)
    Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_balance_saldos_fiscal, Utilidades.fix(al, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function balance_general(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Placeholders in order: end date, fiscal flag (False here), scenario, and the two section
    ' captions ACTIVO and PASIVO Y PATRIMONIO.
    Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_balance_general, Utilidades.fix(al, True, False), Utilidades.fix(False, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False), Utilidades.fix("ACTIVO", True, False), Utilidades.fix("PASIVO Y PATRIMONIO", True, False)), "tabla")
  End Function

  Public Shared Function balance_general_fiscal(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Identical to balance_general except that the fiscal flag is True; both read the same query
    ' resource.
    Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_balance_general, Utilidades.fix(al, True, False), Utilidades.fix(True, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False), Utilidades.fix("ACTIVO", True, False), Utilidades.fix("PASIVO Y PATRIMONIO", True, False)), "tabla")
  End Function

  Public Shared Function diario_mayor(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' The first placeholder is the opening date. A start in January is used as-is, so January 15
    ' stays January 15. Any later month is widened to January 1 of the same year, so a start of
    ' May 10 gives January 1. The start date then fills the second and third placeholders, and the
    ' end date fills the fourth.
    If del.Month = 1 Then
      Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_diario_mayor_general, Utilidades.fix(del, True, False), Utilidades.fix(del, True, False), Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), False, False)), "tabla")
    Else
      Dim del0 As New Date(del.Year, 1, 1)

      Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_diario_mayor_general, Utilidades.fix(del0, True, False), Utilidades.fix(del, True, False), Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), False, False)), "tabla")
    End If
  End Function

  Public Shared Function estado_resultados(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Runs the custom report query with the fixed report id ReporteContable.EERR, the date range
    ' and a False fiscal flag; estado_resultados_fiscal passes True instead.
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_reporte_contable_personalizado, Utilidades.fix(ReporteContable.EERR, True, False), Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(False, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function estado_resultados_fiscal(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_reporte_contable_personalizado, Utilidades.fix(ReporteContable.EERR, True, False), Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(True, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function personalizado(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer), idReporte As String) As DataTable
    ' CInt throws on a non-numeric idReporte before any query runs. The loaded report supplies
    ' only its fiscal flag, while the id string itself fills the first placeholder.
    Dim eReporteContable As New ReporteContable(CInt(idReporte))
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_reporte_contable_personalizado, Utilidades.fix(idReporte, True, False), Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(eReporteContable.fiscal, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function impresion_polizas(filas As DataGridViewSelectedRowCollection, index_id As Integer) As DataTable
    Dim ids As New List(Of Integer)
    ' Reads the id from column index_id of each selected grid row; CInt fails on an empty or
    ' non-numeric cell. The collected ids become an IN (...) criterion through build_criterio.
    For Each fila As DataGridViewRow In filas
      ids.Add(CInt(fila.Cells(index_id).Value))
    Next
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_impresion_polizas, DORSANIA.Utilidades.build_criterio(" IN (", ids, ")")), "tabla")
  End Function

  Public Shared Function libro_diario(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Placeholders in order: start date, end date, scenario; the fiscal variant below differs only
    ' in its query resource.
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_libro_diario, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function libro_diario_fiscal(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_libro_diario_fiscal, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function mayor_general(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Calls the database function mayor_general with the start date, end date, a False fiscal flag
    ' and the scenario; the fiscal twin below passes True.
    Return Dal.Pg.Query.tabla(String.Format("SELECT * FROM mayor_general({0}, {1}, {2}, {3})", Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(False, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function mayor_general_fiscal(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    Return Dal.Pg.Query.tabla(String.Format("SELECT * FROM mayor_general({0}, {1}, {2}, {3})", Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(True, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function imprimir_nomenclatura() As DataTable
    Return Dal.Pg.Query.tabla(My.Resources.qry_imprimir_nomenclatura, "tabla")
  End Function

  Public Shared Function libro_diario_detallado(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' seleccion_ids must not be Nothing, because Count is read first. A non-empty list adds an AND
    ' filter on documentos.tipo_documento as the third placeholder. An empty list leaves that
    ' placeholder blank, so every document type is included.
    If seleccion_ids.Count > 0 Then
      Dim criterio_tipo As String = Utilidades.build_criterio(" AND documentos.tipo_documento IN (", seleccion_ids, ") ")
      Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_libro_diario_detallado, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), criterio_tipo, Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
    Else
      Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_libro_diario_detallado, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), "", Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
    End If
  End Function

  Public Shared Function libro_diario_detallado_fiscal(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Same branching as libro_diario_detallado, with the fiscal query resource.
    If seleccion_ids.Count > 0 Then
      Dim criterio_tipo As String = Utilidades.build_criterio(" AND documentos.tipo_documento IN (", seleccion_ids, ") ")
      Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_libro_diario_detallado_fiscal, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), criterio_tipo, Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
    Else
      Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_libro_diario_detallado_fiscal, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), "", Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
    End If
  End Function

  Public Shared Function mayor_general_detallado(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Calls the database function mayor_general_detallado with the non-fiscal flag; the fiscal
    ' variant differs only in passing True.
    Return Dal.Pg.Query.tabla(String.Format("SELECT * FROM mayor_general_detallado({0}, {1}, {2}, {3})", Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(False, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function mayor_general_detallado_fiscal(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    Return Dal.Pg.Query.tabla(String.Format("SELECT * FROM mayor_general_detallado({0}, {1}, {2}, {3})", Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(True, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function libro_diario_resumido(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Document number built from the end date: PM- plus the two-digit month and the two-digit
    ' year. An end date in March of a year ending in 23 gives PM-0323. ToUpper has no effect on
    ' the digits.
    Dim numero As String = "PM-{0}{1}"
    numero = String.Format(numero, al.ToString("MM").ToUpper, al.ToString("yy"))
    Dim titulo As String = "REGISTRO DE MOVIMIENTOS DEL MES DE {0} DEL AÑO {1}"
    ' The month name follows the current culture's formatting and is upper-cased. The end date
    ' fills both the second and third placeholders, followed by the number, the title and the
    ' scenario.
    titulo = String.Format(titulo, al.ToString("MMMM").ToUpper, al.ToString("yyyy"))
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_libro_diario_resumido, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(al, True, False), Utilidades.fix(numero, True, False), Utilidades.fix(titulo, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function libro_diario_resumido_fiscal(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Builds the same number and title as libro_diario_resumido; only the query resource differs.
    Dim numero As String = "PM-{0}{1}"
    numero = String.Format(numero, al.ToString("MM").ToUpper, al.ToString("yy"))
    Dim titulo As String = "REGISTRO DE MOVIMIENTOS DEL MES DE {0} DEL AÑO {1}"
    titulo = String.Format(titulo, al.ToString("MMMM").ToUpper, al.ToString("yyyy"))
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_libro_diario_resumido_fiscal, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(al, True, False), Utilidades.fix(numero, True, False), Utilidades.fix(titulo, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function diario_resumido_tipo(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Placeholders in order: start date, end date, scenario; the fiscal variant uses its own
    ' resource.
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_diario_resumido_tipo, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function diario_resumido_tipo_fiscal(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_diario_resumido_tipo_fiscal, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(elegirEscenario(seleccion_categorias), True, False)), "tabla")
  End Function

  Public Shared Function documentos_sin_partida(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Both bounds on fecha are inclusive. There is no scenario filter, so the category selection
    ' has no effect on this report.
    Return Dal.Pg.Query.tabla(String.Format("SELECT * FROM documentos_sin_partida WHERE fecha >= {0} AND fecha <= {1}", Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
  End Function

  Public Shared Function partidas_descuadradas(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
    ' Same inclusive date range as documentos_sin_partida, applied to the polizas_descuadradas
    ' view, also without a scenario filter.
    Return Dal.Pg.Query.tabla(String.Format("SELECT * FROM polizas_descuadradas WHERE fecha >= {0} AND fecha <= {1}", Utilidades.fix(del, True, False), Utilidades.fix(al, True, False)), "tabla")
  End Function

  Public Shared Function listaCuentasContablesCxP() As DataTable
    ' Lists only accounts flagged recibe_movimiento, each labelled with its code, a space and its
    ' name, ordered by code.
    Return Dal.Pg.Query.tabla("SELECT id, codigo || ' ' || nombre AS nombre FROM cuentas_contables WHERE recibe_movimiento ORDER BY codigo", "tabla")
  End Function


End Class
