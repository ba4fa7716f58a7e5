Namespace Conta

''' <summary>
''' Accounting and payroll. Each test keeps its documents in a year of its own (the books run by
''' calendar year), so that the balances it reads hold only its own rows.
''' </summary>
Public Module ContaAyudas
    ''' <summary>An account of the chart, made as Nomenclatura makes it (with its relations).</summary>
    Public Function cuenta(codigo As String, nombre As String, saldo As String, balance As Boolean, Optional padre As Integer = 0) As Integer
        ' Every account is made active and able to take entries, so a parent built here can carry
        ' lines itself; the tests that need a parent without lines simply never post to it.
        Dim c As New CuentaContable()
        c.codigo = codigo
        c.nombre = nombre
        c.saldo = saldo
        c.balance = balance
        c.activo = True
        c.recibe_movimiento = True
        c.padre = padre
        ' The id read on the next line is only set once insert has run, and callers pass it on as
        ' the padre of sub-accounts and as the account of entry lines.
        c.insert()
        ' Callers get back the bare id rather than the object, so later checks look accounts up by
        ' id in the tables that the balance methods return.
        Return c.id
    End Function

    ''' <summary>A journal entry with its lines, each (account, debe, haber).</summary>
    Public Function poliza(fecha As Date, concepto As String, lineas As Decimal(,), Optional fiscal As Boolean = True,
                           Optional escenario As String = Nothing) As Poliza
        ' The entry is written before its lines, because each line needs p.id as its padre.
        Dim p As New Poliza()
        p.emision = fecha
        p.concepto = concepto
        p.escenario = escenario
        ' The number is drawn for the scenario passed in, so an entry with a scenario is numbered
        ' together with the other entries of that same scenario.
        p.numero = Poliza.siguiente(escenario)
        p.tipo_documento = TiposDocumento.Poliza
        ' With fiscal left at True the entry counts in the fiscal book;
        ' Saldos_por_naturaleza_año_fiscal_y_escenario passes False to build an entry that the
        ' fiscal view must leave out.
        p.fiscal = fiscal
        p.insert()
        ' Each row of lineas is read as (account id, debe, haber); for example {caja, 1000, 0}
        ' debits caja with 1000, and the Decimal account id is cast back to Integer.
        For i = 0 To lineas.GetLength(0) - 1
            Dim l = p.new_linea()
            l.padre = p.id
            l.cuenta_contable = CInt(lineas(i, 0))
            l.debe = lineas(i, 1)
            l.haber = lineas(i, 2)
            l.insert()
        Next
        ' The entry is returned so a test can later check by p.id that the entry is gone.
        Return p
    End Function

    ''' <summary>
    ''' A small chart under codes that begin with prefijo: assets (cash, bank), equity, income and
    ''' expenses, in a year of its own with a capital entry, a sale and a wage.
    ''' </summary>
    Public Class Libros
        ''' <summary>
        ''' These fields hold account ids: activo, patrimonio, ingresos and gastos are parents, and
        ''' the other five are their sub-accounts, which are the only accounts the three entries
        ''' touch.
        ''' </summary>
        Public activo, caja, banco, patrimonio, capital, ingresos, ventas, gastos, sueldos As Integer
        Public ReadOnly año As Integer

        ''' <summary>
        ''' prefijo keeps the codes and names of each test apart, and año keeps its entries apart.
        ''' With prefix "CC" the codes are CC1, CC11, CC12, CC3, CC31, CC4, CC41, CC5 and CC51.
        ''' </summary>
        Public Sub New(prefijo As String, año As Integer)
            Me.año = año
            ' The year is opened before any of its entries is written, because the three polizas
            ' below are all dated in año.
            abrirAño(año)
            ' Asset and expense accounts take "D" (debit nature) and equity and income take "H";
            ' the balance flag is True only for the balance-sheet accounts, not for ingresos and
            ' gastos.
            activo = cuenta(prefijo & "1", "Activo " & prefijo, "D", True)
            caja = cuenta(prefijo & "11", "Caja " & prefijo, "D", True, activo)
            banco = cuenta(prefijo & "12", "Bancos " & prefijo, "D", True, activo)
            patrimonio = cuenta(prefijo & "3", "Patrimonio " & prefijo, "H", True)
            capital = cuenta(prefijo & "31", "Capital " & prefijo, "H", True, patrimonio)
            ingresos = cuenta(prefijo & "4", "Ingresos " & prefijo, "H", False)
            ventas = cuenta(prefijo & "41", "Ventas " & prefijo, "H", False, ingresos)
            gastos = cuenta(prefijo & "5", "Gastos " & prefijo, "D", False)
            sueldos = cuenta(prefijo & "51", "Sueldos " & prefijo, "D", False, gastos)
            ' After these three entries caja holds 1000 - 200 = 800, banco 500, capital 1000,
            ' ventas 500 and sueldos 200, so debits and credits each add up to 1500; most tests
            ' below assert these figures.
            poliza(New Date(año, 1, 5), "Capital", New Decimal(,) {{caja, 1000, 0}, {capital, 0, 1000}})
            ' The sale is dated in February and the wage in March, so a range that starts on 1
            ' February, or a month chosen in the views, can tell the three entries apart.
            poliza(New Date(año, 2, 10), "Venta", New Decimal(,) {{banco, 500, 0}, {ventas, 0, 500}})
            poliza(New Date(año, 3, 15), "Sueldo", New Decimal(,) {{sueldos, 200, 0}, {caja, 0, 200}})
        End Sub
    End Class
End Module

''' <summary>Contabilidad (CuentasContables): the balances in its views.</summary>
Public Class ContaCuentasContablesTests
    Inherits Prueba
    ''' <summary>
    ''' The rows that the form's grid shows, read through the DataView bound to it, so each check
    ''' sees the filter and search text currently applied.
    ''' </summary>
    Private Shared Function filas(f As Gui.CuentasContables) As DataView
        Return CType(ctl(Of DataGridView)(f, "dgvLista").DataSource, DataView)
    End Function

    <Fact>
    Public Sub Contabilidad_muestra_saldos_balance_y_resultados()
        ' The 2011 books under prefix CC; caja should show 800 (1000 capital less the 200 wage).
        Dim l As New Libros("CC", 2011)
        ' Ingresos and gastos are put under headings 1 and 2 of report -1, and the year's result
        ' read under filter 8 is then taken from those two parents.
        sql("INSERT INTO conta.reportes_cuentas_titulos (titulo, cuenta_contable) SELECT id, @p0 FROM conta.reportes_titulos WHERE reporte = -1 AND orden = 1", l.ingresos)
        sql("INSERT INTO conta.reportes_cuentas_titulos (titulo, cuenta_contable) SELECT id, @p0 FROM conta.reportes_titulos WHERE reporte = -1 AND orden = 2", l.gastos)
        Using f As New Gui.CuentasContables()
            ' Setting the date is what fills the grid, so every read below sees balances as of 31
            ' December 2011.
            ctl(Of DateTimePicker)(f, "dtFecha").Value = New Date(2011, 12, 31)
            Dim caja = filas(f).Cast(Of DataRowView).Single(Function(r) CInt(r("id")) = l.caja)
            Assert.Equal(800D, CDec(caja("debe")))
            ' Whatever the grid shows, total debits and total credits must match, because every
            ' entry made by Libros is balanced.
            Assert.Equal(ctl(Of ToolStripStatusLabel)(f, "lblTotalDebe").Text, ctl(Of ToolStripStatusLabel)(f, "lblTotalHaber").Text)

            ' The totals of 1,300.00 on each side match 800 caja + 500 banco on one side and 1000
            ' capital + 300 result on the other, the balance-sheet accounts with the year's
            ' result.
            ctl(Of ComboBox)(f, "comboFiltro").SelectedIndex = 4
            Assert.Equal("1,300.00", ctl(Of ToolStripStatusLabel)(f, "lblTotalDebe").Text)
            Assert.Equal("1,300.00", ctl(Of ToolStripStatusLabel)(f, "lblTotalHaber").Text)

            ctl(Of ComboBox)(f, "comboFiltro").SelectedIndex = 8
            ' The result is 500 of sales less 200 of wages = 300, taken through the two report
            ' headings linked above.
            Dim resultado = filas(f).Cast(Of DataRowView).Single(Function(r) CStr(r("nombre")) = "Resultado del ejercicio")
            Assert.Equal(300D, CDec(resultado("saldo")))

            ctl(Of ComboBox)(f, "comboFiltro").SelectedIndex = 1
            ' The year 2011 is picked from the combo's DictionaryEntry items by key. Caja's
            ' figures of 1000 and then 800 follow it across the 200 wage paid on 15 March.
            ctl(Of ComboBox)(f, "comboFechas").SelectedItem = ctl(Of ComboBox)(f, "comboFechas").Items.Cast(Of DictionaryEntry).First(Function(x) CInt(x.Key) = 2011)
            Dim intermensual = filas(f).Cast(Of DataRowView).Single(Function(r) CInt(r("id")) = l.caja)
            Assert.Equal(1000D, CDec(intermensual("saldo2")))
            Assert.Equal(800D, CDec(intermensual("saldo3")))

            ' An asterisk typed in the search box is looked for as such.
            ctl(Of TextBox)(f, "txtBuscar").Text = "Caja*CC"
            Assert.Equal(0, filas(f).Count)
        End Using
    End Sub

    ''' <summary>
    ''' The view as filtered goes to the preview, and the preview's Export writes the same rows to
    ''' the file chosen.
    ''' </summary>
    <Fact>
    Public Sub Contabilidad_imprime_y_exporta_la_vista()
        ' The 2009 books under prefix CX, and a temp file with a GUID in its name, so no other
        ' run's export can be read by mistake.
        Dim l As New Libros("CX", 2009)
        Dim ruta = Path.Combine(Path.GetTempPath(), "saldos-" & Guid.NewGuid().ToString("N") & ".xlsx")
        Using f As New Gui.CuentasContables()
            ctl(Of DateTimePicker)(f, "dtFecha").Value = New Date(2009, 12, 31)
            ' The search for "CX" narrows the view, and the print and the export must carry only
            ' these rows, as the check on every exported code shows.
            ctl(Of TextBox)(f, "txtBuscar").Text = "CX"
            llamar(f, "ImprimirToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            ' The most recently opened preview is taken, which is the one the print click just
            ' opened.
            Dim vista = Application.OpenForms.OfType(Of PerpetuumSoft.Reporting.View.PreviewForm)().Last()
            Assert.Contains("Caja CX", vista.ReportViewer.Document.ToString())
            ' The heading printed states the date chosen, formatted day/month/year.
            Assert.Contains("fechas: Saldos al 31/12/2009", vista.ReportViewer.Document.ToString())
            ' The path in ruta is the one the Export action writes to; the preview is closed
            ' afterwards so later tests that look up the last preview do not pick it up.
            conArchivo(ruta, Sub() vista.ReportViewer.Actions("Export").ExecuteAction())
            vista.Close()
        End Using
        Using ep As New OfficeOpenXml.ExcelPackage(New FileInfo(ruta))
            Dim ws = ep.Workbook.Worksheets(1)
            ' Column numbers are found by the header text in row 1, so the checks do not depend on
            ' the column order of the export.
            Dim columnas = Enumerable.Range(1, ws.Dimension.End.Column).ToDictionary(Function(c) CStr(ws.Cells(1, c).Value), Function(c) c)
            ' The data rows run from row 2 to the sheet's last row.
            Dim filas = Enumerable.Range(2, ws.Dimension.End.Row - 1).ToList()
            Assert.All(filas, Sub(n) Assert.StartsWith("CX", CStr(ws.Cells(n, columnas("codigo")).Value)))
            ' Caja CX11 must appear exactly once and keep its debit of 800.
            Dim caja = filas.Single(Function(n) CStr(ws.Cells(n, columnas("codigo")).Value) = "CX11")
            Assert.Equal(800D, Convert.ToDecimal(ws.Cells(caja, columnas("debe")).Value))
        End Using
    End Sub

    ''' <summary>
    ''' The rules the balances rest on: the sign by nature and the sub-accounts added to their
    ''' parent, the year's result on the balance sheet, the fiscal book, scenarios, and each year
    ''' starting again from its opening entry.
    ''' </summary>
    <Fact>
    Public Sub Saldos_por_naturaleza_año_fiscal_y_escenario()
        Dim l As New Libros("SN", 2012)
        ' This entry is non-fiscal, moving 50 from caja to sueldos, so caja is 750 in the full
        ' book but stays 800 in the fiscal book.
        poliza(New Date(2012, 4, 1), "Ajuste administrativo", New Decimal(,) {{l.sueldos, 50, 0}, {l.caja, 0, 50}}, fiscal:=False)
        ' This entry belongs to the "Plan SN" scenario, adding 70 to banco and ventas, and only a
        ' query for that scenario may count it.
        poliza(New Date(2012, 4, 2), "Presupuesto", New Decimal(,) {{l.banco, 70, 0}, {l.ventas, 0, 70}}, escenario:="Plan SN")
        Dim al As New Date(2012, 12, 31)

        ' With "< sin escenario >" the list counts the non-fiscal adjustment but leaves out the
        ' scenario: caja = 1000 - 200 - 50 = 750 on the debit side.
        Dim saldos = CuentaContable.lista_con_saldos(al, False, "< sin escenario >")
        Assert.Equal(750D, CDec(saldos.Select("id = " & l.caja).Single()("debe")))
        Assert.Equal(1000D, CDec(saldos.Select("id = " & l.capital).Single()("haber")))
        ' The parent activo has no row in this list, while the balance sheet below does show it.
        Assert.Empty(saldos.Select("id = " & l.activo))

        ' In the balance sheet activo adds up its sub-accounts: 750 caja + 500 banco = 1250. An
        ' empty scenario therefore also leaves out the 70 of Plan SN, which would otherwise make
        ' 1320.
        Dim balance = CuentaContable.balance_general(al, False, "")
        Assert.Equal(1250D, CDec(balance.Select("id = " & l.activo).Single()("saldo")))
        ' Total assets must equal total liabilities plus equity, which the balance sheet only
        ' achieves by carrying the year's result.
        Assert.Equal(CuentaContable.gran_total_activo(al, False, ""), CuentaContable.gran_total_pasivo_y_patrimonio(al, False, ""))

        ' True selects the fiscal book, and caja goes back to 800 there because the non-fiscal 50
        ' is left out.
        Assert.Equal(800D, CDec(CuentaContable.balance_general(al, True, "").Select("id = " & l.caja).Single()("saldo")))
        ' Naming the scenario adds its entry: banco = 500 + 70 = 570.
        Assert.Equal(570D, CDec(CuentaContable.balance_general(al, False, "Plan SN").Select("id = " & l.banco).Single()("saldo")))

        ' The opening balance at 31 December counts everything posted before that day in 2012:
        ' 1000 - 200 - 50 = 750.
        Assert.Equal(750D, CuentaContable.saldo_inicial(l.caja, New Date(2012, 12, 31), False, ""))
        abrirAño(2013)
        ' Once 2013 is opened, caja's opening balance in June 2013 is 0, so 2012 movements do not
        ' carry into the new year.
        Assert.Equal(0D, CuentaContable.saldo_inicial(l.caja, New Date(2013, 6, 1), False, ""))
        ' For an "H" (credit-nature) account the final balance is opening - debe + haber: 100 - 30
        ' + 130 = 200.
        Assert.Equal(200D, CuentaContable.saldo_final("H", 100, 30, 130))
    End Sub
End Class

''' <summary>An account's ledger (HistorialCuentaContable).</summary>
Public Class ContaMayorTests
    Inherits Prueba
    <Fact>
    Public Sub Mayor_muestra_debe_haber_y_saldo_y_elimina_el_documento()
        ' The 2014 books under prefix MY; the ledger is opened on the parent activo so that it
        ' gathers the lines of caja and banco.
        Dim l As New Libros("MY", 2014)
        ' The range another screen left in the session starts in an earlier year than the ledger's.
        Sesion.rango_del = New Date(2013, 6, 1)
        Using f As New Gui.HistorialCuentaContable(New CuentaContable(l.activo), New Date(2014, 12, 31))
            ctl(Of DateTimePicker)(f, "dtDel").Value = New Date(2014, 1, 1)
            Dim debe = CType(ctl(Of DataGridView)(f, "dgvDebe").DataSource, DataView)
            Dim haber = CType(ctl(Of DataGridView)(f, "dgvHaber").DataSource, DataView)
            ' The debit side lists caja's 1000 capital and then banco's 500 sale, in that order.
            Assert.Equal({1000D, 500D}, debe.Cast(Of DataRowView).Select(Function(r) CDec(r("monto"))).ToArray())
            Assert.Equal(200D, CDec(haber.Cast(Of DataRowView).Single()("monto")))
            ' The balance shown is 1000 + 500 - 200 = 1300.
            Assert.Contains("1,300.00", ctl(Of Control)(f, "lblSaldo").Text)

            Dim sueldo = haber.Cast(Of DataRowView).Single()
            ' eliminar_uno takes the document type and the id from the row and asks for
            ' confirmation; the messages gathered must include the question about deleting the
            ' entry.
            Dim mensajes = conMensajes(Sub() llamar(f, "eliminar_uno", sueldo("tipodoc"), sueldo("id")))
            Assert.Contains(mensajes, Function(m) m.Contains("Desea eliminar la póliza"))
            ' The entry's lines are gone from the table, and the label is refreshed to 1000 + 500
            ' = 1500 without the 200 wage.
            Assert.Equal(0, CInt(sql("SELECT count(*) FROM lineas WHERE padre = @p0", CInt(sueldo("id")))))
            Assert.Contains("1,500.00", ctl(Of Control)(f, "lblSaldo").Text)
        End Using
    End Sub

    ''' <summary>The opening balance counts from 1 January; the ledger of a parent takes its sub-accounts.</summary>
    <Fact>
    Public Sub Mayor_saldo_inicial_y_subcuentas()
        Dim l As New Libros("MI", 2015)
        ' The ledger of the parent activo from 1 February lists only banco's 10 February line; the
        ' 5 January capital line on caja falls before the range.
        Dim mayor = CuentaContable.mayor_debe(l.activo, New Date(2015, 2, 1), New Date(2015, 12, 31), False, "")
        Assert.Equal(l.banco, CInt(mayor.Rows.Cast(Of DataRow).Single()("cuenta_contable")))
        ' The opening balance at 1 February takes in January's 1000 on caja, a sub-account of
        ' activo.
        Assert.Equal(1000D, CuentaContable.saldo_inicial(l.activo, New Date(2015, 2, 1), False, ""))
        ' On 1 January nothing of 2015 has been posted yet, so the opening balance is 0.
        Assert.Equal(0D, CuentaContable.saldo_inicial(l.activo, New Date(2015, 1, 1), False, ""))
        ' Over the whole year, activo's credits are caja's 200 wage line.
        Assert.Equal(200D, CuentaContable.total_haber(l.activo, New Date(2015, 1, 1), New Date(2015, 12, 31), False, ""))
    End Sub
End Class

''' <summary>The chart of accounts (Nomenclatura, EditarCuentaContable).</summary>
Public Class ContaNomenclaturaTests
    Inherits Prueba
    <Fact>
    Public Sub Nomenclatura_agrega_subcuenta_y_elimina_rama()
        Dim raiz = cuenta("NM1", "Raíz NM", "D", True)
        ' Integer.MinValue is passed to open the editor for a new child under raiz, and the code
        ' it proposes is raiz's code followed by 1, giving NM11.
        Dim f As New Gui.EditarCuentaContable(raiz, Integer.MinValue)
        f.Show()
        Assert.Equal("NM11", ctl(Of TextBox)(f, "txtCodigo").Text)
        ctl(Of TextBox)(f, "txtNombre").Text = "Hija NM"
        ' guardar stores the child and its relation rows, read back below.
        llamar(f, "guardar")
        Dim hija = CInt(sql("SELECT id FROM cuentas_contables WHERE codigo = 'NM11'"))
        ' Each account relates to itself with nivel 0 and to its direct parent with nivel 1.
        Assert.Equal(New Integer() {0, 1}, {CInt(sql("SELECT nivel FROM relaciones WHERE padre = @p0 AND hijo = @p0", hija)),
                                            CInt(sql("SELECT nivel FROM relaciones WHERE padre = @p0 AND hijo = @p1", raiz, hija))})
        ' With NM11 taken, the next free child code is NM12.
        Assert.Equal("NM12", CuentaContable.siguiente(raiz))
        Dim nieta = cuenta("NM111", "Nieta NM", "D", True, hija)
        ' A grandchild made through cuenta relates to the root with nivel 2, so relations span the
        ' whole branch and not just direct parents.
        Assert.Equal(2, CInt(sql("SELECT nivel FROM relaciones WHERE padre = @p0 AND hijo = @p1", raiz, nieta)))

        Using n As New Gui.Nomenclatura()
            Dim arbol = ctl(Of TreeView)(n, "treeNomen")
            ' The tree's nodes are keyed by account id as text, so Find locates the root by its
            ' id.
            arbol.SelectedNode = arbol.Nodes.Find(CStr(raiz), True)(0)
            conMensajes(Sub() llamar(n, "eliminar_arbol"))
        End Using
        ' Deleting the root removed its child and grandchild too: no code starting with NM1 is
        ' left.
        Assert.Equal(0, CInt(sql("SELECT count(*) FROM cuentas_contables WHERE codigo LIKE 'NM1%'")))
    End Sub

    ''' <summary>A branch with entries can't be deleted; codes without a parent number on from the top level.</summary>
    <Fact>
    Public Sub Cuenta_con_movimiento_no_se_elimina()
        Dim l As New Libros("NE", 2016)
        ' The parent activo has no lines of its own, yet deleting it fails with a database error
        ' saying it has movements, because its sub-account caja has them.
        Dim ex = Record.Exception(Sub() Call New CuentaContable(l.activo).delete())
        Assert.IsAssignableFrom(Of NpgsqlException)(ex)
        Assert.Contains("tiene movimientos", ex.Message)
        ' tiene_movimiento looks at the account's own lines: true for caja and false for activo.
        Assert.True(New CuentaContable(l.caja).tiene_movimiento)
        Assert.False(New CuentaContable(l.activo).tiene_movimiento)
    End Sub
    ''' <summary>The chart prints to the preview with the accounts as they are.</summary>
    <Fact>
    Public Sub Nomenclatura_se_imprime()
        ' unico gives a code of its own to each run, so the preview check cannot be satisfied by
        ' an account from another run.
        Dim codigo = unico("NP")
        cuenta(codigo, "Impresa NP", "D", True)
        Using n As New Gui.Nomenclatura()
            n.Show()
            llamar(n, "ImprimirToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            Dim vista = Application.OpenForms.OfType(Of PerpetuumSoft.Reporting.View.PreviewForm)().Last()
            Assert.Contains(codigo, vista.ReportViewer.Document.ToString())
            ' The name is compared in upper case, so the check holds whichever case the print
            ' uses.
            Assert.Contains("IMPRESA NP", vista.ReportViewer.Document.ToString().ToUpper())
            vista.Close()
        End Using
    End Sub

End Class

''' <summary>Account associations (Asociaciones, AsociacionesGenerales).</summary>
Public Class ContaAsociacionesTests
    Inherits Prueba
    <Fact>
    Public Sub Asociaciones_de_categoria_y_generales()
        ' An income account with "H" nature that is off the balance sheet, used as the target of
        ' both associations.
        Dim ventas = cuenta("AS41", "Ventas AS", "H", False)
        ' ON CONFLICT DO NOTHING lets the category already exist from an earlier run.
        sql("INSERT INTO categorias (id) VALUES ('Repuestos AS') ON CONFLICT DO NOTHING")
        Dim a As New AsociacionCategoria()
        a.categoria = "Repuestos AS"
        a.cuenta_contable = ventas
        a.insert()
        Using f As New Gui.Asociaciones()
            Dim filas = CType(ctl(Of DataGridView)(f, "dgvLista").DataSource, DataView)
            Dim fila = filas.Cast(Of DataRowView).Single(Function(r) CStr(r("asociacion")) = "Repuestos AS")
            ' A category association shows as tipo 1, with the account displayed as "code - name".
            Assert.Equal(1, CInt(fila("tipo")))
            Assert.Equal("AS41 - Ventas AS", CStr(fila("cuenta_contable")))
        End Using
        ' cuenta_contable_de gives the same account id back for the category.
        Assert.Equal(ventas, AsociacionCategoria.cuenta_contable_de("Repuestos AS"))

        Dim g As New AsociacionGeneral()
        g.sueldos = ventas
        ' update stores the general association, and a fresh AsociacionGeneral then reads the
        ' saved account back.
        g.update()
        Assert.Equal(ventas, New AsociacionGeneral().sueldos)
    End Sub
End Class

''' <summary>Custom accounting reports and the income-statement structure.</summary>
Public Class ContaReportesPersonalizadosTests
    Inherits Prueba
    <Fact>
    Public Sub Reporte_personalizado_con_titulos_cuentas_y_formula()
        Dim l As New Libros("RP", 2017)
        Dim r As New ReporteContable()
        r.nombre = "Resumen RP"
        r.insert()
        Dim titulos As New List(Of ReporteTitulo)
        ' Each tuple is (order, name, formula). Heading 1 names {del} and {al}, which are replaced
        ' by the report's dates, and heading 3 computes heading 1 minus heading 2.
        For Each t In {Tuple.Create(1, "Ingresos del {del} al {al}", ""), Tuple.Create(2, "Gastos", ""), Tuple.Create(3, "Utilidad", "1-2")}
            Dim rt As New ReporteTitulo()
            rt.reporte = r.id
            rt.orden = t.Item1
            rt.nombre = t.Item2
            rt.operacion = t.Item3
            rt.insert()
            titulos.Add(rt)
        Next
        ' The first heading takes the parent ingresos and the second the parent gastos, so each
        ' sums its sub-accounts: 500 of sales and 200 of wages.
        For Each par In {Tuple.Create(0, l.ingresos), Tuple.Create(1, l.gastos)}
            Dim c As New ReporteCuentaTitulo()
            c.titulo = titulos(par.Item1).id
            c.cuenta_contable = par.Item2
            c.insert()
        Next
        ' Once ingresos sits under a heading of this report, the account list for it no longer
        ' offers ingresos.
        Assert.Empty(ReporteCuentaTitulo.cuentas_contables(r.id, False, True).Select("id = " & l.ingresos))

        ' The report id is passed as a string; the two Nothing arguments are left empty.
        Dim datos = ReportesContables.personalizado(Nothing, New Date(2017, 1, 1), New Date(2017, 12, 31), Nothing, r.id.ToString)
        ' The placeholders are filled in with dates in day/month/year form.
        Assert.Equal("Ingresos del 01/01/2017 al 31/12/2017", CStr(datos.Rows(0)("grupo")))
        Assert.Equal(500D, CDec(datos.Rows(0)("saldo")))
        ' The formula "1-2" gives 500 - 200 = 300.
        Assert.Equal(300D, CDec(datos.Select("orden = 3").Single()("saldo")))
    End Sub

    ''' <summary>
    ''' The list's jobs: a new report saved twice stays one report, a heading added through its
    ''' dialog keeps the order it shows and is saved once, an account goes under it, the preview
    ''' gets the computed rows, and Del deletes the report.
    ''' </summary>
    <Fact>
    Public Sub Lista_de_reportes_nuevo_titulo_cuenta_ver_y_eliminar()
        ' The 2010 books under prefix RL; the report built here holds only caja, which stands at
        ' 800 at year end.
        Dim l As New Libros("RL", 2010)
        Using lista As New Gui.ListaReportesContablesPersonalizados()
            lista.Show()
            llamar(lista, "btnNuevo_Click", Nothing, EventArgs.Empty)
            Dim f = Application.OpenForms.OfType(Of Gui.EditarReporteContablePersonalizado)().Single()
            ctl(Of TextBox)(f, "txtNombre").Text = "Caja RL"
            ' Saving twice, the second time after the description is set, must update the same
            ' report: the count stays 1 and the row carries the later description.
            llamar(f, "btnGuardar_Click", Nothing, EventArgs.Empty)
            ctl(Of TextBox)(f, "txtDescripcion").Text = "Saldo de caja"
            llamar(f, "btnGuardar_Click", Nothing, EventArgs.Empty)
            Assert.Equal(1, CInt(sql("SELECT count(*) FROM conta.reportes WHERE nombre = 'Caja RL'")))
            Dim id = CInt(sql("SELECT id FROM conta.reportes WHERE nombre = 'Caja RL' AND descripcion = 'Saldo de caja'"))

            ' conDialogos runs the first action and hands each dialog of that type that it opens
            ' to the second; here the heading dialog is saved twice under two names.
            conDialogos(Of Gui.EditarTituloReporteContablePersonalizado)(
                Sub() llamar(f, "btnAgregarTitulo_Click", Nothing, EventArgs.Empty),
                Sub(d)
                    ctl(Of TextBox)(d, "txtNombre").Text = "Caja"
                    llamar(d, "guardar")
                    ctl(Of TextBox)(d, "txtNombre").Text = "Caja al {al}"
                    llamar(d, "guardar")
                    d.Close()
                End Sub)
            ' The heading saved twice is one row, named as it was last saved and holding order 1
            ' as the dialog showed it.
            Assert.Equal(1, CInt(sql("SELECT count(*) FROM conta.reportes_titulos WHERE reporte = @p0", id)))
            Assert.Equal(1, CInt(sql("SELECT orden FROM conta.reportes_titulos WHERE reporte = @p0 AND nombre = 'Caja al {al}'", id)))
            ' Caja is chosen in the combo and added under the heading selected.
            ctl(Of ComboBox)(f, "cbbCuentas").SelectedValue = l.caja
            llamar(f, "btnAgregar_Click", Nothing, EventArgs.Empty)

            ' The range, and the scenario when any entry has one (then the books without one).
            conDialogos(Of Form)(
                Sub() llamar(f, "btnVer_Click", Nothing, EventArgs.Empty),
                Sub(d)
                    If TypeOf d Is Gui.SeleccionarRango Then
                        ctl(Of DateTimePicker)(d, "dtDel").Value = New Date(2010, 1, 1)
                        ctl(Of DateTimePicker)(d, "dtAl").Value = New Date(2010, 12, 31)
                        ' The range dialog is confirmed through its AcceptButton, as pressing
                        ' Enter would.
                        CType(d.AcceptButton, Button).PerformClick()
                    ElseIf TypeOf d Is Gui.SeleccionarCategorias Then
                        Dim escenarios = ctl(Of ListBox)(d, "lstCategorias")
                        ' The entry for books without a scenario is chosen by the id held in
                        ' ReportesContables.SIN_ESCENARIO.
                        escenarios.SelectedItem = escenarios.Items.Cast(Of DataRowView).Single(Function(r) CStr(r("id")) = ReportesContables.SIN_ESCENARIO)
                        ctl(Of Button)(d, "btnAceptar").PerformClick()
                    End If
                End Sub)
            ' The computed rows are read from the form's report manager: the heading total is the
            ' row with no account id, 800 for caja with {al} turned into 31/12/2010.
            Dim datos = CType(ctl(Of PerpetuumSoft.Reporting.Components.ReportManager)(f, "ReportManager1").DataSources("Datos"), DataTable)
            Assert.Equal(800D, CDec(datos.Select("grupo = 'Caja al 31/12/2010' AND id IS NULL").Single()("saldo")))
            ' The previews are closed before the editor, so none stays open for later tests.
            For Each v In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "PreviewReport").ToList()
                v.Close()
            Next
            f.Close()

            Dim lst = ctl(Of ListBox)(lista, "lstReportes")
            ' The report is selected by id in the list, as the double-click handler below expects.
            lst.SelectedValue = id
            ' Opened again, the report shows the accounts of its first heading.
            llamar(lista, "lstBancos_DoubleClick", lst, EventArgs.Empty)
            f = Application.OpenForms.OfType(Of Gui.EditarReporteContablePersonalizado)().Single()
            ' Reopened, the editor shows the accounts of its first heading, which is RL11 only.
            Assert.Equal({"RL11"}, ctl(Of DataGridView)(f, "dgvDetalle").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("codigo").Value)).ToArray())
            f.Close()
            ' The Delete key on the list asks to delete the report, naming it, and the row is then
            ' gone.
            Dim mensajes = conMensajes(Sub() llamar(lista, "lstBancos_KeyDown", lst, New KeyEventArgs(Keys.Delete)))
            Assert.Contains(mensajes, Function(m) m.Contains("Desea eliminar el reporte 'Caja RL'"))
            Assert.Equal(0, CInt(sql("SELECT count(*) FROM conta.reportes WHERE id = @p0", id)))
        End Using
    End Sub

    ''' <summary>
    ''' Amounts by type (balance, opening, movement), hidden accounts, accounts without movement,
    ''' and a formula that isn't one.
    ''' </summary>
    <Fact>
    Public Sub Tipos_de_monto_cuentas_ocultas_y_formula_invalida()
        ' The 2018 books under prefix RT. The report runs from 1 to 31 March, which takes in the
        ' 15 March wage but not the January capital or the February sale.
        Dim l As New Libros("RT", 2018)
        Dim r As New ReporteContable()
        r.nombre = "Caja RT"
        r.insert()
        ' uno creates a heading of the given order and amount type, its name being the type, and
        ' puts the given accounts under it.
        Dim uno = Function(orden As Integer, tipo As String, ocultar As Boolean, sin As Boolean, cuentas As Integer())
                      Dim rt As New ReporteTitulo()
                      rt.reporte = r.id
                      rt.orden = orden
                      rt.nombre = tipo
                      rt.tipo_monto = tipo
                      rt.ocultar_cuentas = ocultar
                      rt.mostrar_sin_movimiento = sin
                      rt.insert()
                      For Each c In cuentas
                          Dim rc As New ReporteCuentaTitulo()
                          rc.titulo = rt.id
                          rc.cuenta_contable = c
                          rc.insert()
                      Next
                      Return rt
                  End Function
        ' A balance heading: caja 800 after the wage plus capital 1000 gives a total of 1800.
        uno(1, ReporteTitulo.TipoMonto.Saldo, False, False, {l.caja, l.capital})
        ' An opening-balance heading with hidden accounts: caja on 1 March is 1000, and there is a
        ' single row for order 2.
        uno(2, ReporteTitulo.TipoMonto.Inicial, True, False, {l.caja})
        ' A movement heading that also shows accounts without movement: caja moved -200 in March,
        ' and banco appears with 0 although it had none.
        uno(3, ReporteTitulo.TipoMonto.Movimiento, False, True, {l.caja, l.banco})
        Dim datos = ReportesContables.personalizado(Nothing, New Date(2018, 3, 1), New Date(2018, 3, 31), Nothing, r.id.ToString)
        Assert.Equal(1800D, CDec(datos.Select("orden = 1 AND id IS NULL").Single()("saldo")))
        Assert.Equal(1000D, CDec(datos.Select("orden = 2").Single()("saldo")))
        Assert.Equal(-200D, CDec(datos.Select("orden = 3 AND id IS NULL").Single()("saldo")))
        Assert.Equal(0D, CDec(datos.Select("orden = 3 AND id = " & l.banco).Single()("saldo")))

        Dim mala As New ReporteTitulo()
        mala.reporte = r.id
        mala.orden = 4
        mala.nombre = "Mala"
        ' A formula holding something other than heading numbers and operators; a heading inserted
        ' this way breaks the whole report run.
        mala.operacion = "1;DROP"
        mala.insert()
        Dim ex = Record.Exception(Sub() ReportesContables.personalizado(Nothing, New Date(2018, 3, 1), New Date(2018, 3, 31), Nothing, r.id.ToString))
        ' The error says that a formula may contain only order numbers.
        Assert.Contains("solo puede tener números de orden", ex.Message)
    End Sub
End Class

''' <summary>Open and closed months (MesesAbiertos, MesAbierto.permitido).</summary>
Public Class ContaMesesTests
    Inherits Prueba
    <Fact>
    Public Sub Mes_cerrado_rechaza_documentos_y_abierto_los_admite()
        Dim caja = cuenta("MC11", "Caja MC", "D", True)
        ' mesCerrado returns a date, used here as one in which documents must be refused.
        Dim cerrado = mesCerrado()
        Dim p As New Poliza()
        p.emision = cerrado
        p.numero = "MC-1"
        ' Inserting an entry dated there throws MesCerradoException.
        Assert.Throws(Of MesCerradoException)(Sub() p.insert())

        Using f As New Gui.MesesAbiertos()
            ctl(Of ComboBox)(f, "cbbMes").SelectedValue = cerrado.Month
            ctl(Of Object)(f, "txtAnnio").Numero = cerrado.Year
            ' agregar_linea returns True for a month not yet open and False when the month is
            ' already open, and says so in a message.
            Assert.True(CBool(llamar(f, "agregar_linea")))
            Dim repetido = conMensajes(Sub() Assert.False(CBool(llamar(f, "agregar_linea"))))
            Assert.Contains(repetido, Function(m) m.Contains("ya se encuentra abierto"))
        End Using
        Assert.True(MesAbierto.permitido(New Date(cerrado.Year, cerrado.Month, 31)))
        ' Removing the following month's row means a date in it is refused, so opening one month
        ' does not open the next.
        sql("DELETE FROM meses_abiertos WHERE annio = @p0 AND mes = @p1", cerrado.Year, cerrado.Month + 1)
        Assert.False(MesAbierto.permitido(New Date(cerrado.Year, cerrado.Month + 1, 1)))
        ' The same entry, refused before, is now accepted because its month has been opened.
        p.insert()
        Dim l = p.new_linea()
        l.padre = p.id
        l.cuenta_contable = caja
        l.debe = 10
        l.insert()
        ' The call to mesCerrado is repeated, and deleting the line or the entry is then refused
        ' with the same exception as inserting was.
        mesCerrado()
        Assert.Throws(Of MesCerradoException)(Sub() l.delete())
        Assert.Throws(Of MesCerradoException)(Sub() p.delete())
    End Sub
End Class

''' <summary>Payroll: configurations, the payroll run, a salary slip and its entry, advances and absences.</summary>
Public Class ContaNominaTests
    Inherits Prueba
    Private Shared Function empleado(nombres As String, apellidos As String) As Integer
        ' Every employee gets the same NIT, DPI and IGSS code; only the names differ, and tests
        ' find employees by those names.
        Return CInt(sql("INSERT INTO contactos (nombres, apellidos, nit, dpi, codigo_igss) VALUES (@p0, @p1, '1234567-8', '1234567890101', '2000001') RETURNING id", nombres, apellidos))
    End Function

    Private Shared Function contrato(contacto As Integer, inicio As Date, sueldo As Decimal, Optional fin As Object = Nothing) As Integer
        ' The parameters are matched by number, not by position: @p0 is the contact (also used in
        ' the number 'C-'||id), @p1 the start, @p2 the base salary and @p3 the end date. Every
        ' contract has bonificacion 250.
        Return CInt(sql("INSERT INTO contratos_trabajo (numero, contacto, inicio, fin, sueldo_base, bonificacion, jornada, nombre_puesto) " &
                        "VALUES ('C-' || @p0, @p0, @p1, @p3, @p2, 250, 1, 'Auxiliar') RETURNING id", contacto, inicio, sueldo, fin))
    End Function

    Private Shared Function configuracion(nombre As String) As ConfiguracionNomina
        ' The configuration starts from the defaults of inicial, and then only the salary column
        ' is switched on.
        Dim c = ConfiguracionNomina.inicial()
        c.nombre = nombre
        c.col_sueldo = True
        c.col_bono14 = False
        c.col_aguinaldo = False
        c.col_comisiones = False
        c.insert()
        Return c
    End Function

    <Fact>
    Public Sub Nomina_genera_boletas_con_anticipo_y_cuota_de_prestamo()
        ' The slips are dated in 2021, so that year is opened first.
        abrirAño(2021)
        Dim ana = empleado("Ana NM", "Ruiz")
        ' A 3000 contract from 2020 covers the whole of March 2021, so the run pays 30 days.
        contrato(ana, New Date(2020, 1, 1), 3000D)
        Dim anticipo As New BoletaSueldoAnticipo()
        anticipo.numero = "ANT-NM"
        anticipo.fecha = New Date(2021, 3, 10)
        anticipo.empleado = ana
        anticipo.monto = 500D
        anticipo.insert()
        ' A 200 loan in two instalments of 100, taken from payroll; only the March 31 instalment
        ' falls in the run.
        Dim prestamo = CInt(sql("INSERT INTO prestamos_terceros (numero, fecha_emision, contacto, monto, cuotas, descontar_nomina) VALUES ('P-NM', '2021-01-01', @p0, 200, 2, true) RETURNING id", ana))
        sql("INSERT INTO lineas_prestamos_terceros (prestamo_terceros, fecha, monto) VALUES (@p0, '2021-03-31', 100), (@p0, '2021-04-30', 100)", prestamo)
        Dim conf = configuracion("Mensual NM")

        Using f As New Gui.GenerarBoletasSueldos()
            ctl(Of Object)(f, "txtDesde").fecha = New Date(2021, 3, 1)
            ctl(Of Object)(f, "txtHasta").fecha = New Date(2021, 3, 31)
            ctl(Of ComboBox)(f, "comboNominas").SelectedValue = conf.id
            ' actualizar is run twice, and the row read next must still be single, so a repeated
            ' refresh does not duplicate the employee.
            llamar(f, "actualizar")
            llamar(f, "actualizar")
            Dim fila = ctl(Of DataGridView)(f, "dgvBoletas").Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("empleado").Value) = "Ana NM Ruiz")
            Assert.Equal(3000D, CDec(fila.Cells("sueldo").Value))
            Dim mensajes = conMensajes(Sub() llamar(f, "btnGenerar_Click", Nothing, EventArgs.Empty))
            ' conMensajes gathers the messages of the run, which include the count of slips
            ' generated.
            Assert.Contains(mensajes, Function(m) m.Contains("boletas generadas"))
        End Using

        Dim id = CInt(sql("SELECT id FROM boletas_sueldos WHERE empleado = @p0", ana))
        Dim b As New BoletaSueldo(id)
        Assert.Equal(30, b.dias_trabajados)
        Assert.Equal("Mensual NM", b.nomina)
        ' Earnings are 3000 salary + 250 bonus = 3250; withholdings are 3000 × 0.0483 = 144.9.
        Assert.Equal(3250D, b.total_percepciones())
        Assert.Equal(144.9D, b.total_retenciones())
        ' The net pay also takes off the March loan instalment of 100 and the advance of 500: 3250
        ' - 144.9 - 100 - 500 = 2505.1.
        Assert.Equal(3250D - 144.9D - 100D - 500D, b.monto_pago)
        ' The advance and the March instalment end up linked to the slip, so a later run will not
        ' take them again; the April instalment stays free.
        Assert.Equal(id, CInt(sql("SELECT boleta_sueldo FROM boletas_sueldos_anticipos WHERE id = @p0", anticipo.id)))
        Assert.Equal(1, CInt(sql("SELECT count(*) FROM lineas_prestamos_terceros WHERE boleta_sueldo = @p0", id)))
    End Sub

    ''' <summary>
    ''' A July run pays the bono 14 as an earning: the net pay on screen takes it in, as the slip's
    ''' own lines do.
    ''' </summary>
    <Fact>
    Public Sub Nomina_de_julio_suma_el_bono_14_al_liquido()
        ' The run takes 1 to 15 July 2019 with bono 14 switched on, and the contract from 2018
        ' covers the whole year ended in June.
        abrirAño(2019)
        Dim bea = empleado("Bea B14", "Luna")
        contrato(bea, New Date(2018, 1, 1), 3000D)
        Dim conf = ConfiguracionNomina.inicial()
        conf.nombre = "Quincena B14"
        conf.col_sueldo = True
        conf.col_bono14 = True
        conf.col_aguinaldo = False
        conf.col_comisiones = False
        conf.insert()

        Dim liquido As Decimal
        Using f As New Gui.GenerarBoletasSueldos()
            ctl(Of Object)(f, "txtDesde").fecha = New Date(2019, 7, 1)
            ctl(Of Object)(f, "txtHasta").fecha = New Date(2019, 7, 15)
            ctl(Of ComboBox)(f, "comboNominas").SelectedValue = conf.id
            llamar(f, "actualizar")
            llamar(f, "actualizar")
            Dim fila = ctl(Of DataGridView)(f, "dgvBoletas").Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("empleado").Value) = "Bea B14 Luna")
            ' The bono 14 shown is a full salary of 3000.
            Assert.Equal(3000D, CDec(fila.Cells("bono14").Value))
            liquido = CDec(fila.Cells("liquidoRecibir").Value)
            conMensajes(Sub() llamar(f, "btnGenerar_Click", Nothing, EventArgs.Empty))
        End Using

        Dim b As New BoletaSueldo(CInt(sql("SELECT id FROM boletas_sueldos WHERE empleado = @p0", bea)))
        ' The net pay shown on the screen before generating must equal the stored slip's
        ' monto_pago, which includes the bono 14.
        Assert.Equal(b.monto_pago, liquido)
    End Sub

    ''' <summary>
    ''' The base figures of a run: a whole month pays 30 days, a fortnight 15, a contract that
    ''' starts in the period pays its days, IGSS suspensions don't count as worked and vacation
    ''' days are counted apart; the advance already on a slip isn't taken again. A July run pays
    ''' the bono 14 of the year ended in June and a December run the aguinaldo of the year ended in
    ''' November, for the days of it the employee worked.
    ''' </summary>
    <Fact>
    Public Sub Base_de_nomina_por_periodo_contrato_y_ausencias()
        Dim luis = empleado("Luis NB", "Paz")
        Dim eva = empleado("Eva NB", "Sol")
        contrato(luis, New Date(2020, 1, 1), 3000D)
        contrato(eva, New Date(2022, 2, 15), 2800D)
        ' Luis has a 3-day IGSS suspension and 2 vacation days in February.
        sql("INSERT INTO boletas_ausencias (tipo, numero, empleado, desde, hasta, cantidad) VALUES ('Suspensión IGSS', 'S-NB', @p0, '2022-02-07', '2022-02-09', 3), ('Vacaciones', 'V-NB', @p0, '2022-02-21', '2022-02-22', 2)", luis)
        ' fila calls the database function directly for a period and returns the employee's row.
        ' The rates 0.0483 and 0.1067 are the IGSS rates that ConfiguracionNomina holds by
        ' default, as the configuration test shows.
        Dim fila = Function(del As Date, al As Date, quien As Integer)
                       Return Dal.Pg.Query.tabla(String.Format("SELECT * FROM generar_boletas_sueldo('{0:yyyy-MM-dd}', '{1:yyyy-MM-dd}', true, false, false, false, 0.0483, 0.1067, 0.01, 0.01, 0.0833, 0.0833, 0.0833) WHERE id_empleado = {2}", del, al, quien), "t").Rows(0)
                   End Function
        Dim mes = fila(New Date(2022, 2, 1), New Date(2022, 2, 28), luis)
        ' February pays a 30-day month, less the 3 suspended days, giving 27; the 2 vacation days
        ' are reported apart and are not subtracted.
        Assert.Equal(27, CInt(mes("dias_trabajados")))
        Assert.Equal(2, CInt(mes("dias_vacaciones")))
        ' Salary 3000 × 27/30 = 2700 and bonus 250 × 27/30 = 225; ordinary hours 27 × 8 = 216.
        Assert.Equal(2700D, CDec(mes("sueldo_percibido")))
        Assert.Equal(225D, CDec(mes("bonificacion_percibida")))
        Assert.Equal(216D, CDec(mes("ordinarias_trabajadas")))
        Assert.Equal(15, CInt(fila(New Date(2022, 3, 1), New Date(2022, 3, 15), luis)("dias_trabajados")))
        ' Each half of March pays 15 days, including the 16-day half from the 16th to the 31st.
        Assert.Equal(15, CInt(fila(New Date(2022, 3, 16), New Date(2022, 3, 31), luis)("dias_trabajados")))
        Dim nueva = fila(New Date(2022, 2, 1), New Date(2022, 2, 28), eva)
        ' Eva starts on 15 February, so she is paid 30 - 14 = 16 days, and 2800 × 16/30 = 1493.33.
        Assert.Equal(16, CInt(nueva("dias_trabajados")))
        Assert.Equal(1493.33D, CDec(nueva("sueldo_percibido")))

        ' prestaciones differs from fila only in two flags, and with them set the row carries
        ' bono14_percibido and aguinaldo_percibido.
        Dim prestaciones = Function(del As Date, al As Date, quien As Integer)
                               Return Dal.Pg.Query.tabla(String.Format("SELECT * FROM generar_boletas_sueldo('{0:yyyy-MM-dd}', '{1:yyyy-MM-dd}', true, false, true, true, 0.0483, 0.1067, 0.01, 0.01, 0.0833, 0.0833, 0.0833) WHERE id_empleado = {2}", del, al, quien), "t").Rows(0)
                           End Function
        ' Luis worked the whole year from July 2021 to June 2022 and the whole year from December
        ' 2021 to November 2022, so each payment equals his full 3000.
        Assert.Equal(3000D, CDec(prestaciones(New Date(2022, 7, 1), New Date(2022, 7, 15), luis)("bono14_percibido")))
        Assert.Equal(3000D, CDec(prestaciones(New Date(2022, 12, 1), New Date(2022, 12, 15), luis)("aguinaldo_percibido")))
        ' Eva worked from 15 February to 30 June 2022, which is 14 + 31 + 30 + 31 + 30 = 136 days,
        ' and 2800 × 136/365 = 1043.29.
        Assert.Equal(1043.29D, CDec(prestaciones(New Date(2022, 7, 1), New Date(2022, 7, 15), eva)("bono14_percibido")))
    End Sub

    ''' <summary>
    ''' The entry of a slip balances: the advance taken from the pay is credited like the loan
    ''' instalments, and each provision goes to its own provisioned account.
    ''' </summary>
    <Fact>
    Public Sub Boleta_de_sueldo_con_lineas_y_partida_cuadrada()
        abrirAño(2023)
        Dim cuentas As New Dictionary(Of String, Integer)
        ' Each payroll account gets a code and name of its own. Names containing "pagar", and igss
        ' itself, get "H" nature and sit on the balance sheet; all the others get "D".
        For Each n In {"sueldos", "bonificaciones", "igss", "sueldos_por_pagar", "igss_patronal", "irtra", "intecap", "cuotas_patronales_por_pagar", "descuentos",
                       "provision_aguinaldo", "provision_bono14", "provisiones_aguinaldo", "provisiones_bono14"}
            cuentas(n) = cuenta("BP-" & n, "Nómina " & n, If(n.Contains("pagar") Or n = "igss", "H", "D"), n.Contains("pagar") Or n = "igss")
        Next
        Dim g As New AsociacionGeneral()
        g.sueldos = cuentas("sueldos") : g.bonificaciones = cuentas("bonificaciones") : g.igss = cuentas("igss")
        g.sueldos_por_pagar = cuentas("sueldos_por_pagar") : g.igss_patronal = cuentas("igss_patronal")
        g.irtra = cuentas("irtra") : g.intecap = cuentas("intecap") : g.cuotas_patronales_por_pagar = cuentas("cuotas_patronales_por_pagar")
        g.descuentos = cuentas("descuentos")
        g.provision_aguinaldo = cuentas("provision_aguinaldo") : g.provision_bono14 = cuentas("provision_bono14")
        g.provisiones_aguinaldo = cuentas("provisiones_aguinaldo") : g.provisiones_bono14 = cuentas("provisiones_bono14")
        ' Every account the slip's entry posts to must be set in the general associations before
        ' generar_lineas runs.
        g.update()
        Dim pedro = empleado("Pedro BP", "Gil")
        Dim c = contrato(pedro, New Date(2020, 1, 1), 4000D)
        Dim anticipo As New BoletaSueldoAnticipo()
        anticipo.numero = "ANT-BP"
        anticipo.fecha = New Date(2023, 5, 15)
        anticipo.empleado = pedro
        anticipo.monto = 500D
        anticipo.insert()

        configuracion("Mensual BP")
        Dim f As New Gui.EditarBoletaSueldo()
        ' guardar on an empty editor is refused, and the message names the Empleado field.
        Dim vacia = conMensajes(Sub() llamar(f, "guardar"))
        Assert.Contains(vacia, Function(m) m.Contains("Empleado"))
        ' The employee, the emission date and the period are set the way the screen sets them,
        ' with each Validated handler called after its box so the editor takes in the value.
        llamar(f, "cliente_seleccionado", CObj(pedro))
        ctl(Of Object)(f, "txtEmision").Fecha = New Date(2023, 5, 31)
        llamar(f, "txtEmision_Validated", Nothing, EventArgs.Empty)
        ctl(Of Object)(f, "txtDesde").Fecha = New Date(2023, 5, 1)
        llamar(f, "txtdesde_Validated", Nothing, EventArgs.Empty)
        ctl(Of Object)(f, "txtHasta").Fecha = New Date(2023, 5, 31)
        llamar(f, "txtHasta_Validated", Nothing, EventArgs.Empty)
        ' Picking the advance links it to the slip when it is saved, and generar_lineas later
        ' credits it to descuentos.
        llamar(f, "anticipo_seleccionado", New List(Of Integer) From {anticipo.id})
        conMensajes(Sub() llamar(f, "guardar"))
        Dim b As BoletaSueldo = ctl(Of BoletaSueldo)(f, "m")
        Assert.True(b.id > 0)
        Dim nomina = ctl(Of ComboBox)(f, "cbbNomina")
        ' The payroll name stored on the slip is the one shown as chosen in the combo.
        Assert.Equal(nomina.GetItemText(nomina.SelectedItem), CStr(sql("SELECT nomina FROM boletas_sueldos WHERE id = @p0", b.id)))
        ' The slip is tied to the employee's contract made above.
        Assert.Equal(c, b.contrato)
        f.Close()

        ' Each tuple is (subtotal, group, amount): 4000 and 250 are earnings, 193.2 = 4000 ×
        ' 0.0483 is withheld, and the employer costs 426.8 = 4000 × 0.1067, 40, 40, 333.2 and 300.
        For Each linea In {Tuple.Create("percepciones", "Sueldo", 4000D), Tuple.Create("percepciones", "Bonificación", 250D),
                           Tuple.Create("retenciones", "IGSS", 193.2D), Tuple.Create("gastos", "IGSS Patronal", 426.8D),
                           Tuple.Create("gastos", "IRTRA", 40D), Tuple.Create("gastos", "INTECAP", 40D),
                           Tuple.Create("gastos", "Provisión Aguinaldo", 333.2D), Tuple.Create("gastos", "Provisión Bono 14", 300D)}
            Dim l As New LineaBoletaSueldo()
            l.boleta_sueldo = b.id
            l.grupo = linea.Item2
            l.asignarMontoPorSubtotal(linea.Item1, linea.Item3)
            l.insert()
        Next
        ' actualizarMonto recomputes the amounts from the new lines before the entry is built from
        ' them.
        b.actualizarMonto()
        b.generar_lineas()
        ' Debits are earnings 4250 plus employer costs 426.8 + 40 + 40 + 333.2 + 300, which makes
        ' 5390, and credits must match that total.
        Assert.Equal(5390D, b.total_debe)
        Assert.Equal(b.total_debe, b.total_haber)
        ' Net pay = 4250 - 193.2 withheld - 500 advance = 3556.8.
        Assert.Equal(3556.8D, New BoletaSueldo(b.id).monto_pago)
        Dim haber = Function(n As String) CDec(sql("SELECT sum(haber) FROM lineas_partidas_boletas_sueldos WHERE padre = @p0 AND cuenta_contable = @p1", b.id, cuentas(n)))
        Assert.Equal(3556.8D, haber("sueldos_por_pagar"))
        Assert.Equal(500D, haber("descuentos"))
        ' Each provision is credited to its own provisions account: 333.2 for the aguinaldo and
        ' 300 for the bono 14.
        Assert.Equal(333.2D, haber("provisiones_aguinaldo"))
        Assert.Equal(300D, haber("provisiones_bono14"))
    End Sub

    ''' <summary>Advances and absences number by themselves; each kind of absence on its own.</summary>
    <Fact>
    Public Sub Anticipo_y_ausencias_se_numeran_por_tipo()
        abrirAño(2024)
        Dim rosa = empleado("Rosa AU", "Mar")
        ' The next IGSS leave number is taken before a vacation slip is saved, and it must stay
        ' unchanged afterwards.
        Dim licencia = BoletaAusencia.siguiente(BoletaAusencia.LicenciaIgss)
        Dim v As New BoletaAusencia()
        v.tipo = BoletaAusencia.Vacaciones
        v.numero = BoletaAusencia.siguiente(BoletaAusencia.Vacaciones)
        v.empleado = rosa
        v.fecha_emision = New Date(2024, 7, 1)
        v.desde = New Date(2024, 7, 1)
        v.hasta = New Date(2024, 7, 5)
        v.cantidad = 5
        v.insert()
        ' Saving a vacation slip moves on only the vacation numbering.
        Assert.NotEqual(v.numero, BoletaAusencia.siguiente(BoletaAusencia.Vacaciones))
        Assert.Equal(licencia, BoletaAusencia.siguiente(BoletaAusencia.LicenciaIgss))
        Dim vacaciones = BoletaAusencia.reporteVacaciones(Nothing, New Date(2024, 1, 1), New Date(2024, 12, 31), Nothing)
        ' The vacation report for 2024 has no row for Rosa.
        Assert.Empty(vacaciones.Select("id = " & rosa))
    End Sub
    ''' <summary>
    ''' A configuration made and edited on its screen: a name is required, the columns and the rates
    ''' shown are those saved, and editing it changes the same row.
    ''' </summary>
    <Fact>
    Public Sub Configuracion_de_nomina_desde_su_pantalla()
        Dim nombre = unico("Quincenal CN ")
        Dim f As New Gui.ConfigurarNomina()
        f.Show()
        ' Saving with no name is refused with a message.
        Dim vacio = conMensajes(Sub() llamar(f, "btnGuardar_Click", Nothing, EventArgs.Empty))
        Assert.Contains(vacio, Function(m) m.Contains("El nombre no puede quedar vacío"))
        ctl(Of TextBox)(f, "txtNombre").Text = nombre
        ctl(Of CheckBox)(f, "chkSueldo").Checked = True
        ctl(Of CheckBox)(f, "chkBono14").Checked = False
        Dim id = Integer.MinValue
        ' The Actualizado event hands back the id of the row saved, and id keeps Integer.MinValue
        ' until it fires.
        AddHandler f.Actualizado, Sub(x) id = x
        llamar(f, "btnGuardar_Click", Nothing, EventArgs.Empty)
        Dim c As New ConfiguracionNomina(id)
        Assert.Equal(nombre, c.nombre)
        Assert.True(c.col_sueldo)
        Assert.False(c.col_bono14)
        ' The rates not set on the screen keep their defaults: 0.0483 and 0.1067.
        Assert.Equal(0.0483D, c.igss)
        Assert.Equal(0.1067D, c.igss_patronal)

        Dim g As New Gui.ConfigurarNomina(id)
        g.Show()
        Assert.True(ctl(Of CheckBox)(g, "chkSueldo").Checked)
        ctl(Of CheckBox)(g, "chkAguinaldo").Checked = False
        llamar(g, "btnGuardar_Click", Nothing, EventArgs.Empty)
        Assert.False(New ConfiguracionNomina(id).col_aguinaldo)
        ' Editing through the screen opened with the id changes the same row, so the name still
        ' appears only once.
        Assert.Equal(1, CInt(sql("SELECT count(*) FROM configuracion_nomina WHERE nombre = @p0", nombre)))

        ' A name refused by Guardar does not reach the row when removing the template saves at once.
        Dim h As New Gui.ConfigurarNomina(id)
        h.Show()
        ctl(Of TextBox)(h, "txtNombre").Text = ""
        conMensajes(Sub() llamar(h, "btnGuardar_Click", Nothing, EventArgs.Empty))
        ' btnQuitar saves at once, yet the blank name refused by Guardar must not reach the row.
        conMensajes(Sub() llamar(h, "btnQuitar_Click", Nothing, EventArgs.Empty))
        Assert.Equal(nombre, New ConfiguracionNomina(id).nombre)
    End Sub

    ''' <summary>An advance and a vacation slip made on their screens, each refused first without its amount or days.</summary>
    <Fact>
    Public Sub Anticipo_y_vacaciones_desde_sus_pantallas()
        abrirAño(2027)
        ' unico gives the employee a name of their own, and the checks below find the rows by
        ' employee id.
        Dim juan = empleado(unico("Juan AV "), "Rey")
        Dim a As New Gui.EditarBoletaSueldoAnticipo()
        a.Show()
        llamar(a, "empleado_actualizado", CObj(juan))
        ctl(Of Object)(a, "txtEmision").Fecha = New Date(2027, 2, 10)
        llamar(a, "txtEmision_Validated", Nothing, EventArgs.Empty)
        ' With no amount entered the advance is refused, with a message that the amount must be
        ' greater.
        Dim sinMonto = conMensajes(Sub() llamar(a, "guardar"))
        Assert.Contains(sinMonto, Function(m) m.Contains("el monto debe ser mayor"))
        ctl(Of Object)(a, "txtMonto").Numero = 350D
        llamar(a, "txtMonto_Validated", Nothing, EventArgs.Empty)
        conMensajes(Sub() llamar(a, "guardar"))
        Assert.Equal(350D, CDec(sql("SELECT monto FROM boletas_sueldos_anticipos WHERE empleado = @p0 AND fecha_emision = '2027-02-10'", juan)))

        Dim v As New Gui.EditarBoletaAusencia(BoletaAusencia.Vacaciones)
        v.Show()
        llamar(v, "empleado_actualizado", CObj(juan))
        ctl(Of Object)(v, "txtEmision").Fecha = New Date(2027, 3, 1)
        llamar(v, "txtEmision_Validated", Nothing, EventArgs.Empty)
        ctl(Of Object)(v, "txtDesde").Fecha = New Date(2027, 3, 1)
        llamar(v, "txtDesde_Validated", Nothing, EventArgs.Empty)
        ctl(Of Object)(v, "txtHasta").Fecha = New Date(2027, 3, 3)
        ' The handler name is written "txthasta" here; the vacation slip's dates are set before
        ' its days.
        llamar(v, "txthasta_Validated", Nothing, EventArgs.Empty)
        Dim sinDias = conMensajes(Sub() llamar(v, "guardar"))
        ' With no days entered the vacation slip is refused, and the message names the Días field.
        Assert.Contains(sinDias, Function(m) m.Contains("Días"))
        ctl(Of Object)(v, "txtCantidad").Numero = 3
        llamar(v, "txtCantidad_Validated", Nothing, EventArgs.Empty)
        conMensajes(Sub() llamar(v, "guardar"))
        Assert.Equal(3, CInt(sql("SELECT cantidad FROM boletas_ausencias WHERE empleado = @p0 AND tipo = 'Vacaciones'", juan)))
        ' ver_reporte fills the report manager's data, which holds a single row for this one slip.
        llamar(v, "ver_reporte")
        Dim datos = CType(ctl(Of PerpetuumSoft.Reporting.Components.ReportManager)(v, "ReportManager1").DataSources("Datos"), DataTable)
        Assert.Equal(1, datos.Rows.Count)
    End Sub

    ''' <summary>The instalment a slip pays is described by its loan even when the loan has no description.</summary>
    <Fact>
    Public Sub Cuota_de_prestamo_sin_descripcion_en_la_boleta()
        Dim rut = empleado(unico("Rut CP "), "Sol")
        Dim prestamo = CInt(sql("INSERT INTO prestamos_terceros (numero, fecha_emision, contacto, monto, cuotas, descontar_nomina) VALUES (@p0, '2021-01-01', @p1, 200, 2, true) RETURNING id", unico("P-CP"), rut))
        sql("INSERT INTO lineas_prestamos_terceros (prestamo_terceros, fecha, monto) VALUES (@p0, '2021-03-31', 100), (@p0, '2021-04-30', 100)", prestamo)
        ' The slip is inserted directly for March 2021, with no lines, so only the loan instalment
        ' shows on it.
        Dim id = CInt(sql("INSERT INTO boletas_sueldos (numero, fecha_emision, fecha_contable, pago_desde, pago_hasta, empleado) VALUES (@p0, '2021-03-31', '2021-03-31', '2021-03-01', '2021-03-31', @p1) RETURNING id", unico("CP-"), rut))
        Dim b As New BoletaSueldo(id)
        ' The lowest line id of the loan is its first instalment, the one of 31 March.
        b.asociarCuota(New List(Of Integer) From {CInt(sql("SELECT min(id) FROM lineas_prestamos_terceros WHERE prestamo_terceros = @p0", prestamo))})
        ' With no loan description the text keeps the "Préstamo" label, followed by a double space
        ' and the instalment as 1/2.
        Assert.Equal("Préstamo  - 1/2", b.cuotasPagadas().Rows(0)("descripcion").ToString())
        Assert.Equal(100D, b.total_cuotas_prestamos())
    End Sub

    ''' <summary>
    ''' A slip paid by two cheques: the entry of each cheque debits sueldos por pagar with what that
    ''' cheque pays of the slip, not with the whole slip.
    ''' </summary>
    <Fact>
    Public Sub Boleta_pagada_con_dos_cheques_debita_lo_de_cada_uno()
        abrirAño(2025)
        Dim g As New AsociacionGeneral()
        ' Only sueldos por pagar needs setting, because the check reads only what the cheque entry
        ' debits to it.
        g.sueldos_por_pagar = cuenta(unico("SPP-"), "Sueldos por pagar SPP", "H", True)
        g.update()
        Dim lia = empleado(unico("Lía SPP "), "Mora")
        Dim id = CInt(sql("INSERT INTO boletas_sueldos (numero, fecha_emision, fecha_contable, pago_desde, pago_hasta, empleado) VALUES (@p0, '2025-06-30', '2025-06-30', '2025-06-01', '2025-06-30', @p1) RETURNING id", unico("SPP-"), lia))
        Dim l As New LineaBoletaSueldo()
        l.boleta_sueldo = id
        l.grupo = "Sueldo"
        l.asignarMontoPorSubtotal("percepciones", 3000D)
        l.insert()
        ' actualizar_monto brings the slip's amount up to the 3000 line before it is loaded.
        BoletaSueldo.actualizar_monto(id)
        Dim b As New BoletaSueldo(id)
        Dim cb = Bancos.nuevaCuenta(unico("SPP"))
        ' The slip is paid by two cheques of 1200 and 1800, which add up to 3000.
        For Each monto In {1200D, 1800D}
            Dim t = Bancos.nuevaTransaccion(cb, TiposDocumento.Cheque, New Date(2025, 7, 1), monto)
            ' nueva_linea gives a line for the amount, cast to TransaccionBoletaSueldo, which ties
            ' the cheque to the slip; the False argument is passed as it stands.
            Dim a = DirectCast(b.nueva_linea(monto, False), TransaccionBoletaSueldo)
            a.transaccion = t.id
            a.insert(New Date(2025, 7, 1), b.fecha_emision)
            ' The entry is built for this one cheque and its own line, so it must debit sueldos
            ' por pagar with that cheque's amount and not with the slip's 3000.
            b.generar_lineas_banco(t.id, a.id)
            Assert.Equal(monto, CDec(sql("SELECT sum(debe) FROM lineas_partidas_transacciones WHERE padre = @p0 AND cuenta_contable = @p1", t.id, g.sueldos_por_pagar)))
        Next
    End Sub

    ''' <summary>
    ''' Replacing the advance of a saved slip with another on its screen frees the first one, so
    ''' that it can be taken again, and links the second; also when another advance was picked
    ''' first and then changed before saving.
    ''' </summary>
    <Fact>
    Public Sub Cambiar_el_anticipo_de_una_boleta_libera_el_anterior()
        abrirAño(2028)
        Dim noe = empleado(unico("Noé CA "), "Cruz")
        contrato(noe, New Date(2027, 1, 1), 3000D)
        Dim anticipos As New List(Of Integer)
        ' Three advances of 300, 400 and 500 for the same employee and the same date, kept by
        ' index in anticipos.
        For Each monto In {300D, 400D, 500D}
            Dim a As New BoletaSueldoAnticipo()
            a.numero = unico("ANT-CA")
            a.fecha = New Date(2028, 4, 10)
            a.empleado = noe
            a.monto = monto
            a.insert()
            anticipos.Add(a.id)
        Next
        configuracion(unico("Mensual CA "))
        Dim f As New Gui.EditarBoletaSueldo()
        llamar(f, "cliente_seleccionado", CObj(noe))
        ctl(Of Object)(f, "txtEmision").Fecha = New Date(2028, 4, 30)
        llamar(f, "txtEmision_Validated", Nothing, EventArgs.Empty)
        ctl(Of Object)(f, "txtDesde").Fecha = New Date(2028, 4, 1)
        llamar(f, "txtdesde_Validated", Nothing, EventArgs.Empty)
        ctl(Of Object)(f, "txtHasta").Fecha = New Date(2028, 4, 30)
        llamar(f, "txtHasta_Validated", Nothing, EventArgs.Empty)
        ' The slip is saved with the third advance first, and the check confirms the link.
        llamar(f, "anticipo_seleccionado", New List(Of Integer) From {anticipos(2)})
        conMensajes(Sub() llamar(f, "guardar"))
        Dim id = ctl(Of BoletaSueldo)(f, "m").id
        Assert.Equal(id, CInt(sql("SELECT boleta_sueldo FROM boletas_sueldos_anticipos WHERE id = @p0", anticipos(2))))
        ' Replacing it with the first and saving frees the third, whose boleta_sueldo goes back to
        ' null, and links the first.
        llamar(f, "anticipo_seleccionado", New List(Of Integer) From {anticipos(0)})
        conMensajes(Sub() llamar(f, "guardar"))
        f.Close()
        Assert.IsType(Of DBNull)(sql("SELECT boleta_sueldo FROM boletas_sueldos_anticipos WHERE id = @p0", anticipos(2)))
        Assert.Equal(id, CInt(sql("SELECT boleta_sueldo FROM boletas_sueldos_anticipos WHERE id = @p0", anticipos(0))))

        ' A slip loaded by id and given the second advance frees the first; the slip's own
        ' anticipo column then names the second.
        Dim g As New Gui.EditarBoletaSueldo(id)
        llamar(g, "anticipo_seleccionado", New List(Of Integer) From {anticipos(1)})
        conMensajes(Sub() llamar(g, "guardar"))
        g.Close()
        Assert.IsType(Of DBNull)(sql("SELECT boleta_sueldo FROM boletas_sueldos_anticipos WHERE id = @p0", anticipos(0)))
        Assert.Equal(id, CInt(sql("SELECT boleta_sueldo FROM boletas_sueldos_anticipos WHERE id = @p0", anticipos(1))))
        Assert.Equal(anticipos(1), CInt(sql("SELECT anticipo FROM boletas_sueldos WHERE id = @p0", id)))

        Dim h As New Gui.EditarBoletaSueldo(id)
        ' Two picks before one save: the third, never saved, must stay free, and the second, saved
        ' before, is freed in favour of the first.
        llamar(h, "anticipo_seleccionado", New List(Of Integer) From {anticipos(2)})
        llamar(h, "anticipo_seleccionado", New List(Of Integer) From {anticipos(0)})
        conMensajes(Sub() llamar(h, "guardar"))
        h.Close()
        Assert.IsType(Of DBNull)(sql("SELECT boleta_sueldo FROM boletas_sueldos_anticipos WHERE id = @p0", anticipos(1)))
        Assert.IsType(Of DBNull)(sql("SELECT boleta_sueldo FROM boletas_sueldos_anticipos WHERE id = @p0", anticipos(2)))
        Assert.Equal(id, CInt(sql("SELECT boleta_sueldo FROM boletas_sueldos_anticipos WHERE id = @p0", anticipos(0))))
    End Sub

End Class

''' <summary>Work contracts (EditarContratoTrabajo) with their weekly schedule and print data.</summary>
Public Class ContaContratosTests
    Inherits Prueba
    <Fact>
    Public Sub Contrato_con_horario_se_guarda_e_imprime()
        ' Born on 31 December thirty years ago: she turns thirty only on the last day of the year.
        Dim hoy = Dal.Pg.Servidor.fecha
        Dim id = CInt(sql("INSERT INTO contactos (nombres, apellidos, sexo, dpi, nacimiento) VALUES ('Marta CT', 'Lima', 'F', '2345678901234', @p0) RETURNING id", New Date(hoy.Year - 30, 12, 31)))
        Dim f As New Gui.EditarContratoTrabajo(New Contacto(id))
        f.Show()
        ctl(Of TextBox)(f, "txtPuesto").Text = "Contadora"
        ctl(Of ComboBox)(f, "cbbFrecuenciaPago").SelectedItem = ContratoTrabajo.FrecuenciaPago.Mensual
        ctl(Of Object)(f, "txtDiaPagoMensual").Numero = 30
        ' With no salary entered, guardar is refused with a message.
        Dim sinSueldo = conMensajes(Sub() llamar(f, "guardar"))
        Assert.Contains(sinSueldo, Function(m) m.Contains("Debe ingresar un sueldo"))

        ' A sum typed with a trailing operator is refused with the message, not a crash.
        Dim txtSueldo = ctl(Of TextBox)(f, "txtSueldo")
        ' A trailing "+" leaves an incomplete sum; validar must show the message and return True
        ' instead of throwing.
        txtSueldo.Text = "3500+"
        Dim rechazado As Object = Nothing
        Assert.Contains(conMensajes(Sub() rechazado = llamar(txtSueldo, "validar")), Function(m) m.Contains("Por favor ingrese un número"))
        Assert.True(CBool(rechazado))
        ' Times left blank stay blank when their boxes are left again, and are stored as no time.
        For Each nombre In {"txtMartesInicio", "txtMartesFin"}
            Dim hora = ctl(Of TextBox)(f, nombre)
            hora.Text = ""
            ' Leaving the box twice must keep it blank, and after guardar the Tuesday start and
            ' end are stored as null.
            llamar(hora, "validar")
            llamar(hora, "validar")
            Assert.Equal("", hora.Text)
        Next
        ctl(Of Object)(f, "txtSueldo").Numero = 3500D
        ctl(Of Object)(f, "txtDesde").Fecha = New Date(2020, 1, 1)
        ctl(Of Object)(f, "txtLunesInicio").Hora = New TimeSpan(8, 0, 0)
        ctl(Of Object)(f, "txtLunesFin").Hora = New TimeSpan(17, 0, 0)
        ctl(Of Object)(f, "txtLunesDescanso").Numero = 1D
        ' A salary, start date and Monday hours of 8:00 to 17:00 with one hour of rest are enough
        ' for guardar to store the contract.
        conMensajes(Sub() llamar(f, "guardar"))
        Dim contrato = CInt(sql("SELECT id FROM contratos_trabajo WHERE contacto = @p0", id))
        Assert.Equal(3500D, CDec(sql("SELECT sueldo_base FROM contratos_trabajo WHERE id = @p0", contrato)))
        ' The age stored is computed from the server's date, as explained at the birthday above.
        Assert.Equal(If(hoy.Month = 12 AndAlso hoy.Day = 31, 30, 29), CInt(sql("SELECT edad_empleado FROM contratos_trabajo WHERE id = @p0", contrato)))
        Assert.Equal(New TimeSpan(17, 0, 0), CType(sql("SELECT lunes_fin FROM horarios_contrato_trabajo WHERE contrato = @p0", contrato), TimeSpan))
        Assert.IsType(Of DBNull)(sql("SELECT coalesce(martes_inicio, martes_fin) FROM horarios_contrato_trabajo WHERE contrato = @p0", contrato))
        ' Starting in 2020 with no end date, the contract is the one in force today.
        Assert.Equal(contrato, Contacto.contratoVigente(id, Date.Today, Date.Today))
        ' Leaving Monday's end copies it to the days after; the totals then skip Tuesday's blank start.
        llamar(f, "actualizarHorariosSiguientesDias", ctl(Of Control)(f, "txtLunesFin"), EventArgs.Empty)
        f.Close()

        Dim guardado As New ContratoTrabajo(contrato)
        Using rm As New PerpetuumSoft.Reporting.Components.ReportManager()
            ' The print template fills the report manager's Datos table from the saved contract,
            ' so the job title can be read back from it.
            guardado.templateImpresion(rm, New PerpetuumSoft.Reporting.Components.InlineReportSlot())
            Assert.Equal("Contadora", CStr(CType(rm.DataSources("Datos"), DataTable).Rows(0)("nombre_puesto")))
        End Using
    End Sub
    ''' <summary>The scan chosen on a contract is copied to the documents folder under the contract's name, where Ver finds it.</summary>
    <Fact>
    Public Sub Contrato_guarda_su_escaneo()
        Dim carpeta = Path.Combine(Path.GetTempPath(), unico("escaneos-"))
        Directory.CreateDirectory(carpeta)
        ' The documents folder is pointed at a temp folder of its own, and reloading the
        ' parameters makes the session use it.
        sql("UPDATE parametros SET carpeta_imagenes_documentos = @p0", carpeta)
        Sesion.recargarParametros()
        Dim escaneo = Path.Combine(Path.GetTempPath(), unico("firmado-") & ".pdf")
        ' The file only needs a PDF header; its extension decides the name of the copy.
        File.WriteAllText(escaneo, "%PDF-1.4")
        Dim id = CInt(sql("INSERT INTO contactos (nombres, apellidos, sexo) VALUES (@p0, 'Lopez', 'F') RETURNING id", unico("Ines ")))
        Dim f As New Gui.EditarContratoTrabajo(New Contacto(id))
        f.Show()
        ctl(Of TextBox)(f, "txtPuesto").Text = "Recepcionista"
        ctl(Of Object)(f, "txtSueldo").Numero = 3000D
        ctl(Of Object)(f, "txtDesde").Fecha = New Date(2020, 1, 1)
        conMensajes(Sub() llamar(f, "guardar"))
        Dim contrato = CInt(sql("SELECT id FROM contratos_trabajo WHERE contacto = @p0", id))
        ' The contract is saved first, so its id exists for the copy's name.
        llamar(f, "btnImagen_Click", Nothing, EventArgs.Empty)
        Dim picker = ctl(Of Gui.SeleccionarImagen)(f, "f_imagen")
        conArchivo(escaneo, Sub() llamar(picker, "btnBuscar_Click", Nothing, EventArgs.Empty))
        ctl(Of Button)(picker, "btnAceptar").PerformClick()
        ' The copy is named after the table and the contract id, in the documents folder.
        Dim copia = Path.Combine(carpeta, "contratos_trabajo-" & contrato & ".pdf")
        Assert.True(File.Exists(copia))
        Assert.Equal(copia, Sesion.archivoImagen(ctl(Of ContratoTrabajo)(f, "m")))
        f.Close()
    End Sub

End Class

''' <summary>Files for the authorities: the IGSS monthly file, the ISR files and the employer's report.</summary>
Public Class ContaArchivosTests
    Inherits Prueba
    Private Shared Function boleta(empleado As Integer, fecha As Date, ParamArray lineas() As Object) As Integer
        ' The slip number joins the employee and the date, and the period runs from the first of
        ' the month to the given date.
        Dim b = CInt(sql("INSERT INTO boletas_sueldos (numero, fecha_emision, fecha_contable, pago_desde, pago_hasta, empleado) VALUES ('AR-' || @p0 || '-' || @p1::date, @p1, @p1, date_trunc('month', @p1::date), @p1, @p0) RETURNING id", empleado, fecha))
        ' lineas is read in threes (subtotal column, group, amount); the column name is put into
        ' the SQL text, and the group and amount are passed as parameters.
        For i = 0 To lineas.Length - 1 Step 3
            sql("INSERT INTO lineas_boletas_sueldos (boleta_sueldo, grupo, " & CStr(lineas(i)) & ") VALUES (@p0, @p1, @p2)", b, lineas(i + 1), lineas(i + 2))
        Next
        Return b
    End Function

    <Fact>
    Public Sub Archivo_IGSS_planilla_y_ausencias()
        ' The two given names and two surnames let the check confirm that the IGSS file splits
        ' them into separate fields.
        Dim id = CInt(sql("INSERT INTO contactos (nombres, apellidos, codigo_igss, nit) VALUES ('Juan Carlos', 'Mena Rios', '100200300', '555-1') RETURNING id"))
        ' The contract starts on 10 February, which is the alta date that the file must carry.
        sql("INSERT INTO contratos_trabajo (numero, contacto, inicio, sueldo_base, jornada) VALUES ('IG-1', @p0, '2025-02-10', 3000, 1)", id)
        boleta(id, New Date(2025, 2, 28), "percepciones", "Sueldo", 1900D, "percepciones", "Bonificación", 158.33D,
               "retenciones", "IGSS", 91.77D, "gastos", "IGSS Patronal", 202.73D)
        ' A suspension in February must appear in the file's suspended section.
        sql("INSERT INTO boletas_ausencias (tipo, numero, empleado, desde, hasta, cantidad) VALUES ('Suspensión IGSS', 'S-IG', @p0, '2025-02-20', '2025-02-22', 3)", id)
        Using f As New Gui.GenerarArchivoIGSS()
            f.Show()
            ctl(Of ComboBox)(f, "cbbMes").SelectedValue = 2
            ctl(Of Object)(f, "txtAño").Numero = 2025
            ' btnLlenar fills the grid for the month and year chosen.
            llamar(f, "btnLlenar_Click", Nothing, EventArgs.Empty)
            Dim planilla = CType(ctl(Of DataGridView)(f, "dgvLineas").DataSource, DataTable)
            Dim fila = planilla.Select("afiliacion = '100200300'").Single()
            Assert.Equal(1900D, CDec(fila("sueldo")))
            Assert.Equal(New Date(2025, 2, 10), CDate(fila("alta")))
            Assert.Equal("Carlos", CStr(fila("segundo_nombre")))

            ctl(Of TextBox)(f, "txtVersion").Text = "2.1.0"
            ctl(Of Object)(f, "txtEmision").Fecha = New Date(2025, 3, 5)
            ' The employer's IGSS number is put on the session company, because the file's header
            ' carries it.
            Sesion.empresa.patronal = "55"
            Dim ruta = Path.Combine(Path.GetTempPath(), "igss-" & Guid.NewGuid().ToString("N") & ".txt")
            Dim avisos = conArchivo(ruta, Sub() llamar(f, "btnGenerar_Click", Nothing, EventArgs.Empty))
            Assert.Contains(avisos, Function(m) m.Contains("Archivo generado"))
            Dim texto = File.ReadAllText(ruta)
            ' The header joins version, emission date, employer number, month and year with "|".
            Assert.StartsWith("2.1.0|05/03/2025|55|2|2025|", texto)
            Assert.Contains("100200300|Juan|Carlos|Mena|Rios||1900.00|10/02/2025|", texto)
            Assert.Contains("|100200300|Juan|Carlos|Mena|Rios||20/02/2025|22/02/2025", texto)
            ' The suspension's line comes after the "[suspendidos]" marker.
            Assert.True(texto.IndexOf("[suspendidos]") < texto.IndexOf("|20/02/2025|"))
        End Using
    End Sub

    ''' <summary>
    ''' The ISR projection and the ISR withheld (.xls) and the employer's report (.xlsx), written
    ''' by their screens to the file chosen, take the year's slips.
    ''' </summary>
    <Fact>
    Public Sub ISR_e_informe_del_empleador()
        Dim id = CInt(sql("INSERT INTO contactos (nombres, apellidos, nit, sexo, estado_civil, dpi) VALUES ('Lucia', 'Vega', '777-7', 'F', 'Casada', '3456789012345') RETURNING id"))
        sql("INSERT INTO contratos_trabajo (numero, contacto, inicio, sueldo_base, bonificacion, jornada) VALUES ('IS-1', @p0, '2020-01-01', 6000, 250, 1)", id)
        ' Two slips, for January and February, each with 6000 salary, 250 bonus and 120 ISR.
        boleta(id, New Date(2026, 1, 31), "percepciones", "Sueldo", 6000D, "percepciones", "Bonificación", 250D, "retenciones", "ISR", 120D)
        boleta(id, New Date(2026, 2, 28), "percepciones", "Sueldo", 6000D, "percepciones", "Bonificación", 250D, "retenciones", "ISR", 120D)
        ' hoja writes the file through the screen for February 2026 and returns the employee's
        ' row. Its key "7777" matches the NIT '777-7' written without the dash.
        Dim hoja = Function(tipo As Gui.GenerarISREmpleados.Tipo)
                       Dim ruta = Path.Combine(Path.GetTempPath(), "isr-" & Guid.NewGuid().ToString("N") & ".xls")
                       Using f As New Gui.GenerarISREmpleados(tipo)
                           f.Show()
                           ctl(Of Object)(f, "txtAño").Numero = 2026
                           ctl(Of ComboBox)(f, "cbbMes").SelectedValue = 2
                           conArchivo(ruta, Sub() llamar(f, "btnGenerar_Click", Nothing, EventArgs.Empty))
                       End Using
                       Using archivo = File.OpenRead(ruta)
                           Dim h = New NPOI.HSSF.UserModel.HSSFWorkbook(archivo).GetSheetAt(0)
                           Return Enumerable.Range(1, h.LastRowNum).Select(Function(n) h.GetRow(n)).Single(Function(x) x.GetCell(0).StringCellValue = "7777")
                       End Using
                   End Function
        Dim p = hoja(Gui.GenerarISREmpleados.Tipo.Proyeccion)
        ' The projection puts the yearly salary at 6000 × 12 = 72000.
        Assert.Equal(72000.0, p.GetCell(3).NumericCellValue)
        Assert.Equal(0.0, p.GetCell(36).NumericCellValue)
        Assert.Equal(3477.6, p.GetCell(39).NumericCellValue, 2)
        Dim r = hoja(Gui.GenerarISREmpleados.Tipo.Retenciones)
        ' The withholdings file takes February's slip: 6000 of salary and 120 of ISR.
        Assert.Equal(6000.0, r.GetCell(1).NumericCellValue)
        Assert.Equal(120.0, r.GetCell(2).NumericCellValue)

        Dim xlsx = Path.Combine(Path.GetTempPath(), "informe-" & Guid.NewGuid().ToString("N") & ".xlsx")
        Using f As New Gui.GenerarInformeEmpleador()
            f.Show()
            Dim años = ctl(Of ComboBox)(f, "cbbAño")
            ' The year is chosen by its index among the combo's rows, found by the "periodo"
            ' field.
            años.SelectedIndex = años.Items.Cast(Of DataRowView).ToList().FindIndex(Function(x) CInt(x("periodo")) = 2026)
            conArchivo(xlsx, Sub() llamar(f, "btnGenerar_Click", Nothing, EventArgs.Empty))
        End Using
        Using ep As New OfficeOpenXml.ExcelPackage(New FileInfo(xlsx))
            Dim ws = ep.Workbook.Worksheets(1)
            ' The employee's row is found by the contact id in column 1.
            Dim fila = Enumerable.Range(2, ws.Dimension.End.Row - 1).Single(Function(n) Convert.ToInt32(ws.Cells(n, 1).Value) = id)
            Assert.Equal(2, Convert.ToInt32(ws.Cells("R" & fila).Value))
            Assert.Equal(2, Convert.ToInt32(ws.Cells("J" & fila).Value))
            ' The year's two slips add up to 2 × 6000 = 12000 of salary and 2 × 250 = 500 of
            ' bonus.
            Assert.Equal(12000D, Convert.ToDecimal(ws.Cells("AH" & fila).Value))
            Assert.Equal(500D, Convert.ToDecimal(ws.Cells("AI" & fila).Value))
        End Using
    End Sub
End Class

''' <summary>An entry loaded again, and the ledger's delete of each kind it lists.</summary>
Public Class ContaPolizaYMayorTests
    Inherits Prueba

    ''' <summary>
    ''' An entry issued on the last day of a closed month and booked in the next, open one: loaded
    ''' again it keeps its accounting date, and so it can still be deleted.
    ''' </summary>
    <Fact>
    Public Sub Poliza_cargada_conserva_su_fecha_contable()
        abrirAño(2007)
        ' March 2007 is closed, while April, the accounting month, stays open.
        sql("DELETE FROM meses_abiertos WHERE annio = 2007 AND mes = 3")
        Dim p As New Poliza()
        p.emision = New Date(2007, 3, 31)
        p.fecha_contable = New Date(2007, 4, 2)
        p.concepto = "Fecha contable PF"
        ' The class name is qualified here, because Poliza alone would point at the module's
        ' helper function.
        p.numero = DORSANIA.Poliza.siguiente(Nothing)
        p.tipo_documento = TiposDocumento.Poliza
        p.insert()
        Dim cargada As New Poliza(p.id)
        Assert.Equal(New Date(2007, 3, 31), cargada.emision)
        Assert.Equal(New Date(2007, 4, 2), cargada.fecha_contable)
        ' The entry can be deleted because its accounting date falls in open April, although it
        ' was issued in closed March.
        cargada.delete()
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM polizas WHERE id = @p0", p.id)))
    End Sub

    ''' <summary>
    ''' The ledger deletes an issued VAT withholding and a sale in dollars from their rows, as it
    ''' deletes the other documents it lists.
    ''' </summary>
    <Fact>
    Public Sub Mayor_elimina_retencion_iva_emitida_y_venta_en_dolares()
        abrirAño(2005)
        Dim dia = New Date(2005, 6, 10)
        Dim caja = cuenta(unico("ME"), "Caja ME", "D", True)
        Dim r As New Retencion
        r.tipo_documento = TiposDocumento.RetencionIvaEmitida
        r.numero = unico("RE")
        r.emision = dia
        r.fecha_contable = dia
        r.insert()
        ' The withholding's single entry line debits caja with 15, so it shows on caja's debit
        ' side.
        sql("INSERT INTO lineas_partidas_retenciones (padre, cuenta_contable, debe) VALUES (@p0, @p1, 15)", r.id, caja)
        Dim venta = CInt(sql("INSERT INTO ventas (tipo_documento, serie, numero, nombre, fecha_emision, fecha_contable, monto, anulado, es_dolarizada) " &
                             "VALUES (@p0, @p1, '1', 'Cliente ME', @p2, @p2, 40, false, true) RETURNING id", CInt(TiposDocumento.VentaDolares), nuevaSerie("ME").serie, dia))
        sql("INSERT INTO lineas_partidas_ventas (padre, cuenta_contable, debe) VALUES (@p0, @p1, 40)", venta, caja)

        Using f As New Gui.HistorialCuentaContable(New CuentaContable(caja), New Date(2005, 12, 31))
            ctl(Of DateTimePicker)(f, "dtDel").Value = New Date(2005, 1, 1)
            Dim debe = CType(ctl(Of DataGridView)(f, "dgvDebe").DataSource, DataView)
            For Each id In {r.id, venta}
                ' Each document is found on the debit side by its id and deleted from its row with
                ' eliminar_uno.
                Dim fila = debe.Cast(Of DataRowView).Single(Function(x) CInt(x("id")) = id)
                Dim mensajes = conMensajes(Sub() llamar(f, "eliminar_uno", fila("tipodoc"), fila("id")))
                Assert.Contains(mensajes, Function(m) m.Contains("Desea eliminar"))
            Next
        End Using
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM retenciones WHERE id = @p0", r.id)))
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM ventas WHERE id = @p0", venta)))
    End Sub

    ''' <summary>
    ''' Deleting several ledger rows at once, among them a purchase credit note that the ledger
    ''' may not delete, says so of the note and deletes the rest.
    ''' </summary>
    <Fact>
    Public Sub Mayor_elimina_varios_y_rechaza_la_nota_de_compra()
        abrirAño(2004)
        Dim dia = New Date(2004, 6, 10)
        Dim caja = cuenta(unico("MV"), "Caja MV", "D", True)
        Dim nota = CInt(sql("INSERT INTO notas_compras (tipo_documento, serie, numero, nombre, fecha_emision, fecha_contable, monto) " &
                            "VALUES (@p0, 'MV', @p1, 'Proveedor MV', @p2, @p2, 30) RETURNING id", CInt(TiposDocumento.NotaCreditoCompra), unico(), dia))
        sql("INSERT INTO lineas_partidas_notas_compras (padre, cuenta_contable, debe) VALUES (@p0, @p1, 30)", nota, caja)
        ' A plain entry with a single 20 debit line on caja; together with the note that makes the
        ' 2 debit rows asserted below.
        Dim p = poliza(dia, "Varios MV", {{caja, 20D, 0D}})

        Using f As New Gui.HistorialCuentaContable(New CuentaContable(caja), New Date(2004, 12, 31))
            ' The form is shown so that selecting the grid rows takes effect, and both debit rows
            ' are selected.
            f.Show()
            ctl(Of DateTimePicker)(f, "dtDel").Value = New Date(2004, 1, 1)
            Dim debe = ctl(Of DataGridView)(f, "dgvDebe")
            For Each fila As DataGridViewRow In debe.Rows
                fila.Selected = True
            Next
            Assert.Equal(2, debe.SelectedRows.Count)
            ' eliminar_varios works through the selected rows, refusing the purchase note with a
            ' message and deleting the entry.
            Dim mensajes = conMensajes(Sub() llamar(f, "eliminar_varios", debe))
            Assert.Contains(mensajes, Function(m) m.Contains("No tiene permitido eliminar la nota"))
        End Using
        ' The note is still there, while the entry has been deleted.
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM notas_compras WHERE id = @p0", nota)))
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM polizas WHERE id = @p0", p.id)))
    End Sub
End Class

End Namespace
