Imports System.Reflection
Imports Npgsql

''' <summary>
''' Accounting and payroll. Each test keeps its documents in a year of its own (the books run by
''' calendar year), so that the balances it reads hold only its own rows.
''' </summary>
Public Module ContaAyudas
    Public Function sql(texto As String, ParamArray valores() As Object) As Object
        Using cn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            cn.Open()
            Using cm As New NpgsqlCommand(texto, cn)
                For i = 0 To valores.Length - 1
                    cm.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
                Next
                Return cm.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>A control or field of a form, as its designer declares it.</summary>
    Public Function ctl(Of T)(f As Object, nombre As String) As T
        Dim tipo = f.GetType()
        Do While tipo IsNot Nothing
            Dim p = tipo.GetProperty(nombre, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return CType(p.GetValue(f, Nothing), T)
            Dim c = tipo.GetField(nombre, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If c IsNot Nothing Then Return CType(c.GetValue(f), T)
            tipo = tipo.BaseType
        Loop
        Throw New MissingMemberException(f.GetType().Name, nombre)
    End Function

    Public Function llamar(f As Object, metodo As String, ParamArray args() As Object) As Object
        Dim tipo = f.GetType()
        Do While tipo IsNot Nothing
            Dim m = tipo.GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly) _
                        .FirstOrDefault(Function(x) x.Name = metodo AndAlso x.GetParameters().Length = args.Length)
            If m IsNot Nothing Then
                Try
                    Return m.Invoke(f, args)
                Catch ex As TargetInvocationException
                    Throw ex.InnerException
                End Try
            End If
            tipo = tipo.BaseType
        Loop
        Throw New MissingMethodException(f.GetType().Name, metodo)
    End Function

    ''' <summary>
    ''' Runs accion while answering every message box it shows with its default button (OK, or Yes
    ''' for a question), and returns their texts.
    ''' </summary>
    Public Function conMensajes(accion As Action) As List(Of String)
        Dim textos As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.GetType().Name.Contains("MessageBox") Then
                                       textos.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)) & " " & f.Text)
                                       Dim si = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes OrElse b.DialogResult = DialogResult.OK)
                                       If si IsNot Nothing Then si.PerformClick() Else f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            accion()
        Finally
            t.Stop()
        End Try
        Return textos
    End Function

    ''' <summary>Every month of the year open for documents.</summary>
    Public Sub abrirAño(año As Integer)
        sql("INSERT INTO meses_abiertos (annio, mes) SELECT @p0, m FROM generate_series(1, 12) m ON CONFLICT DO NOTHING", año)
    End Sub

    ''' <summary>An account of the chart, made as Nomenclatura makes it (with its relations).</summary>
    Public Function cuenta(codigo As String, nombre As String, saldo As String, balance As Boolean, Optional padre As Integer = 0) As Integer
        Dim c As New CuentaContable()
        c.codigo = codigo
        c.nombre = nombre
        c.saldo = saldo
        c.balance = balance
        c.activo = True
        c.recibe_movimiento = True
        c.padre = padre
        c.insert()
        Return c.id
    End Function

    ''' <summary>A journal entry with its lines, each (account, debe, haber).</summary>
    Public Function poliza(fecha As Date, concepto As String, lineas As Decimal(,), Optional fiscal As Boolean = True,
                           Optional escenario As String = Nothing) As Poliza
        Dim p As New Poliza()
        p.emision = fecha
        p.concepto = concepto
        p.escenario = escenario
        p.numero = Poliza.siguiente(escenario)
        p.tipo_documento = TiposDocumento.Poliza
        p.fiscal = fiscal
        p.insert()
        For i = 0 To lineas.GetLength(0) - 1
            Dim l = p.new_linea()
            l.padre = p.id
            l.cuenta_contable = CInt(lineas(i, 0))
            l.debe = lineas(i, 1)
            l.haber = lineas(i, 2)
            l.insert()
        Next
        Return p
    End Function

    ''' <summary>
    ''' A small chart under codes that begin with prefijo: assets (cash, bank), equity, income and
    ''' expenses, in a year of its own with a capital entry, a sale and a wage.
    ''' </summary>
    Public Class Libros
        Public activo, caja, banco, patrimonio, capital, ingresos, ventas, gastos, sueldos As Integer
        Public ReadOnly año As Integer

        Public Sub New(prefijo As String, año As Integer)
            Me.año = año
            abrirAño(año)
            activo = cuenta(prefijo & "1", "Activo " & prefijo, "D", True)
            caja = cuenta(prefijo & "11", "Caja " & prefijo, "D", True, activo)
            banco = cuenta(prefijo & "12", "Bancos " & prefijo, "D", True, activo)
            patrimonio = cuenta(prefijo & "3", "Patrimonio " & prefijo, "H", True)
            capital = cuenta(prefijo & "31", "Capital " & prefijo, "H", True, patrimonio)
            ingresos = cuenta(prefijo & "4", "Ingresos " & prefijo, "H", False)
            ventas = cuenta(prefijo & "41", "Ventas " & prefijo, "H", False, ingresos)
            gastos = cuenta(prefijo & "5", "Gastos " & prefijo, "D", False)
            sueldos = cuenta(prefijo & "51", "Sueldos " & prefijo, "D", False, gastos)
            poliza(New Date(año, 1, 5), "Capital", New Decimal(,) {{caja, 1000, 0}, {capital, 0, 1000}})
            poliza(New Date(año, 2, 10), "Venta", New Decimal(,) {{banco, 500, 0}, {ventas, 0, 500}})
            poliza(New Date(año, 3, 15), "Sueldo", New Decimal(,) {{sueldos, 200, 0}, {caja, 0, 200}})
        End Sub
    End Class
End Module

''' <summary>Contabilidad (CuentasContables): the balances in its views.</summary>
Public Class ContaCuentasContablesTests
    Public Sub New()
        Base.conectar()
    End Sub

    Private Shared Function filas(f As Gui.CuentasContables) As DataView
        Return CType(ctl(Of DataGridView)(f, "dgvLista").DataSource, DataView)
    End Function

    <Fact>
    Public Sub Contabilidad_muestra_saldos_balance_y_resultados()
        Dim l As New Libros("CC", 2011)
        sql("INSERT INTO conta.reportes_cuentas_titulos (titulo, cuenta_contable) SELECT id, @p0 FROM conta.reportes_titulos WHERE reporte = -1 AND orden = 1", l.ingresos)
        sql("INSERT INTO conta.reportes_cuentas_titulos (titulo, cuenta_contable) SELECT id, @p0 FROM conta.reportes_titulos WHERE reporte = -1 AND orden = 2", l.gastos)
        Using f As New Gui.CuentasContables()
            ctl(Of DateTimePicker)(f, "dtFecha").Value = New Date(2011, 12, 31)
            Dim caja = filas(f).Cast(Of DataRowView).Single(Function(r) CInt(r("id")) = l.caja)
            Assert.Equal(800D, CDec(caja("debe")))
            Assert.Equal(ctl(Of ToolStripStatusLabel)(f, "lblTotalDebe").Text, ctl(Of ToolStripStatusLabel)(f, "lblTotalHaber").Text)

            ctl(Of ComboBox)(f, "comboFiltro").SelectedIndex = 4
            Assert.Equal("1,300.00", ctl(Of ToolStripStatusLabel)(f, "lblTotalDebe").Text)
            Assert.Equal("1,300.00", ctl(Of ToolStripStatusLabel)(f, "lblTotalHaber").Text)

            ctl(Of ComboBox)(f, "comboFiltro").SelectedIndex = 8
            Dim resultado = filas(f).Cast(Of DataRowView).Single(Function(r) CStr(r("nombre")) = "Resultado del ejercicio")
            Assert.Equal(300D, CDec(resultado("saldo")))

            ctl(Of ComboBox)(f, "comboFiltro").SelectedIndex = 1
            ctl(Of ComboBox)(f, "comboFechas").SelectedItem = ctl(Of ComboBox)(f, "comboFechas").Items.Cast(Of DictionaryEntry).First(Function(x) CInt(x.Key) = 2011)
            Dim intermensual = filas(f).Cast(Of DataRowView).Single(Function(r) CInt(r("id")) = l.caja)
            Assert.Equal(1000D, CDec(intermensual("saldo2")))
            Assert.Equal(800D, CDec(intermensual("saldo3")))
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
        poliza(New Date(2012, 4, 1), "Ajuste administrativo", New Decimal(,) {{l.sueldos, 50, 0}, {l.caja, 0, 50}}, fiscal:=False)
        poliza(New Date(2012, 4, 2), "Presupuesto", New Decimal(,) {{l.banco, 70, 0}, {l.ventas, 0, 70}}, escenario:="Plan SN")
        Dim al As New Date(2012, 12, 31)

        Dim saldos = CuentaContable.lista_con_saldos(al, False, "< sin escenario >")
        Assert.Equal(750D, CDec(saldos.Select("id = " & l.caja).Single()("debe")))
        Assert.Equal(1000D, CDec(saldos.Select("id = " & l.capital).Single()("haber")))
        Assert.Empty(saldos.Select("id = " & l.activo))

        Dim balance = CuentaContable.balance_general(al, False, "")
        Assert.Equal(1250D, CDec(balance.Select("id = " & l.activo).Single()("saldo")))
        Assert.Equal(CuentaContable.gran_total_activo(al, False, ""), CuentaContable.gran_total_pasivo_y_patrimonio(al, False, ""))

        Assert.Equal(800D, CDec(CuentaContable.balance_general(al, True, "").Select("id = " & l.caja).Single()("saldo")))
        Assert.Equal(570D, CDec(CuentaContable.balance_general(al, False, "Plan SN").Select("id = " & l.banco).Single()("saldo")))

        Assert.Equal(750D, CuentaContable.saldo_inicial(l.caja, New Date(2012, 12, 31), False, ""))
        abrirAño(2013)
        Assert.Equal(0D, CuentaContable.saldo_inicial(l.caja, New Date(2013, 6, 1), False, ""))
        Assert.Equal(200D, CuentaContable.saldo_final("H", 100, 30, 130))
    End Sub
End Class

''' <summary>An account's ledger (HistorialCuentaContable).</summary>
Public Class ContaMayorTests
    Public Sub New()
        Base.conectar()
    End Sub

    <Fact>
    Public Sub Mayor_muestra_debe_haber_y_saldo_y_elimina_el_documento()
        Dim l As New Libros("MY", 2014)
        Using f As New Gui.HistorialCuentaContable(New CuentaContable(l.activo), New Date(2014, 12, 31))
            ctl(Of DateTimePicker)(f, "dtDel").Value = New Date(2014, 1, 1)
            Dim debe = CType(ctl(Of DataGridView)(f, "dgvDebe").DataSource, DataView)
            Dim haber = CType(ctl(Of DataGridView)(f, "dgvHaber").DataSource, DataView)
            Assert.Equal({1000D, 500D}, debe.Cast(Of DataRowView).Select(Function(r) CDec(r("monto"))).ToArray())
            Assert.Equal(200D, CDec(haber.Cast(Of DataRowView).Single()("monto")))
            Assert.Contains("1,300.00", ctl(Of Control)(f, "lblSaldo").Text)

            Dim sueldo = haber.Cast(Of DataRowView).Single()
            Dim mensajes = conMensajes(Sub() llamar(f, "eliminar_uno", sueldo("tipodoc"), sueldo("id")))
            Assert.Contains(mensajes, Function(m) m.Contains("Desea eliminar la póliza"))
            Assert.Equal(0, CInt(sql("SELECT count(*) FROM lineas WHERE padre = @p0", CInt(sueldo("id")))))
            Assert.Contains("1,500.00", ctl(Of Control)(f, "lblSaldo").Text)
        End Using
    End Sub

    ''' <summary>The opening balance counts from 1 January; the ledger of a parent takes its sub-accounts.</summary>
    <Fact>
    Public Sub Mayor_saldo_inicial_y_subcuentas()
        Dim l As New Libros("MI", 2015)
        Dim mayor = CuentaContable.mayor_debe(l.activo, New Date(2015, 2, 1), New Date(2015, 12, 31), False, "")
        Assert.Equal(l.banco, CInt(mayor.Rows.Cast(Of DataRow).Single()("cuenta_contable")))
        Assert.Equal(1000D, CuentaContable.saldo_inicial(l.activo, New Date(2015, 2, 1), False, ""))
        Assert.Equal(0D, CuentaContable.saldo_inicial(l.activo, New Date(2015, 1, 1), False, ""))
        Assert.Equal(200D, CuentaContable.total_haber(l.activo, New Date(2015, 1, 1), New Date(2015, 12, 31), False, ""))
    End Sub
End Class

''' <summary>The chart of accounts (Nomenclatura, EditarCuentaContable).</summary>
Public Class ContaNomenclaturaTests
    Public Sub New()
        Base.conectar()
    End Sub

    <Fact>
    Public Sub Nomenclatura_agrega_subcuenta_y_elimina_rama()
        Dim raiz = cuenta("NM1", "Raíz NM", "D", True)
        Dim f As New Gui.EditarCuentaContable(raiz, Integer.MinValue)
        f.Show()
        Assert.Equal("NM11", ctl(Of TextBox)(f, "txtCodigo").Text)
        ctl(Of TextBox)(f, "txtNombre").Text = "Hija NM"
        llamar(f, "guardar")
        Dim hija = CInt(sql("SELECT id FROM cuentas_contables WHERE codigo = 'NM11'"))
        Assert.Equal(New Integer() {0, 1}, {CInt(sql("SELECT nivel FROM relaciones WHERE padre = @p0 AND hijo = @p0", hija)),
                                            CInt(sql("SELECT nivel FROM relaciones WHERE padre = @p0 AND hijo = @p1", raiz, hija))})
        Assert.Equal("NM12", CuentaContable.siguiente(raiz))
        Dim nieta = cuenta("NM111", "Nieta NM", "D", True, hija)
        Assert.Equal(2, CInt(sql("SELECT nivel FROM relaciones WHERE padre = @p0 AND hijo = @p1", raiz, nieta)))

        Using n As New Gui.Nomenclatura()
            Dim arbol = ctl(Of TreeView)(n, "treeNomen")
            arbol.SelectedNode = arbol.Nodes.Find(CStr(raiz), True)(0)
            conMensajes(Sub() llamar(n, "eliminar_arbol"))
        End Using
        Assert.Equal(0, CInt(sql("SELECT count(*) FROM cuentas_contables WHERE codigo LIKE 'NM1%'")))
    End Sub

    ''' <summary>A branch with entries can't be deleted; codes without a parent number on from the top level.</summary>
    <Fact>
    Public Sub Cuenta_con_movimiento_no_se_elimina()
        Dim l As New Libros("NE", 2016)
        Dim ex = Record.Exception(Sub() Call New CuentaContable(l.activo).delete())
        Assert.IsAssignableFrom(Of NpgsqlException)(ex)
        Assert.Contains("tiene movimientos", ex.Message)
        Assert.True(New CuentaContable(l.caja).tiene_movimiento)
        Assert.False(New CuentaContable(l.activo).tiene_movimiento)
    End Sub
End Class

''' <summary>Account associations (Asociaciones, AsociacionesGenerales).</summary>
Public Class ContaAsociacionesTests
    Public Sub New()
        Base.conectar()
    End Sub

    <Fact>
    Public Sub Asociaciones_de_categoria_y_generales()
        Dim ventas = cuenta("AS41", "Ventas AS", "H", False)
        sql("INSERT INTO categorias (id) VALUES ('Repuestos AS') ON CONFLICT DO NOTHING")
        Dim a As New AsociacionCategoria()
        a.categoria = "Repuestos AS"
        a.cuenta_contable = ventas
        a.insert()
        Using f As New Gui.Asociaciones()
            Dim filas = CType(ctl(Of DataGridView)(f, "dgvLista").DataSource, DataView)
            Dim fila = filas.Cast(Of DataRowView).Single(Function(r) CStr(r("asociacion")) = "Repuestos AS")
            Assert.Equal(1, CInt(fila("tipo")))
            Assert.Equal("AS41 - Ventas AS", CStr(fila("cuenta_contable")))
        End Using
        Assert.Equal(ventas, AsociacionCategoria.cuenta_contable_de("Repuestos AS"))

        Dim g As New AsociacionGeneral()
        g.sueldos = ventas
        g.update()
        Assert.Equal(ventas, New AsociacionGeneral().sueldos)
    End Sub
End Class

''' <summary>Custom accounting reports and the income-statement structure.</summary>
Public Class ContaReportesPersonalizadosTests
    Public Sub New()
        Base.conectar()
    End Sub

    <Fact>
    Public Sub Reporte_personalizado_con_titulos_cuentas_y_formula()
        Dim l As New Libros("RP", 2017)
        Dim r As New ReporteContable()
        r.nombre = "Resumen RP"
        r.insert()
        Dim titulos As New List(Of ReporteTitulo)
        For Each t In {Tuple.Create(1, "Ingresos del {del} al {al}", ""), Tuple.Create(2, "Gastos", ""), Tuple.Create(3, "Utilidad", "1-2")}
            Dim rt As New ReporteTitulo()
            rt.reporte = r.id
            rt.orden = t.Item1
            rt.nombre = t.Item2
            rt.operacion = t.Item3
            rt.insert()
            titulos.Add(rt)
        Next
        For Each par In {Tuple.Create(0, l.ingresos), Tuple.Create(1, l.gastos)}
            Dim c As New ReporteCuentaTitulo()
            c.titulo = titulos(par.Item1).id
            c.cuenta_contable = par.Item2
            c.insert()
        Next
        Assert.Empty(ReporteCuentaTitulo.cuentas_contables(r.id, False, True).Select("id = " & l.ingresos))

        Dim datos = ReportesContables.personalizado(Nothing, New Date(2017, 1, 1), New Date(2017, 12, 31), Nothing, r.id.ToString)
        Assert.Equal("Ingresos del 01/01/2017 al 31/12/2017", CStr(datos.Rows(0)("grupo")))
        Assert.Equal(500D, CDec(datos.Rows(0)("saldo")))
        Assert.Equal(300D, CDec(datos.Select("orden = 3").Single()("saldo")))
    End Sub

    ''' <summary>
    ''' Amounts by type (balance, opening, movement), hidden accounts, accounts without movement,
    ''' and a formula that isn't one.
    ''' </summary>
    <Fact>
    Public Sub Tipos_de_monto_cuentas_ocultas_y_formula_invalida()
        Dim l As New Libros("RT", 2018)
        Dim r As New ReporteContable()
        r.nombre = "Caja RT"
        r.insert()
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
        uno(1, ReporteTitulo.TipoMonto.Saldo, False, False, {l.caja, l.capital})
        uno(2, ReporteTitulo.TipoMonto.Inicial, True, False, {l.caja})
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
        mala.operacion = "1;DROP"
        mala.insert()
        Dim ex = Record.Exception(Sub() ReportesContables.personalizado(Nothing, New Date(2018, 3, 1), New Date(2018, 3, 31), Nothing, r.id.ToString))
        Assert.Contains("solo puede tener números de orden", ex.Message)
    End Sub
End Class

''' <summary>Open and closed months (MesesAbiertos, MesAbierto.permitido).</summary>
Public Class ContaMesesTests
    Public Sub New()
        Base.conectar()
    End Sub

    <Fact>
    Public Sub Mes_cerrado_rechaza_documentos_y_abierto_los_admite()
        Dim caja = cuenta("MC11", "Caja MC", "D", True)
        Dim p As New Poliza()
        p.emision = New Date(2019, 5, 10)
        p.numero = "MC-1"
        Assert.Throws(Of MesCerradoException)(Sub() p.insert())

        Using f As New Gui.MesesAbiertos()
            ctl(Of ComboBox)(f, "cbbMes").SelectedValue = 5
            ctl(Of Object)(f, "txtAnnio").Numero = 2019
            Assert.True(CBool(llamar(f, "agregar_linea")))
            Dim repetido = conMensajes(Sub() Assert.False(CBool(llamar(f, "agregar_linea"))))
            Assert.Contains(repetido, Function(m) m.Contains("ya se encuentra abierto"))
        End Using
        Assert.True(MesAbierto.permitido(New Date(2019, 5, 31)))
        Assert.False(MesAbierto.permitido(New Date(2019, 6, 1)))
        p.insert()
        Dim l = p.new_linea()
        l.padre = p.id
        l.cuenta_contable = caja
        l.debe = 10
        l.insert()
        sql("DELETE FROM meses_abiertos WHERE annio = 2019 AND mes = 5")
        Assert.Throws(Of MesCerradoException)(Sub() l.delete())
        Assert.Throws(Of MesCerradoException)(Sub() p.delete())
    End Sub
End Class
