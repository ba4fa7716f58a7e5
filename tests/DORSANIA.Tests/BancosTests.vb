Namespace Bancos

''' <summary>
''' Banks, funds, bank transactions, employee loans and projects. Each test works on accounts,
''' funds and projects of its own, in a year of its own where dates matter.
''' </summary>
Public Module BancosAyudas
    Public Function nuevoBanco(nombre As String) As Banco
        Dim b As New Banco()
        b.nombre = nombre
        b.abreviatura = nombre.Substring(0, 3).ToUpper()
        b.insert()
        Return b
    End Function

    ''' <summary>An account of a bank of its own, as EditarCuentaBancaria saves it.</summary>
    Public Function nuevaCuenta(numero As String, Optional moneda As Integer = 1) As CuentaBancaria
        Dim c As New CuentaBancaria()
        c.banco = nuevoBanco("Banco " & numero).id
        c.numero = numero
        c.nombre = "Cuenta " & numero
        c.moneda = moneda
        c.empresa = Sesion.empresa.id
        c.orden = CuentaBancaria.siguiente_orden()
        c.insert()
        Return New CuentaBancaria(c.id)
    End Function

    ''' <summary>A transaction as EditarTransaccion saves it (tipo 5 cheque, 6 depósito, 7 débito, 8 crédito).</summary>
    Public Function nuevaTransaccion(c As CuentaBancaria, tipo As TiposDocumento, fecha As Date, monto As Decimal,
                                Optional nombre As String = "Nombre", Optional categoria As Integer = Integer.MinValue) As Transaccion
        Dim t As New Transaccion()
        t.tipo_documento = tipo
        t.cuenta_bancaria = c.id
        t.numero = Transaccion.siguiente(tipo, c.id)
        t.serie = Transaccion.numeroCuentaParaSerie(c.id)
        t.nombre = nombre
        t.concepto = "Concepto " & nombre
        t.emision = fecha
        t.fecha_operacion = fecha
        t.monto = monto
        t.categoria = If(categoria = Integer.MinValue, If(tipo = TiposDocumento.Cheque OrElse tipo = TiposDocumento.DebitoBanco, -2, -1), categoria)
        t.usuario = Dal.Pg.ConnString.usuario
        t.insert()
        Return t
    End Function

    Public Function nuevoContacto(nombre As String) As Integer
        Return CInt(sql("INSERT INTO contactos (nombres, apellidos) VALUES (@p0, 'Prueba') RETURNING id", nombre))
    End Function

    ''' <summary>A project as EditarProyecto saves it.</summary>
    Public Function nuevoProyecto(codigo As String, inicio As Date, Optional vence As Date = Nothing) As Proyecto
        Dim p As New Proyecto()
        p.codigo = codigo
        p.descripcion = "Proyecto " & codigo
        p.cliente = nuevoContacto("Cliente " & codigo)
        p.fecha_inicio = inicio
        p.fecha_vence = vence
        p.insert()
        Return New Proyecto(p.id)
    End Function

    Public Function fila(t As DataTable, columna As String, valor As Object) As DataRow
        Return t.Rows.Cast(Of DataRow).Single(Function(r) Object.Equals(r(columna), valor))
    End Function
End Module

''' <summary>Bancos: the accounts with their balances, the bank list and the print layouts.</summary>
Public Class BancosCuentasTests
    Inherits Prueba

    Public Sub New()
        abrirAño(2013)
        abrirAño(2014)
    End Sub

    ''' <summary>
    ''' The real balance counts every valid transaction up to the date, the bank balance only the
    ''' reconciled ones; the flows add each category by month and by year.
    ''' </summary>
    <Fact>
    Public Sub Cuentas_muestran_saldos_y_flujos()
        Dim c = nuevaCuenta("CS-2013")
        Dim d = nuevaTransaccion(c, TiposDocumento.Deposito, New Date(2013, 2, 3), 1000)
        d.conciliar(True, False)
        nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2013, 3, 4), 300)
        nuevaTransaccion(c, TiposDocumento.DebitoBanco, New Date(2014, 1, 5), 10)
        Dim anulado = nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2013, 3, 5), 50)
        anulado.anulado = True
        anulado.update()

        Dim saldo = fila(CuentaBancaria.lista(New Date(2013, 12, 31)), "id", c.id)
        Assert.Equal(700D, CDec(saldo("saldo")))
        Assert.Equal(1000D, CDec(saldo("saldo_banco")))

        Dim mensual = CuentaBancaria.listaIntermensual(2013).Select("nombre = 'NO ASIGNADA' AND tipo = 'egresos' AND moneda = 'GTQ'")
        Assert.True(CDec(mensual.Single()("saldo3")) >= 300D)
        Dim anual = CuentaBancaria.listaInteranual(2014).Select("tipo = 'ingresos' AND nombre = 'NO ASIGNADA'").Single()
        Assert.True(CDec(anual("saldo2")) >= 1000D)
    End Sub
End Class

''' <summary>Bancos: create, edit and delete accounts and banks; the layouts of each account.</summary>
Public Class BancosEdicionTests
    Inherits Prueba

    Public Sub New()
        abrirAño(2015)
    End Sub

    ''' <summary>
    ''' Making an account fiscal carries the flag to its transactions in the same save; an account
    ''' with transactions cannot be deleted, an empty one can.
    ''' </summary>
    <Fact>
    Public Sub Cuenta_se_edita_y_solo_se_elimina_vacia()
        Dim c = nuevaCuenta("CE-2015")
        Dim t = nuevaTransaccion(c, TiposDocumento.Deposito, New Date(2015, 4, 1), 100)
        Assert.False(t.fiscal)
        c.fiscal = True
        c.update()
        Assert.True(New Transaccion(t.id).fiscal)
        Assert.Throws(Of Dal.LlaveForaneaException)(Sub() c.delete())

        Dim vacia = nuevaCuenta("CV-2015")
        vacia.delete()
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM cuentas_bancarias WHERE id = @p0", vacia.id)))
    End Sub

    ''' <summary>EditarBanco saves what is typed and refuses a bank without a name.</summary>
    <Fact>
    Public Sub Banco_se_guarda_desde_su_editor()
        Using f As New Gui.EditarBanco()
            f.Show()
            ctl(Of TextBox)(f, "txtAbreviatura").Text = "BEB"
            Dim avisos = conMensajes(Sub() llamar(f, "guardar"))
            Assert.Single(avisos)
            Assert.Equal(0L, CLng(sql("SELECT count(*) FROM bancos WHERE abreviatura = 'BEB'")))
            ctl(Of TextBox)(f, "txtNombre").Text = "Banco del Editor"
            llamar(f, "guardar")
        End Using
        Dim lista = Banco.lista()
        Assert.Equal("BEB", CStr(fila(lista, "nombre", "Banco del Editor")("abreviatura")))
    End Sub

    <Fact>
    Public Sub ListaBancos_doble_clic_tras_buscar_sin_seleccion_no_abre_editor()
        sql("INSERT INTO bancos (nombre, abreviatura) VALUES ('Banco Lista Doble', 'BLD')")
        Using f As New Gui.ListaBancos()
            f.Show()
            ctl(Of TextBox)(f, "txtBuscar").Text = "Lista Doble"
            Dim lst = ctl(Of ListBox)(f, "lstBancos")
            Assert.Equal(-1, lst.SelectedIndex)
            llamar(f, "lstBancos_DoubleClick", lst, EventArgs.Empty)
            Assert.Empty(Application.OpenForms.OfType(Of Gui.EditarBanco)())
        End Using
    End Sub

    ''' <summary>
    ''' Subir stores a layout file on the selected account, Bajar writes it back, Quitar removes it,
    ''' and Bajar Original writes the document type's original layout.
    ''' </summary>
    <Fact>
    Public Sub Formatos_de_cheques_se_suben_bajan_y_quitan()
        Dim c = nuevaCuenta("CF-2015")
        Dim archivo = Path.GetTempFileName()
        File.WriteAllText(archivo, "<Report Name=""Cheque CF""/>")
        Using f As New Gui.Bancos()
            f.Show()
            Dim grid = ctl(Of DataGridView)(f, "dgvLista")
            grid.ClearSelection()
            grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("id").Value) = c.id).Selected = True

            llamar(f, "subirArchivo", archivo, False)
            Assert.Equal("<Report Name=""Cheque CF""/>", New CuentaBancaria(c.id).formato_cheques)
            Assert.True(CBool(fila(CuentaBancaria.lista(Date.Today), "id", c.id)("tiene_formato_cheques")))

            Dim copia = Path.GetTempFileName()
            conMensajes(Sub() llamar(f, "bajarArchivo", copia, False))
            Assert.Equal("<Report Name=""Cheque CF""/>", File.ReadAllText(copia))

            conMensajes(Sub() llamar(f, "bajarArchivoOriginal", copia, False))
            Assert.Equal(CStr(sql("SELECT formato_original FROM formatos WHERE tipodoc = 'cheques'")), File.ReadAllText(copia))

            conMensajes(Sub() llamar(f, "btnQuitar_Click", ctl(Of Button)(f, "btnQuitar"), EventArgs.Empty))
            Assert.False(CBool(fila(CuentaBancaria.lista(Date.Today), "id", c.id)("tiene_formato_cheques")))
        End Using
    End Sub
End Class

''' <summary>An account's history, its reconciliation, the categories and the print data.</summary>
Public Class BancosHistorialTests
    Inherits Prueba

    Public Sub New()
        abrirAño(2016)
    End Sub

    ''' <summary>
    ''' Income and expenses are split by the sign of the document type and kept to the range;
    ''' reconciling moves an amount from in-transit to the bank balance.
    ''' </summary>
    <Fact>
    Public Sub Historial_separa_ingresos_y_egresos_y_concilia()
        Dim c = nuevaCuenta("HI-2016")
        nuevaTransaccion(c, TiposDocumento.Deposito, New Date(2016, 1, 10), 800)
        nuevaTransaccion(c, TiposDocumento.CreditoBanco, New Date(2016, 1, 11), 20)
        Dim ch = nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2016, 1, 12), 300)
        nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2016, 2, 1), 99)

        Dim del As New Date(2016, 1, 1), al As New Date(2016, 1, 31)
        Assert.Equal(2, CuentaBancaria.historial_ingresos(c.id, del, al).Rows.Count)
        Assert.Equal(1, CuentaBancaria.historial_egresos(c.id, del, al).Rows.Count)
        Assert.Equal(820D, CuentaBancaria.total_movimientos_ingresos(c.id, del, al))
        Assert.Equal(300D, CuentaBancaria.total_movimientos_egresos(c.id, del, al))

        Dim antes As New CuentaBancaria.Saldo(c.id, al)
        Assert.Equal(520D, antes.real)
        Assert.Equal(0D, antes.banco)
        Assert.Equal(520D, antes.en_transito)
        Assert.Equal(antes.real, antes.banco + antes.documentos + antes.notas)

        ch.conciliar(True, False)
        Dim despues As New CuentaBancaria.Saldo(c.id, al)
        Assert.Equal(-300D, despues.banco)
        Assert.DoesNotContain(Transaccion.lista_conciliacion(c.id, al).Rows.Cast(Of DataRow), Function(r) CInt(r("id")) = ch.id)
    End Sub

    ''' <summary>
    ''' The reconciliation window marks what is double-clicked or entered, and lists every type
    ''' under "< todos >".
    ''' </summary>
    <Fact>
    Public Sub Conciliacion_marca_la_seleccion()
        Dim c = nuevaCuenta("CO-2016")
        Dim d = nuevaTransaccion(c, TiposDocumento.Deposito, New Date(2016, 3, 1), 50)
        nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2016, 3, 2), 20)
        Using f As New Gui.Conciliaciones(c.id)
            f.Show()
            ctl(Of DateTimePicker)(f, "dtFecha").Value = New Date(2016, 3, 31)
            Dim grid = ctl(Of DataGridView)(f, "dgvLista")
            Assert.Equal(2, grid.Rows.Count)
            grid.ClearSelection()
            grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("id").Value) = d.id).Selected = True
            llamar(f, "conciliar_seleccion")
            Assert.True(New Transaccion(d.id).conciliada)
            Assert.Equal(1, grid.Rows.Count)
        End Using
    End Sub

    ''' <summary>
    ''' The text searched for in the reconciliation window still narrows the list after the date
    ''' is changed.
    ''' </summary>
    <Fact>
    Public Sub Conciliacion_conserva_la_busqueda_al_cambiar_la_fecha()
        Dim c = nuevaCuenta("CB-2016")
        nuevaTransaccion(c, TiposDocumento.Deposito, New Date(2016, 6, 1), 50, "Pago de luz")
        nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2016, 6, 2), 20, "Pago de agua")
        Using f As New Gui.Conciliaciones(c.id)
            f.Show()
            Dim fecha = ctl(Of DateTimePicker)(f, "dtFecha")
            fecha.Value = New Date(2016, 6, 30)
            ctl(Of TextBox)(f, "txtBuscar").Text = "luz"
            Dim grid = ctl(Of DataGridView)(f, "dgvLista")
            Assert.Equal(1, grid.Rows.Count)
            fecha.Value = New Date(2016, 7, 31)
            Assert.Equal(1, grid.Rows.Count)
        End Using
    End Sub

    ''' <summary>
    ''' A category with transactions cannot simply be deleted; deleting it as "no asignada" moves
    ''' its transactions to -1 (income) or -2 (expenses) first.
    ''' </summary>
    <Fact>
    Public Sub Categoria_con_transacciones_se_elimina_como_no_asignada()
        Dim cat As New Transaccion.Categorias()
        cat.nombre = "Viáticos 2016"
        cat.tipo = Transaccion.CategoriaTipo.Egresos
        cat.guardar(cat.nombre, cat.tipo)
        Dim c = nuevaCuenta("CA-2016")
        Dim t = nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2016, 4, 1), 10, categoria:=cat.id)

        Assert.Throws(Of Dal.LlaveForaneaException)(Sub() Transaccion.Categorias.eliminar(cat.id))
        Transaccion.Categorias.eliminar_y_marcar_no_asignada(cat.id)
        Assert.Equal(CInt(Transaccion.CategoriaNoAsociada.Egresos), New Transaccion(t.id).categoria)
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM categorias_transacciones WHERE id = @p0", cat.id)))
    End Sub

    ''' <summary>
    ''' The print data of selected transactions: one row each with the amount in words in the
    ''' account's currency, related to its journal lines and funds.
    ''' </summary>
    <Fact>
    Public Sub Impresion_de_transacciones_lleva_monto_en_letras()
        Dim c = nuevaCuenta("IM-2016")
        Dim t = nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2016, 5, 1), 150.5D)
        Dim ds = CuentaBancaria.imprimirTransacciones(t.id)
        Assert.Equal(5, ds.Tables.Count)
        Dim r = ds.Tables("Transacciones").Rows.Cast(Of DataRow).Single()
        Assert.Equal(spell_numero(150.5D, "QUETZAL", "QUETZALES"), CStr(r("monto_letras")))
        Assert.Equal(4, ds.Relations.Count)
        ' A cheque numbered without digits neither stops the list of cheques to print nor the printing.
        Dim sinDigitos = nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2016, 5, 2), 10D)
        sql("UPDATE transacciones SET numero = 'SN' WHERE id = @p0", sinDigitos.id)
        Assert.Equal(2, c.listaCheques().Count)
        Assert.Equal(t.id, CInt(c.chequesImpresion(t.numero, t.numero).Tables("Transacciones").Rows.Cast(Of DataRow).Single()("id_transaccion")))
    End Sub
End Class

''' <summary>Funds: what each transaction assigns to them, their balances and their history.</summary>
Public Class BancosFondosTests
    Inherits Prueba

    Public Sub New()
        abrirAño(2017)
    End Sub

    Private Shared Function fondo(nombre As String, moneda As Integer) As FondoBanco
        Dim f As New FondoBanco()
        f.codigo = FondoBanco.siguiente()
        f.nombre = nombre
        f.contacto = nuevoContacto("Responsable " & nombre)
        f.moneda = moneda
        f.fecha_inicio = New Date(2017, 1, 1)
        f.insert()
        Return New FondoBanco(f.id)
    End Function

    ''' <summary>
    ''' A fund's income and expenses come from the lines that assign transactions to it; closing it
    ''' moves it to the closed list.
    ''' </summary>
    <Fact>
    Public Sub Fondo_suma_sus_lineas_y_se_cierra()
        Dim c = nuevaCuenta("FO-2017")
        Dim f = fondo("Fondo obra 2017", 1)
        For Each x In {(nuevaTransaccion(c, TiposDocumento.Deposito, New Date(2017, 2, 1), 1000), 600D),
                       (nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2017, 2, 5), 300), 100D)}
            Dim l As New LineaFondoBanco()
            l.fondo_bancos = f.id
            l.transaccion = x.Item1.id
            l.monto = x.Item2
            l.insert()
        Next
        Dim abierto = fila(FondoBanco.lista(Date.Today, True), "id", f.id)
        Assert.Equal(600D, CDec(abierto("ingresos")))
        Assert.Equal(500D, CDec(abierto("saldo")))
        Assert.Equal(500D, New FondoBanco.Saldo(f.id, New Date(2017, 12, 31)).real)
        Assert.Equal(1, FondoBanco.historial_egresos(f.id, New Date(2017, 1, 1), New Date(2017, 12, 31)).Rows.Count)

        f.fecha_fin = New Date(2017, 6, 30)
        f.update()
        Assert.DoesNotContain(FondoBanco.lista(Date.Today, True).Rows.Cast(Of DataRow), Function(r) CInt(r("id")) = f.id)
        Assert.Contains(FondoBanco.lista(Date.Today, False).Rows.Cast(Of DataRow), Function(r) CInt(r("id")) = f.id)
    End Sub

    ''' <summary>
    ''' The fund list as of a date counts only the lines of transactions issued up to that date.
    ''' </summary>
    <Fact>
    Public Sub Lista_de_fondos_al_dia_pedido()
        Dim c = nuevaCuenta("FL-2017")
        Dim f = fondo("Fondo al día 2017", 1)
        For Each x In {(New Date(2017, 3, 1), 400D), (New Date(2017, 9, 1), 150D)}
            Dim l As New LineaFondoBanco()
            l.fondo_bancos = f.id
            l.transaccion = nuevaTransaccion(c, TiposDocumento.Deposito, x.Item1, x.Item2).id
            l.monto = x.Item2
            l.insert()
        Next
        Assert.Equal(400D, CDec(fila(FondoBanco.lista(New Date(2017, 6, 30), True), "id", f.id)("saldo")))
        Assert.Equal(550D, CDec(fila(FondoBanco.lista(New Date(2017, 12, 31), True), "id", f.id)("saldo")))
    End Sub

    ''' <summary>
    ''' RepartirEnFondos on a dollar account takes the amount in dollars and stores its local value
    ''' at the transaction's rate; it refuses more than the transaction has left.
    ''' </summary>
    <Fact>
    Public Sub Reparto_en_fondos_de_cuenta_en_dolares()
        Dim c = nuevaCuenta("FD-2017", 2)
        Dim t = nuevaTransaccion(c, TiposDocumento.Deposito, New Date(2017, 3, 1), 100)
        t.tasa_dolares = 7.5D
        t.update()
        Dim f = fondo("Fondo dólares 2017", 2)
        Using r As New Gui.RepartirEnFondos(New Transaccion(t.id), True)
            r.Show()
            Dim combo = ctl(Of ComboBox)(r, "cbbFondo")
            combo.SelectedValue = f.id
            ctl(Of General.Controles.TextBoxDecimal)(r, "txtMonto").Numero = 150
            Dim avisos = conMensajes(Sub() llamar(r, "guardar"))
            Assert.Single(avisos)
            combo.SelectedValue = f.id
            ctl(Of General.Controles.TextBoxDecimal)(r, "txtMonto").Numero = 40
            conMensajes(Sub() llamar(r, "guardar"))
        End Using
        Dim l = CuentaBancariaFondo(t.id)
        Assert.Equal(40D, CDec(l("monto_dolares")))
        Assert.Equal(300D, CDec(l("monto")))
        Assert.Equal(60D, New Transaccion(t.id).por_asignar_a_fondos)
    End Sub

    ''' <summary>
    ''' Editing a line in RepartirEnFondos saves the line being edited, even after another row is
    ''' clicked, and refuses more than the transaction has left plus the line's own amount.
    ''' </summary>
    <Fact>
    Public Sub Editar_una_linea_del_reparto_en_fondos()
        Dim c = nuevaCuenta("FE-2017")
        Dim t = nuevaTransaccion(c, TiposDocumento.Deposito, New Date(2017, 4, 1), 100)
        Dim f = fondo("Fondo edición 2017", 1)
        For Each monto In {60D, 30D}
            Dim l As New LineaFondoBanco()
            l.fondo_bancos = f.id
            l.transaccion = t.id
            l.monto = monto
            l.insert()
        Next
        Dim montos = Function() New Transaccion(t.id).lineas_fondos().Rows.Cast(Of DataRow).Select(Function(x) CDec(x("monto"))).OrderBy(Function(x) x).ToArray()
        Using r As New Gui.RepartirEnFondos(New Transaccion(t.id), True)
            r.Show()
            Dim grid = ctl(Of DataGridView)(r, "dgvLineas")
            Dim fila = Function(monto As Decimal) grid.Rows.Cast(Of DataGridViewRow).First(Function(x) CDec(x.Cells(4).Value) = monto)
            Dim txtMonto = ctl(Of General.Controles.TextBoxDecimal)(r, "txtMonto")

            ' 10 are left, so the line of 30 may grow to 40 and no further.
            grid.CurrentCell = fila(30D).Cells(1)
            llamar(r, "editar_linea")
            txtMonto.Numero = 50
            Assert.Single(conMensajes(Sub() llamar(r, "guardar")))
            Assert.Equal({30D, 60D}, montos())

            ' The line of 60 is edited; a click on the other row before saving changes nothing.
            llamar(r, "limpiar")
            grid.CurrentCell = fila(60D).Cells(1)
            llamar(r, "editar_linea")
            grid.CurrentCell = fila(30D).Cells(1)
            txtMonto.Numero = 55
            Assert.Empty(conMensajes(Sub() llamar(r, "guardar")))
        End Using
        Assert.Equal({30D, 55D}, montos())
    End Sub

    Private Shared Function CuentaBancariaFondo(transaccion As Integer) As DataRow
        Return New Transaccion(transaccion).lineas_fondos().Rows.Cast(Of DataRow).Single()
    End Function

    ''' <summary>
    ''' The movement report of a fund, printed from the fund list, opens in a preview with the
    ''' chosen range and the fund's lines.
    ''' </summary>
    <Fact>
    Public Sub Movimiento_de_un_fondo_se_muestra()
        Dim c = nuevaCuenta("FM-2017")
        Dim f = fondo("Fondo movimiento 2017", 1)
        Dim l As New LineaFondoBanco()
        l.fondo_bancos = f.id
        l.transaccion = nuevaTransaccion(c, TiposDocumento.Deposito, New Date(2017, 5, 2), 700).id
        l.monto = 250
        l.insert()
        Using b As New Gui.Bancos()
            b.Show()
            ctl(Of ComboBox)(b, "comboTipo").SelectedIndex = 1
            Dim grid = ctl(Of DataGridView)(b, "dgvLista")
            grid.ClearSelection()
            grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("id").Value) = f.id).Selected = True
            conDialogos(Of Gui.SeleccionarRango)(Sub() llamar(b, "imprimir_movimiento"),
                Sub(d)
                    ctl(Of DateTimePicker)(d, "dtDel").Value = New Date(2017, 5, 1)
                    ctl(Of DateTimePicker)(d, "dtAl").Value = New Date(2017, 5, 31)
                    ctl(Of Button)(d, "btnAceptar").PerformClick()
                End Sub)
            Dim vista = Application.OpenForms.OfType(Of PreviewReport)().Single()
            Dim texto = vista.ReportViewer.Document.ToString()
            vista.Close()
            Assert.Contains("del: 01/05/2017", texto)
            Assert.Contains("250.00", texto)
        End Using
    End Sub

    ''' <summary>
    ''' The project reports of the Fondos menu do nothing while the search leaves no fund in the list.
    ''' </summary>
    <Fact>
    Public Sub Reportes_por_proyecto_sin_fondo_en_la_lista()
        fondo("Fondo proyectos 2017", 1)
        Using b As New Gui.Bancos()
            b.Show()
            ctl(Of ComboBox)(b, "comboTipo").SelectedIndex = 1
            ctl(Of TextBox)(b, "txtBuscar").Text = "ningún fondo se llama así"
            Assert.Empty(ctl(Of DataGridView)(b, "dgvLista").SelectedRows)
            For Each item In {"ReporteDeGastosPorProyectoToolStripMenuItem", "ReporteDeTransaccionesPorProyectoToolStripMenuItem"}
                Assert.Empty(conDialogos(Of Gui.SeleccionarFecha)(Sub() ctl(Of ToolStripMenuItem)(b, item).PerformClick(),
                    Sub(d) ctl(Of Button)(d, "btnAceptar").PerformClick()))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Refrescar Lista of the Fondos menu reloads the fund list with the lines saved meanwhile.
    ''' </summary>
    <Fact>
    Public Sub Refrescar_lista_de_fondos_toma_las_lineas_nuevas()
        Dim c = nuevaCuenta("FR-2017")
        Dim f = fondo("Fondo refresco 2017", 1)
        Using b As New Gui.Bancos()
            b.Show()
            ctl(Of ComboBox)(b, "comboTipo").SelectedIndex = 1
            Dim l As New LineaFondoBanco()
            l.fondo_bancos = f.id
            l.transaccion = nuevaTransaccion(c, TiposDocumento.Deposito, New Date(2017, 6, 1), 90).id
            l.monto = 90
            l.insert()
            ctl(Of ToolStripMenuItem)(b, "ToolStripMenuItem1").PerformClick()
            Dim grid = ctl(Of DataGridView)(b, "dgvLista")
            Assert.Equal(90D, CDec(grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("id").Value) = f.id).Cells("saldo").Value))
        End Using
    End Sub
End Class

''' <summary>A bank transaction: numbering, closed months, links, journal entry and splits.</summary>
Public Class BancosTransaccionesTests
    Inherits Prueba

    Public Sub New()
        abrirAño(2018)
    End Sub

    Private Shared Function prestamo(contacto As Integer, monto As Decimal, fecha As Date) As PrestamoTerceros
        Dim p As New PrestamoTerceros()
        p.numero = PrestamoTerceros.siguiente()
        p.contacto = contacto
        p.fecha = fecha
        p.fecha_operacion = fecha
        p.monto = monto
        p.cuotas = 3
        p.primera_cuota = fecha.AddMonths(1)
        p.descripcion = "Préstamo de prueba"
        p.insert()
        Return New PrestamoTerceros(p.id)
    End Function

    ''' <summary>
    ''' Each type and account numbers on from its last number; a month that is not open takes no
    ''' transactions.
    ''' </summary>
    <Fact>
    Public Sub Numeracion_por_tipo_y_cuenta_y_mes_cerrado()
        Dim c = nuevaCuenta("NU-2018")
        Assert.Equal("00001", Transaccion.siguiente(TiposDocumento.Cheque, c.id))
        Dim t = nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2018, 1, 2), 10)
        Assert.Equal("00001", t.numero)
        Assert.Equal("00002", Transaccion.siguiente(TiposDocumento.Cheque, c.id))
        Assert.Equal("00001", Transaccion.siguiente(TiposDocumento.Deposito, c.id))
        Assert.Equal(c.ref_moneda.abreviatura, "GTQ")
        Assert.StartsWith(New Banco(c.banco).abreviatura & "-", t.serie)
        Assert.Throws(Of MesCerradoException)(Sub() nuevaTransaccion(c, TiposDocumento.Cheque, New Date(1990, 1, 2), 10))
    End Sub

    ''' <summary>
    ''' A stored transaction keeps its accounting date when loaded, also where it differs from its issue
    ''' date, and a change to it is refused while that date's month is closed.
    ''' </summary>
    <Fact>
    Public Sub Transaccion_cargada_conserva_su_fecha_contable()
        Dim t = nuevaTransaccion(nuevaCuenta("FC-2018"), TiposDocumento.Deposito, New Date(2018, 8, 1), 40)
        Dim cerrado = mesCerrado()
        sql("UPDATE transacciones SET fecha_contable = @p0 WHERE id = @p1", cerrado, t.id)
        Dim cargada As New Transaccion(t.id)
        Assert.Equal(cerrado, cargada.fecha_contable)
        cargada.concepto = "Concepto cambiado"
        Assert.Throws(Of MesCerradoException)(Sub() cargada.update())
    End Sub

    ''' <summary>
    ''' Documents picked in BusquedaAuxiliar are linked for what the transaction still has to link;
    ''' a document dated in a closed month cannot be linked.
    ''' </summary>
    <Fact>
    Public Sub Transaccion_se_asocia_a_documentos()
        Dim c = nuevaCuenta("AS-2018")
        Dim t = nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2018, 2, 1), 500)
        Dim p = prestamo(nuevoContacto("Empleado AS"), 800, New Date(2018, 2, 1))
        Using f As New Gui.EditarLineasTransacciones(t, 0D, New Moneda(1), True, Nothing)
            f.Show()
            llamar(f, "seleccionados", New List(Of IAsociableConTransaccion) From {p})
        End Using
        Assert.Equal(500D, New Transaccion(t.id).total_asociado)
        Assert.Equal(300D, New PrestamoTerceros(p.id).por_asociar)
        Dim fila = New Transaccion(t.id).lineas()(0)
        Assert.Equal("Préstamo a Empleado", CStr(fila("tipo_linea")))

        Dim viejo = prestamo(nuevoContacto("Empleado AS2"), 100, New Date(2018, 2, 1))
        sql("UPDATE prestamos_terceros SET fecha_emision = '1990-01-01' WHERE id = @p0", viejo.id)
        Dim l = New PrestamoTerceros(viejo.id).nueva_linea(100, False)
        l.transaccion = t.id
        Assert.Throws(Of MesCerradoException)(Sub() l.insert(t.fecha_contable, New PrestamoTerceros(viejo.id).fecha))
    End Sub

    ''' <summary>
    ''' "Cobrar proyectos" links a deposit split into a project to the pending sales of that
    ''' project's contracts; a cheque cannot collect.
    ''' </summary>
    <Fact>
    Public Sub Deposito_cobra_contratos_del_proyecto()
        Dim c = nuevaCuenta("CC-2018")
        Dim p = nuevoProyecto("CC-2018", New Date(2018, 1, 1))
        Dim venta = CInt(sql("INSERT INTO ventas (tipo_documento, serie, numero, cliente, nombre, fecha_emision, fecha_contable, monto, anulado, es_dolarizada) " &
                                  "VALUES (1, 'CC', '1', @p0, 'Cliente CC', '2018-03-01', '2018-03-01', 400, false, false) RETURNING id", p.cliente))
        sql("INSERT INTO contratos (proyecto, numero, fecha_emision, descripcion, monto, venta) VALUES (@p0, '1', '2018-03-01', 'Contrato CC', 400, @p1)", p.id, venta)
        Dim d = nuevaTransaccion(c, TiposDocumento.Deposito, New Date(2018, 3, 5), 1000)
        Dim reparto As New TransaccionProyecto()
        reparto.padre = d.id
        reparto.proyecto = p.id
        reparto.monto = 1000
        reparto.insert()
        Using f As New Gui.EditarLineasTransacciones(d, 0D, New Moneda(1), True, Nothing)
            f.Show()
            conMensajes(Sub() llamar(f, "btnCobrarProyectos_Click", Nothing, EventArgs.Empty))
        End Using
        Assert.Equal(400D, CDec(sql("SELECT sum(monto) FROM transacciones_ventas WHERE transaccion = @p0 AND venta = @p1", d.id, venta)))

        Dim ch = nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2018, 3, 6), 50)
        Assert.Throws(Of DORSANIA.Exception)(Sub() Dal.Pg.Query.non_query("SELECT cobrar_contratos_proyecto(" & ch.id & ")"))
    End Sub

    ''' <summary>
    ''' The journal entry puts the bank's account on the debit side for income and on the credit
    ''' side for expenses; a bank account without an accounting account gives no bank line.
    ''' </summary>
    <Fact>
    Public Sub Partida_de_la_transaccion_usa_la_cuenta_del_banco()
        Dim c = nuevaCuenta("PA-2018")
        Dim contable = CInt(sql("INSERT INTO cuentas_contables (codigo, nombre, saldo, balance, activo, recibe_movimiento) VALUES ('PA2018', 'Bancos PA', 'D', true, true, true) RETURNING id"))
        Dim a As New AsociacionCuentaBancaria()
        a.cuenta_bancaria = c.id
        a.cuenta_contable = contable
        a.insert()
        Dim ch = nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2018, 4, 1), 75)
        ch.generar_lineas()
        Dim dep = nuevaTransaccion(c, TiposDocumento.Deposito, New Date(2018, 4, 2), 90)
        dep.generar_lineas()
        Assert.Equal(75D, ch.total_haber)
        Assert.Equal(0D, ch.total_debe)
        Assert.Equal(90D, dep.total_debe)
        Assert.Equal(contable, CInt(sql("SELECT cuenta_contable FROM lineas_partidas_transacciones WHERE padre = @p0", dep.id)))

        Dim sinCuenta = nuevaTransaccion(nuevaCuenta("PS-2018"), TiposDocumento.Cheque, New Date(2018, 4, 3), 20)
        sinCuenta.generar_lineas()
        Assert.Equal(0, sinCuenta.cantidad_lineas)
    End Sub

    ''' <summary>
    ''' A transaction takes its id from the sequence of the other documents, so that removing its
    ''' entry lines by padre (the Pólizas menu's DELETE FROM lineas) leaves a journal entry's alone.
    ''' </summary>
    <Fact>
    Public Sub Transaccion_y_poliza_no_comparten_id()
        Dim c = nuevaCuenta("ID-2018")
        Dim a As New AsociacionCuentaBancaria()
        a.cuenta_bancaria = c.id
        a.cuenta_contable = CInt(sql("INSERT INTO cuentas_contables (codigo, nombre, saldo, balance, activo, recibe_movimiento) VALUES ('ID2018', 'Bancos ID', 'D', true, true, true) RETURNING id"))
        a.insert()
        Dim asiento = Function()
                         Dim p As New Poliza()
                         p.emision = New Date(2018, 7, 1)
                         p.concepto = "Póliza ID"
                         p.numero = Poliza.siguiente(Nothing)
                         p.tipo_documento = TiposDocumento.Poliza
                         p.insert()
                         Dim l = p.new_linea()
                         l.padre = p.id
                         l.cuenta_contable = a.cuenta_contable
                         l.debe = 10
                         l.insert()
                         Return p
                     End Function
        Dim antes = asiento()
        Dim t = nuevaTransaccion(c, TiposDocumento.Deposito, New Date(2018, 7, 2), 10)
        t.generar_lineas()
        Dim despues = asiento()
        Assert.InRange(t.id, antes.id + 1, despues.id - 1)

        Dal.Pg.Query.non_query(String.Format("DELETE FROM lineas WHERE padre={0}", Utilidades.fix(t.id, True, False)))
        Assert.Equal(0, t.cantidad_lineas)
        Assert.Equal(1, antes.cantidad_lineas)
        Assert.Equal(1, despues.cantidad_lineas)
    End Sub

    ''' <summary>
    ''' A transaction is split among projects up to its amount; a closed project keeps its share.
    ''' </summary>
    <Fact>
    Public Sub Reparto_en_proyectos_respeta_proyectos_cerrados()
        Dim c = nuevaCuenta("RP-2018")
        Dim t = nuevaTransaccion(c, TiposDocumento.Cheque, New Date(2018, 5, 1), 500)
        Dim p = nuevoProyecto("RP-2018", New Date(2018, 1, 1))
        Dim l = CType(t.nueva_linea(), TransaccionProyecto)
        l.padre = t.id
        l.proyecto = p.id
        l.monto = 200
        l.insert()
        Assert.Equal(300D, New Transaccion(t.id).por_asignar_a_proyectos)

        p.fecha_fin = New Date(2018, 6, 30)
        p.update()
        Dim guardada = t.linea(l.id)
        guardada.monto = 250
        Assert.Throws(Of ProyectoCerradoException)(Sub() guardada.update())
        Assert.Throws(Of ProyectoCerradoException)(Sub() guardada.delete())
    End Sub

    ''' <summary>
    ''' A purchase's expense is not split into a project that is already closed.
    ''' </summary>
    <Fact>
    Public Sub Gasto_no_se_reparte_en_un_proyecto_cerrado()
        Dim p = nuevoProyecto("GC-2018", New Date(2018, 1, 1))
        p.fecha_fin = New Date(2018, 6, 30)
        p.update()
        Dim compra = CInt(sql("INSERT INTO compras (tipo_documento, es_compra, serie, numero, nit, nombre, fecha_emision, fecha_contable, monto, anulado, usuario) " &
                              "VALUES (4, true, 'GC', '1', 'CF', 'Proveedor GC', '2018-07-02', '2018-07-02', 250, false, 'operador') RETURNING id"))
        Dim lg As New LineaGasto()
        lg.padre = compra
        lg.proyecto = p.id
        lg.monto = 250
        Assert.Throws(Of ProyectoCerradoException)(Sub() lg.insert())
        Assert.Equal(0L, sql("SELECT count(*) FROM lineas_gastos WHERE compra = @p0", compra))
    End Sub

    ''' <summary>
    ''' F4 of a transaction (RepartirEnProyectos): after each saved line the editor's projects
    ''' counter shows the transaction's project lines, not its journal lines.
    ''' </summary>
    <Fact>
    Public Sub Contador_de_proyectos_cuenta_las_lineas_del_reparto()
        Dim t = nuevaTransaccion(nuevaCuenta("CP-2018"), TiposDocumento.Cheque, New Date(2018, 5, 2), 300)
        Dim norte = nuevoProyecto("CPN-2018", New Date(2018, 1, 1)), sur = nuevoProyecto("CPS-2018", New Date(2018, 1, 1))
        Using f As New Gui.EditarTransaccion(t.id)
            llamar(f, "OnLoad", EventArgs.Empty)
            llamar(f, "ver_lineas_proyecto")
            Dim r = ctl(Of Gui.RepartirEnProyectos)(f, "f_lineas_proyecto")
            Dim monto As Object = ctl(Of Object)(r, "txtMonto")
            For Each p In {norte, sur}
                ctl(Of ComboBox)(r, "cbbProyecto").SelectedValue = p.id
                monto.Numero = 100D
                Assert.Empty(conMensajes(Sub() llamar(r, "guardar")))
            Next
            Assert.Equal("2", ctl(Of Control)(f, "lblProyectos").Text)
        End Using
    End Sub

    ''' <summary>
    ''' RepartirEnProyectos saves the line being edited, even after another row is clicked.
    ''' </summary>
    <Fact>
    Public Sub Editar_una_linea_del_reparto_en_proyectos()
        Dim t = nuevaTransaccion(nuevaCuenta("EP-2018"), TiposDocumento.Cheque, New Date(2018, 5, 4), 300)
        Dim norte = nuevoProyecto("EPN-2018", New Date(2018, 1, 1)), sur = nuevoProyecto("EPS-2018", New Date(2018, 1, 1))
        Dim lineas = Function() New Transaccion(t.id).lineas_proyectos().Rows.Cast(Of DataRow).Select(Function(x) CStr(x("codigo")) & " " & CDec(x("monto")).ToString("0")).ToArray()
        Using f As New Gui.EditarTransaccion(t.id)
            llamar(f, "OnLoad", EventArgs.Empty)
            llamar(f, "ver_lineas_proyecto")
            Dim r = ctl(Of Gui.RepartirEnProyectos)(f, "f_lineas_proyecto")
            Dim monto As Object = ctl(Of Object)(r, "txtMonto")
            For Each p In {norte, sur}
                ctl(Of ComboBox)(r, "cbbProyecto").SelectedValue = p.id
                monto.Numero = 100D
                Assert.Empty(conMensajes(Sub() llamar(r, "guardar")))
            Next
            Dim grid = ctl(Of DataGridView)(r, "dgvLineas")
            grid.CurrentCell = grid.Rows(0).Cells(1)
            llamar(r, "editar_linea")
            grid.CurrentCell = grid.Rows(1).Cells(1)
            monto.Numero = 150D
            Assert.Empty(conMensajes(Sub() llamar(r, "guardar")))
        End Using
        Assert.Equal({"EPN-2018 150", "EPS-2018 100"}, lineas())
    End Sub

    <Fact>
    Public Sub Imagen_sin_carpeta_de_documentos_avisa_y_no_falla()
        sql("UPDATE parametros SET carpeta_imagenes_documentos = NULL")
        Sesion.recargarParametros()
        Dim t = nuevaTransaccion(nuevaCuenta("IM-2018"), TiposDocumento.Deposito, New Date(2018, 5, 3), 50)
        Using f As New Gui.EditarTransaccion(t.id)
            llamar(f, "OnLoad", EventArgs.Empty)
            Dim avisos = conMensajes(Sub() llamar(f, "btnImagen_Click", Nothing, EventArgs.Empty))
            Assert.StartsWith("Para asignar imágenes", Assert.Single(avisos))
        End Using
    End Sub
End Class

''' <summary>Employee loans: their instalments.</summary>
Public Class BancosPrestamosTests
    Inherits Prueba

    Public Sub New()
        abrirAño(2019)
    End Sub

    ''' <summary>
    ''' Generating instalments shares the amount, the last one taking the rounding; the loan takes
    ''' their number and first date; a paid instalment stops a new generation and cannot be deleted.
    ''' </summary>
    <Fact>
    Public Sub Cuotas_se_generan_y_las_pagadas_se_conservan()
        Dim p As New PrestamoTerceros()
        p.numero = PrestamoTerceros.siguiente()
        p.contacto = nuevoContacto("Empleado PR")
        p.fecha = New Date(2019, 1, 15)
        p.monto = 1000
        p.cuotas = 3
        p.primera_cuota = New Date(2019, 2, 28)
        p.insert()
        p = New PrestamoTerceros(p.id)
        Using f As New Gui.EditarLineasPrestamoEmpleado(p)
            f.Show()
            llamar(f, "generar")
            Dim montos = PrestamoTerceros.lineas(p.id).Rows.Cast(Of DataRow).Select(Function(r) CDec(r("monto"))).ToList()
            Assert.Equal({333.33D, 333.33D, 333.34D}, montos)
            Dim fechas = PrestamoTerceros.lineas(p.id).Rows.Cast(Of DataRow).Select(Function(r) CDate(r("fecha"))).ToList()
            Assert.Equal(New Date(2019, 4, 28), fechas(2))

            Dim primera = CInt(PrestamoTerceros.lineas(p.id).Rows(0)("id"))
            Dim recibo As New ReciboPrestamoTerceros()
            recibo.numero = "R-PR"
            recibo.contacto = p.contacto
            recibo.fecha_emision = New Date(2019, 3, 1)
            recibo.monto = 333.33D
            recibo.insert()
            recibo.asociarCuota(New List(Of Integer) From {primera})

            Dim avisos = conMensajes(Sub() llamar(f, "generar"))
            Assert.Single(avisos)
            Dim grid = ctl(Of DataGridView)(f, "dgvLineas")
            grid.ClearSelection()
            grid.Rows(0).Selected = True
            conMensajes(Sub() llamar(f, "eliminar"))
        End Using
        Assert.Equal(3, PrestamoTerceros.lineas(p.id).Rows.Count)
        Dim guardado As New PrestamoTerceros(p.id)
        Assert.Equal(3, guardado.cuotas)
        Assert.Equal(1000D, guardado.monto)
    End Sub
End Class

''' <summary>Projects: their lists, rules, budget, duplicates, export, reports and work sheets.</summary>
Public Class BancosProyectosTests
    Inherits Prueba

    Public Sub New()
        abrirAño(2020)
    End Sub

    ''' <summary>A service (a product without stock) with its cost, and a person in charge.</summary>
    Private Shared Function servicio(codigo As String, costo As Decimal) As Integer
        Dim producto = CInt(sql("INSERT INTO productos (codigo, nombre, precio, costo_servicio, lleva_inventario, desactivado) VALUES (@p0, @p1, 100, @p2, false, false) RETURNING id", codigo, "Servicio " & codigo, costo))
        sql("INSERT INTO conversiones_producto (producto, nombre, cantidad) VALUES (@p0, 'UNIDADES', 1)", producto)
        Dim cs As New CategoriaServicio()
        cs.servicio = producto
        cs.orden = CategoriaServicio.siguiente_orden()
        cs.insert()
        If CLng(sql("SELECT count(*) FROM encargados_servicios WHERE NOT desactivado")) = 0 Then
            Dim e As New EncargadoServicio()
            e.contacto = nuevoContacto("Encargado")
            e.orden = EncargadoServicio.siguiente_orden()
            e.insert()
        End If
        Return cs.id
    End Function

    ''' <summary>Saving a service category with a new order leaves its deactivated product deactivated.</summary>
    <Fact>
    Public Sub Categoria_de_servicio_conserva_su_producto_desactivado()
        Dim cs As New CategoriaServicio(servicio("SRV-DS", 10))
        sql("UPDATE productos SET desactivado = true WHERE id = @p0", cs.servicio)
        Dim cargada As New CategoriaServicio(cs.id)
        cargada.orden = cargada.orden + 1
        cargada.update()
        Assert.True(CBool(sql("SELECT desactivado FROM productos WHERE id = @p0", cs.servicio)))
    End Sub

    ''' <summary>
    ''' Open projects, closed ones (with an end date) and expired ones (due date passed and no
    ''' following project) each have their list.
    ''' </summary>
    <Fact>
    Public Sub Proyectos_se_listan_por_estado()
        Dim abierto = nuevoProyecto("LA-2020", New Date(2020, 1, 1), New Date(2030, 1, 1))
        Dim vencido = nuevoProyecto("LV-2020", New Date(2020, 1, 1), New Date(2020, 2, 1))
        Dim cerrado = nuevoProyecto("LC-2020", New Date(2020, 1, 1))
        cerrado.fecha_fin = New Date(2020, 3, 1)
        cerrado.update()
        Dim ids = Function(t As DataTable) t.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("id"))).ToList()

        Assert.Contains(abierto.id, ids(Proyecto.lista_abiertos()))
        Assert.DoesNotContain(cerrado.id, ids(Proyecto.lista_abiertos()))
        Assert.Contains(cerrado.id, ids(Proyecto.lista_cerrados()))
        Assert.Contains(vencido.id, ids(Proyecto.lista_vencidos(New Date(2020, 6, 1))))
        Assert.DoesNotContain(abierto.id, ids(Proyecto.lista_vencidos(New Date(2020, 6, 1))))
        Assert.Contains(abierto.id, ids(Proyecto.lista_vigentes(New Date(2020, 6, 1))))
        Assert.Equal("Cliente LA-2020 Prueba", CStr(fila(Proyecto.lista_completa(), "id", abierto.id)("cliente")))
    End Sub

    ''' <summary>
    ''' A project needs a start date, a code and a client; a closed project can only be saved
    ''' again with AbrirProyectos and is never deleted.
    ''' </summary>
    <Fact>
    Public Sub Proyecto_valida_sus_datos_y_su_cierre()
        Dim p As New Proyecto()
        p.codigo = "VA-2020"
        p.fecha_inicio = New Date(2020, 1, 1)
        Assert.Throws(Of Dal.CampoRequeridoException)(Sub() p.insert())
        p.cliente = nuevoContacto("Cliente VA")
        p.fecha_inicio = New Date(1990, 1, 1)
        Assert.Throws(Of MesCerradoException)(Sub() p.insert())
        p.fecha_inicio = New Date(2020, 1, 1)
        p.insert()

        p.fecha_fin = New Date(2020, 4, 1)
        p.update()
        Dim cerrado As New Proyecto(p.id)
        Assert.True(cerrado.cerrado)
        Assert.Throws(Of ProyectoCerradoException)(Sub() cerrado.delete())
    End Sub

    ''' <summary>
    ''' The budget lines add cost times quantity by kind of heading; without an agreed price the
    ''' gross income is marked up from the direct costs.
    ''' </summary>
    <Fact>
    Public Sub Presupuesto_suma_por_rubro_y_calcula_el_precio()
        Dim p = nuevoProyecto("PR-2020", New Date(2020, 1, 1))
        For Each x In {(1, 10D, 50D), (2, 4D, 25D)}
            Dim l As New LineaPresupuestoProyecto()
            l.proyecto = p.id
            l.rubro = x.Item1
            l.descripcion = "Línea " & x.Item1
            l.cantidad = x.Item2
            l.costo = x.Item3
            l.insert()
        Next
        p.utilidad_presupuesto = 0.2D
        p.iva_presupuesto = 0.12D
        p.update()
        Assert.Equal(600D, p.egresos_presupuesto())
        Assert.Equal(500D, p.egresos_presupuesto(1))
        Dim datos As Proyecto.DatosPresupuesto
        datos.cargarDatos(New Proyecto(p.id))
        Assert.Equal(500D, datos.manoDeObra)
        Assert.Equal(100D, datos.materiales)
        Assert.Equal(750D, datos.bruta)
        Assert.Equal(2, Proyecto.lineas(p.id).Rows.Count)
    End Sub

    ''' <summary>
    ''' A project written without budget rates (a plain insert, an import) opens in the budget
    ''' editor with rates of 0 and a price of 0, not with the empty-value marker.
    ''' </summary>
    <Fact>
    Public Sub Presupuesto_de_proyecto_sin_tasas()
        Dim id = CInt(sql("INSERT INTO proyectos (codigo, descripcion, cliente, fecha_inicio) VALUES ('ST-2020', 'Sin tasas', @p0, '2020-01-01') RETURNING id", nuevoContacto("Sin tasas")))
        Dim p As New Proyecto(id)
        Assert.Equal(0D, p.utilidad_presupuesto)
        Assert.Equal(0D, p.iva_presupuesto)
        Dim datos As Proyecto.DatosPresupuesto
        datos.cargarDatos(p)
        Assert.Equal(0D, datos.precioMinimo)
    End Sub

    ''' <summary>
    ''' A budget line under a MATERIALES heading takes the chosen product's average cost (10 bought
    ''' for 560 with VAT: 50 each), and is saved with it.
    ''' </summary>
    <Fact>
    Public Sub Presupuesto_de_materiales_toma_el_costo_del_producto()
        Dim p = nuevoProyecto("PM-2020", New Date(2020, 1, 1))
        Dim producto = CInt(sql("INSERT INTO productos (codigo, nombre, precio, costo_servicio, lleva_inventario, desactivado) VALUES ('MAT-PM', 'Material PM', 60, 35, true, false) RETURNING id"))
        Dim compra = CInt(sql("INSERT INTO compras (es_compra, serie, numero, nombre, fecha_emision, bodega, iva, monto) " &
                              "VALUES (true, 'PM', '1', 'Proveedor PM', '2020-03-01', (SELECT min(id) FROM bodegas), 0.12, 560) RETURNING id"))
        sql("INSERT INTO lineas_compras (compra, producto, cantidad, monto) VALUES (@p0, @p1, 10, 560)", compra, producto)
        Using f As New Gui.EditarLineasPresupuestoProyecto(New Proyecto(p.id))
            f.Show()
            ctl(Of ComboBox)(f, "cbbRubro").SelectedValue = 2
            ctl(Of ComboBox)(f, "cbbCodigo").SelectedValue = producto
            Assert.Equal(50D, ctl(Of General.Controles.TextBoxDecimal)(f, "txtCosto").Numero)
            ctl(Of Button)(f, "btnGuardar").PerformClick()
        End Using
        Assert.Equal(50D, CDec(sql("SELECT costo FROM lineas_presupuestos_proyecto WHERE proyecto = @p0 AND producto_materiales = @p1", p.id, producto)))
    End Sub

    ''' <summary>
    ''' RubrosProyectos moves a heading by writing orden +/- 1 alone: the heading that held that
    ''' place takes the one left free, a new heading goes last and a deleted one closes its gap.
    ''' </summary>
    <Fact>
    Public Sub Rubros_se_ordenan_al_subir_y_bajar()
        Dim nuevo = Function(nombre As String)
                        Dim r As New RubroProyecto()
                        r.nombre = nombre
                        r.tipo = RubroProyecto.Tipos.Gastos
                        r.insert()
                        Return New RubroProyecto(r.id)
                    End Function
        Dim a = nuevo("Orden A")
        Dim b = nuevo("Orden B")
        Assert.Equal(a.orden + 1, b.orden)
        Dim ordenA = a.orden
        b.orden -= 1
        b.update()
        Assert.Equal(ordenA, New RubroProyecto(b.id).orden)
        Assert.Equal(ordenA + 1, New RubroProyecto(a.id).orden)
        Dim c = nuevo("Orden C")
        Assert.Equal(ordenA + 2, c.orden)
        Call New RubroProyecto(b.id).delete()
        Assert.Equal(ordenA, New RubroProyecto(a.id).orden)
        Assert.Equal(ordenA + 1, New RubroProyecto(c.id).orden)
        Call New RubroProyecto(a.id).delete()
        Call New RubroProyecto(c.id).delete()
    End Sub

    ''' <summary>
    ''' RubrosProyectos with a search typed: Bajar moves the chosen heading down, also where its
    ''' place equals the number of headings found (MATERIALES, second of the two with "ma"), and
    ''' the list stays filtered with that heading chosen.
    ''' </summary>
    <Fact>
    Public Sub Rubro_buscado_baja_y_la_lista_sigue_filtrada()
        Using f As New Gui.RubrosProyectos()
            f.Show()
            ctl(Of TextBox)(f, "txtBuscar").Text = "ma"
            Dim lista = ctl(Of ListBox)(f, "lstCategorias")
            Assert.Equal(2, lista.Items.Count)
            lista.SelectedValue = 2
            ctl(Of Button)(f, "btnBajar").PerformClick()
            Assert.Equal(3, New RubroProyecto(2).orden)
            Assert.Equal(2, lista.Items.Count)
            Assert.Equal(2, CInt(lista.SelectedValue))
            ctl(Of Button)(f, "btnSubir").PerformClick()
        End Using
        Assert.Equal(2, New RubroProyecto(2).orden)
    End Sub

    ''' <summary>
    ''' DuplicarProyectos copies each project under its new code and dates, with its budget and
    ''' contracts, and the original points to the copy. Duplicated from Proyectos under a code its
    ''' search hides, the list stays filtered with nothing selected.
    ''' </summary>
    <Fact>
    Public Sub Duplicar_copia_presupuesto_y_contratos()
        Dim p = nuevoProyecto("DU-2020", New Date(2020, 1, 1), New Date(2020, 12, 31))
        sql("INSERT INTO contratos (proyecto, numero, fecha_emision, descripcion, monto) VALUES (@p0, '1', '2020-01-15', 'Mensualidad', 300)", p.id)
        sql("INSERT INTO lineas_presupuestos_proyecto (proyecto, rubro, descripcion, cantidad, costo) VALUES (@p0, 2, 'Material', 1, 80)", p.id)
        Dim nuevo = CInt(sql("SELECT duplicar_proyecto(@p0, 'DU-2021', 'Renovación', '2021-01-01', '2021-12-31')", p.id))
        Dim copia As New Proyecto(nuevo)
        Assert.Equal("Renovación", copia.descripcion)
        Assert.Equal(New Date(2021, 1, 1), copia.fecha_inicio)
        Assert.Equal(nuevo, New Proyecto(p.id).siguiente)
        Assert.Equal(New Date(2021, 1, 15), CDate(sql("SELECT fecha_emision FROM contratos WHERE proyecto = @p0", nuevo)))
        Assert.Equal(80D, CDec(sql("SELECT sum(costo) FROM lineas_presupuestos_proyecto WHERE proyecto = @p0", nuevo)))
        Assert.Throws(Of DORSANIA.Exception)(Sub() Dal.Pg.Query.scalar(String.Format("SELECT duplicar_proyecto({0}, '', NULL, '2021-01-01', NULL)", p.id)))
        Using f As New Gui.Proyectos()
            f.Show()
            ctl(Of TextBox)(f, "txtBuscar").Text = "DU-2021"
            Dim grid = ctl(Of DataGridView)(f, "dgvLista")
            grid.ClearSelection()
            grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("id").Value) = nuevo).Selected = True
            llamar(f, "DuplicarToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            Dim d = Application.OpenForms.OfType(Of Gui.DuplicarProyectos)().Single()
            Dim fila = ctl(Of DataGridView)(d, "dgvLineas").Rows(0)
            fila.Cells("codigo_nuevo").Value = "DU-2022"
            fila.Cells("descripcion_nueva").Value = "Otra renovación"
            fila.Cells("inicio_nuevo").Value = New Date(2022, 1, 1)
            fila.Cells("vence_nuevo").Value = New Date(2022, 12, 31)
            llamar(d, "btnGuardar_Click", Nothing, EventArgs.Empty)
            Assert.True(d.IsDisposed)
            Assert.Equal(CInt(sql("SELECT id FROM proyectos WHERE codigo = 'DU-2022'")), New Proyecto(nuevo).siguiente)
            Assert.Equal({nuevo}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("id").Value)))
            Assert.Empty(grid.SelectedRows)
        End Using
    End Sub

    ''' <summary>
    ''' Generar in EditarContratos makes the selected contract's sale from its detail lines, the
    ''' amount shared per unit, and links it to the contract; a contract with a sale refuses a
    ''' second one.
    ''' </summary>
    <Fact>
    Public Sub Contrato_genera_su_venta_desde_el_detalle()
        abrirAño(Date.Today.Year)
        Dim p = nuevoProyecto(unico("GV-"), New Date(2020, 1, 1))
        Dim c As New Contrato()
        c.proyecto = p.id
        c.numero = "1"
        c.fecha_emision = New Date(2020, 2, 1)
        c.descripcion = "Contrato GV"
        c.monto = 300
        c.insert()
        Dim d As New ContratoDetalle()
        d.contrato = c.id
        d.cantidad = 2
        d.monto = 300
        d.descripcion = "Servicio GV"
        d.insert()
        Using f As New Gui.EditarContratos(New Proyecto(p.id))
            f.Show()
            Dim grid = ctl(Of DataGridView)(f, "dgvLineas")
            grid.ClearSelection()
            grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("id").Value) = c.id).Selected = True
            conMensajes(Sub() llamar(f, "btnGenerarVenta_Click", Nothing, EventArgs.Empty))
            Dim venta = CInt(sql("SELECT venta FROM contratos WHERE id = @p0", c.id))
            Assert.Equal(p.cliente, CInt(sql("SELECT cliente FROM ventas WHERE id = @p0", venta)))
            Assert.Equal(2D, CDec(sql("SELECT cantidad FROM lineas_ventas WHERE venta = @p0 AND descripcion = 'Servicio GV'", venta)))
            Assert.Equal(150D, CDec(sql("SELECT monto FROM lineas_ventas WHERE venta = @p0 AND descripcion = 'Servicio GV'", venta)))
            Assert.Single(conMensajes(Sub() llamar(f, "btnGenerarVenta_Click", Nothing, EventArgs.Empty)))
            Assert.Equal(venta, CInt(sql("SELECT venta FROM contratos WHERE id = @p0", c.id)))
            For Each v In Application.OpenForms.OfType(Of Gui.EditarVentaOperacion)().ToList()
                conMensajes(Sub() v.Close())
                v.Dispose()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A work sheet saved from EditarHojaTrabajo for a project becomes labour of that project at
    ''' hours times the service cost, and shows in its balance.
    ''' </summary>
    <Fact>
    Public Sub Hoja_de_trabajo_de_proyecto_suma_mano_de_obra()
        Dim p = nuevoProyecto("HT-2020", Date.Today.AddDays(-1))
        servicio("SRV-HT", 40)
        ' A unit of a reference code linked to the project, checked on the new sheet.
        Dim codigo = CInt(sql("INSERT INTO referencias.codigos (tipo, codigo, descripcion) VALUES (1, @p0, 'Lote') RETURNING id", unico("RC")))
        Dim unidad = CInt(sql("INSERT INTO referencias.unidades (padre, codigo, descripcion) VALUES (@p0, 'U1', 'Unidad 1') RETURNING id", codigo))
        sql("INSERT INTO referencias.proyectos_codigos (proyecto, codigo) VALUES (@p0, @p1)", p.id, codigo)
        Using f As New Gui.EditarHojaTrabajo()
            conMensajes(Sub() f.Show())
            Dim tipo = ctl(Of ComboBox)(f, "cbbTipo")
            tipo.SelectedValue = CInt(HojaTrabajo.TipoCobro.Proyecto)
            f.proyecto_seleccionado(New Proyecto(p.id))
            ctl(Of ListView)(f, "lstvCodigos").Items(CStr(unidad)).Checked = True
            ctl(Of General.Controles.Edicion.TextBoxDecimal)(f, "txtHoras").Numero = 3
            llamar(f, "txtHoras_Validated", Nothing, EventArgs.Empty)
            ctl(Of ComboBox)(f, "cbbTipoServicio").SelectedIndex = ctl(Of ComboBox)(f, "cbbTipoServicio").Items.Count - 1
            llamar(f, "guardar")
            Assert.Equal(1L, CLng(sql("SELECT count(*) FROM referencias.unidades_hojas WHERE hoja_trabajo = @p0 AND unidad = @p1", f.id, unidad)))
        End Using
        Dim mo = Proyecto.imprimir_mano_de_obra(p.id, Date.Today)
        Assert.Equal(120D, CDec(mo.Rows.Cast(Of DataRow).Single()("monto")))
        Dim balance = Proyecto.balance(p.id, Date.Today)
        Assert.Equal(120D, CDec(balance.Rows.Cast(Of DataRow).Single(Function(r) CStr(r("concepto")) = "MANO DE OBRA")("ejecutado")))
    End Sub

    ''' <summary>
    ''' Double-clicking a document's line in the Balance detallado preview opens that document's
    ''' editor (Reportes_HyperLinkClicked), a project's work sheet as one.
    ''' </summary>
    <Fact>
    Public Sub Balance_detallado_abre_el_documento_de_la_linea()
        Dim p = nuevoProyecto("BD-2020", New Date(2020, 1, 1))
        Dim h As New HojaTrabajo()
        h.numero = HojaTrabajo.siguiente()
        h.proyecto = p.id
        h.servicio = servicio("SRV-BD", 15)
        h.encargado = CInt(sql("SELECT min(id) FROM encargados_servicios"))
        h.fecha_emision = New Date(2020, 7, 1)
        h.horas = 1
        h.costo_servicio = 15
        h.descripcion = "Hoja del balance"
        h.insert()
        Using f As New Gui.Proyectos()
            f.Show()
            Dim grid = ctl(Of DataGridView)(f, "dgvLista")
            grid.ClearSelection()
            grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("id").Value) = p.id).Selected = True
            llamar(f, "imprimir", Proyecto.balance_detallado(p.id, New Date(2020, 12, 31)), ctl(Of Object)(f, "BalanceDetallado"))
            Dim vista = Application.OpenForms.OfType(Of PreviewReport)().Last()
            Dim texto = vista.ReportViewer.Controls.OfType(Of TextBox)().Single()
            texto.SelectionStart = texto.GetFirstCharIndexFromLine(Array.FindIndex(texto.Lines, Function(l) l.Contains("Hoja del balance")))
            conMensajes(Sub() llamar(texto, "OnDoubleClick", EventArgs.Empty))
            Dim hoja = Application.OpenForms.OfType(Of Gui.EditarHojaTrabajo)().Single()
            Assert.Equal(h.id, hoja.id)
            Assert.Equal(CInt(HojaTrabajo.TipoCobro.Proyecto), CInt(ctl(Of ComboBox)(hoja, "cbbTipo").SelectedValue))
            hoja.Close()
            vista.Close()
        End Using
    End Sub

    ''' <summary>
    ''' A project exported to a .q3 file brings its work sheets into another project when
    ''' imported.
    ''' </summary>
    <Fact>
    Public Sub Exportar_e_importar_hojas_de_un_proyecto()
        Dim origen = nuevoProyecto("EX-2020", New Date(2020, 1, 1))
        Dim destino = nuevoProyecto("IM-2020", New Date(2020, 1, 1))
        Dim cs = servicio("SRV-EX", 10)
        Dim h As New HojaTrabajo()
        h.numero = HojaTrabajo.siguiente()
        h.proyecto = origen.id
        h.servicio = cs
        h.encargado = CInt(sql("SELECT min(id) FROM encargados_servicios"))
        h.fecha_emision = New Date(2020, 5, 1)
        h.horas = 2
        h.costo_servicio = 10
        h.descripcion = "Hoja exportada"
        h.insert()

        Dim archivo = Path.Combine(Path.GetTempPath(), "bancos-" & Guid.NewGuid().ToString() & ".q3")
        Using f As New Gui.Proyectos()
            f.Show()
            Dim grid = ctl(Of DataGridView)(f, "dgvLista")
            grid.ClearSelection()
            grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("id").Value) = origen.id).Selected = True
            Call New ExportarSqlite(archivo).proyectos(grid.SelectedRows)
        End Using
        ' The file stands for another database's project: the sheet here takes another number, as
        ' a sheet's number is unique.
        sql("UPDATE hojas_trabajo SET numero = @p0 WHERE id = @p1", unico("EX-"), h.id)
        Using f As New Gui.ImportarProyectos(New Proyecto(destino.id))
            f.Show()
            f.leer(archivo)
            conMensajes(Sub() llamar(f, "btnImportar_Click", Nothing, EventArgs.Empty))
            ' The same file again repeats the sheet's number: refused with its reason, nothing written.
            Dim textos = conMensajes(Sub() llamar(f, "btnImportar_Click", Nothing, EventArgs.Empty))
            Assert.Contains(textos, Function(t) t.Contains("No se pudo importar el archivo.") AndAlso t.Contains("hojas_trabajo_numero_key"))
        End Using
        Assert.Equal("Hoja exportada", CStr(sql("SELECT descripcion FROM hojas_trabajo WHERE proyecto = @p0", destino.id)))
        Assert.Equal(20D, CDec(Proyecto.balance(destino.id, New Date(2020, 12, 31)).Rows.Cast(Of DataRow).Single(Function(r) CStr(r("concepto")) = "MANO DE OBRA")("ejecutado")))
    End Sub

    ''' <summary>
    ''' The accounting reports of projects take each journal entry's lines in the share that was
    ''' assigned to the selected projects.
    ''' </summary>
    <Fact>
    Public Sub Reportes_contables_toman_la_parte_del_proyecto()
        Dim p = nuevoProyecto("RC-2020", New Date(2020, 1, 1))
        Dim caja = CInt(sql("INSERT INTO cuentas_contables (codigo, nombre, saldo, balance, activo, recibe_movimiento) VALUES ('RC1', 'Caja RC', 'D', true, true, true) RETURNING id"))
        Dim gasto = CInt(sql("INSERT INTO cuentas_contables (codigo, nombre, saldo, balance, activo, recibe_movimiento) VALUES ('RC5', 'Gasto RC', 'D', false, true, true) RETURNING id"))
        Dim poliza = CInt(sql("INSERT INTO polizas (tipo_documento, numero, concepto, fecha_emision, fecha_contable, monto, anulado, fiscal) VALUES (10, 'RC-1', 'Gasto de obra', '2020-06-01', '2020-06-01', 200, false, true) RETURNING id"))
        sql("INSERT INTO lineas_polizas (padre, cuenta_contable, debe, haber) VALUES (@p0, @p1, 200, 0), (@p0, @p2, 0, 200)", poliza, gasto, caja)
        Dim parte As New PolizaProyecto()
        parte.padre = poliza
        parte.proyecto = p.id
        parte.monto = 50
        parte.insert()

        Dim saldos = Dal.Pg.Query.tabla(String.Format("SELECT * FROM conta.proyectos_balance_saldos(array[{0}], '2020-12-31')", p.id), "t")
        Assert.Equal(50D, CDec(fila(saldos, "id", gasto)("debe")))
        Assert.Equal(50D, CDec(fila(saldos, "id", caja)("haber")))
        Dim diario = Dal.Pg.Query.tabla(String.Format("SELECT * FROM conta.proyectos_libro_diario(array[{0}], '2020-01-01', '2020-12-31')", p.id), "t")
        Assert.Equal(2, diario.Rows.Count)
        Assert.Equal(50D, CDec(Proyecto.balance(p.id, New Date(2020, 12, 31)).Rows.Cast(Of DataRow).Single(Function(r) CStr(r("concepto")) = "GASTOS")("ejecutado")))
    End Sub

    ''' <summary>
    ''' Shift+Enter on the list opens the selected project's history: the documents split into it,
    ''' each with its own amount and the part assigned, pay slips only for who may see them; its
    ''' type filter narrows the list, a double-click opens the document, and Agregar Nuevo opens the
    ''' project editor alone.
    ''' </summary>
    <Fact>
    Public Sub Historial_lista_los_documentos_repartidos_en_el_proyecto()
        Dim p = nuevoProyecto("HI-2020", New Date(2020, 1, 1))
        Dim venta = CInt(sql("INSERT INTO ventas (tipo_documento, serie, numero, cliente, nombre, fecha_emision, fecha_contable, monto, anulado, es_dolarizada) " &
                             "VALUES (1, 'HI', '1', @p0, 'Cliente HI', '2020-06-01', '2020-06-01', 400, false, false) RETURNING id", p.cliente))
        Dim lv As New LineaVentaProyecto()
        lv.venta = venta
        lv.proyecto = p.id
        lv.monto = 300
        lv.insert()
        Dim compra = CInt(sql("INSERT INTO compras (tipo_documento, es_compra, serie, numero, nit, nombre, fecha_emision, fecha_contable, monto, anulado, usuario) " &
                              "VALUES (4, true, 'HC', '7', 'CF', 'Proveedor HI', '2020-06-02', '2020-06-02', 250, false, 'operador') RETURNING id"))
        Dim lg As New LineaGasto()
        lg.padre = compra
        lg.proyecto = p.id
        lg.monto = 250
        lg.insert()
        Dim boleta = CInt(sql("INSERT INTO boletas_sueldos (numero, nombre, fecha_emision, empleado, monto, anulado) " &
                              "VALUES ('HB-1', 'Boleta HI', '2020-06-30', @p0, 900, false) RETURNING id", nuevoContacto("Empleado HI")))
        Dim lb As New BoletaSueldoProyecto()
        lb.boleta_sueldo = boleta
        lb.proyecto = p.id
        lb.monto = 100
        lb.insert()
        Assert.Equal(2, Proyecto.documentos_asociados(p.id, New Date(2020, 1, 1), New Date(2020, 12, 31), False).Rows.Count)

        Sesion.rango_del = New Date(2020, 1, 1)
        Sesion.rango_al = New Date(2020, 12, 31)
        Using f As New Gui.Proyectos()
            f.Show()
            Dim grid = ctl(Of DataGridView)(f, "dgvLista")
            grid.ClearSelection()
            grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("id").Value) = p.id).Selected = True
            llamar(f, "Proyectos_KeyDown", f, New KeyEventArgs(Keys.Enter Or Keys.Shift))
            Dim h = Application.OpenForms.OfType(Of Gui.HistorialProyecto)().Single()
            Dim lista = ctl(Of DataGridView)(h, "dgvLista")
            Dim filas = lista.Rows.Cast(Of DataGridViewRow).ToList()
            Assert.Equal({"Venta", "Compra", "Boleta de Pago de Sueldo"}, filas.Select(Function(r) CStr(r.Cells("tipo").Value)).ToArray())
            Assert.Equal({400D, 250D, 900D}, filas.Select(Function(r) CDec(r.Cells("monto").Value)).ToArray())
            Assert.Equal({300D, 250D, 100D}, filas.Select(Function(r) CDec(r.Cells("asignado").Value)).ToArray())

            ctl(Of ComboBox)(h, "cbbTipo").SelectedValue = "Compra"
            Assert.Equal(compra, CInt(lista.Rows.Cast(Of DataGridViewRow).Single().Cells("id").Value))
            lista.Rows(0).Selected = True
            llamar(h, "dgvLista_CellDoubleClick", lista, New DataGridViewCellEventArgs(1, 0))
            Assert.Equal(compra, Application.OpenForms.OfType(Of Gui.EditarCompra)().Single().id)
            h.Close()

            ctl(Of ToolStripMenuItem)(f, "AgregarNuevaToolStripMenuItem").PerformClick()
            Assert.Single(Application.OpenForms.OfType(Of Gui.EditarProyecto)())
            Assert.Empty(Application.OpenForms.OfType(Of Gui.HistorialProyecto)())
        End Using
    End Sub

    ''' <summary>
    ''' RepartirEnProyectos opened only to look (a printed document): picking a project from the
    ''' search (F3) leaves the save button off.
    ''' </summary>
    <Fact>
    Public Sub Reparto_solo_para_ver_no_se_guarda_al_buscar_proyecto()
        Dim t = nuevaTransaccion(nuevaCuenta("RV-2020"), TiposDocumento.Cheque, New Date(2020, 5, 4), 300)
        Dim norte = nuevoProyecto("RVN-2020", New Date(2020, 1, 1))
        Using r As New Gui.RepartirEnProyectos(New Transaccion(t.id), False)
            r.Show()
            Assert.False(ctl(Of Button)(r, "btnGuardar").Enabled)
            llamar(r, "proyectoSeleccionado", norte)
            Assert.Equal(norte.id, CInt(ctl(Of ComboBox)(r, "cbbProyecto").SelectedValue))
            Assert.False(ctl(Of Button)(r, "btnGuardar").Enabled)
        End Using
    End Sub
End Class

''' <summary>The online-banking payroll file.</summary>
Public Class BancosBancaEnLineaTests
    Inherits Prueba

    ''' <summary>
    ''' The file lists the chosen payroll's slips paid in the range to employees of the source
    ''' account's bank, with the savings or monetary code of each employee's account.
    ''' </summary>
    <Fact>
    Public Sub Archivo_csv_de_la_planilla()
        Dim c = nuevaCuenta("BL-2021")
        Dim n As New ConfiguracionNomina()
        n.nombre = "Planilla BL"
        n.insert()
        Dim ana = nuevoContacto("Ana BL")
        Dim beto = nuevoContacto("Beto BL")
        sql("UPDATE contactos SET banco = @p0, cuenta_bancaria = '300-1', cuenta_es_ahorro = true WHERE id = @p1", c.banco, ana)
        sql("UPDATE contactos SET banco = @p0, cuenta_bancaria = '300-2', cuenta_es_ahorro = false WHERE id = @p1", c.banco + 100000, beto)
        For Each x In {(ana, "B-1", 1234.567D), (beto, "B-2", 500D)}
            sql("INSERT INTO boletas_sueldos (numero, nombre, fecha_emision, empleado, nomina, monto, monto_pago, pago_desde, pago_hasta, anulado) " &
                     "VALUES (@p0, 'Boleta', '2021-01-31', @p1, 'Planilla BL', @p2, @p2, '2021-01-01', '2021-01-31', false)", x.Item2, x.Item1, x.Item3)
        Next
        Dim ruta = Path.Combine(Path.GetTempPath(), "banca-" & Guid.NewGuid().ToString() & ".csv")
        Using f As New Gui.GenerarBancaEnLinea()
            f.Show()
            ctl(Of ComboBox)(f, "cbbNomina").SelectedValue = "Planilla BL"
            ctl(Of ComboBox)(f, "cbbCuenta").SelectedValue = c.id
            ctl(Of ComboBox)(f, "cbbTipoArchivo").SelectedIndex = 1
            ctl(Of Object)(f, "txtDesde").Fecha = New Date(2021, 1, 1)
            ctl(Of Object)(f, "txtHasta").Fecha = New Date(2021, 1, 31)
            ctl(Of TextBox)(f, "txtAhorro").Text = "AH"
            ctl(Of TextBox)(f, "txtMonetario").Text = "MO"
            ' After writing the file the form opens it with the program the desktop has for .csv;
            ' where there is none, Process.Start fails, and that is not what is tested here.
            conArchivo(ruta, Sub()
                                 Try
                                     llamar(f, "btnGenerar_Click", Nothing, EventArgs.Empty)
                                 Catch ex As ComponentModel.Win32Exception
                                 End Try
                             End Sub)
        End Using
        Dim lineas = File.ReadAllLines(ruta)
        Assert.Equal(1, lineas.Count(Function(l) l.Contains("300-1")))
        Assert.Contains(lineas, Function(l) l.Contains("AH") AndAlso l.Contains("1234.57"))
        Assert.DoesNotContain(lineas, Function(l) l.Contains("300-2"))
    End Sub
End Class

''' <summary>The transaction editor's flags and the transaction categories.</summary>
Public Class BancosTransaccionMarcasTests
    Inherits Prueba

    Public Sub New()
        abrirAño(2018)
    End Sub

    ''' <summary>
    ''' Ticking "impresa" in the editor and saving marks the transaction printed and leaves it not
    ''' voided.
    ''' </summary>
    <Fact>
    Public Sub Marcar_impresa_guarda_impresa_y_no_anulada()
        Dim t = nuevaTransaccion(nuevaCuenta(unico("MI-")), TiposDocumento.Cheque, New Date(2018, 6, 1), 75)
        Using f As New Gui.EditarTransaccion(t.id)
            llamar(f, "OnLoad", EventArgs.Empty)
            ctl(Of CheckBox)(f, "chbImpresa").Checked = True
            Assert.Empty(conMensajes(Sub() llamar(f, "guardar", False)))
        End Using
        Dim guardada As New Transaccion(t.id)
        Assert.True(guardada.impresa)
        Assert.False(guardada.anulado)
    End Sub

    ''' <summary>
    ''' A new category is saved with the name and type handed to guardar; a blank name or type is
    ''' refused.
    ''' </summary>
    <Fact>
    Public Sub Categoria_nueva_se_guarda_con_nombre_y_tipo_dados()
        Dim nombre = unico("Categoría ")
        Dim cat As New Transaccion.Categorias()
        cat.guardar(nombre, Transaccion.CategoriaTipo.Egresos)
        Assert.Equal(Transaccion.CategoriaTipo.Egresos, CStr(sql("SELECT tipo FROM categorias_transacciones WHERE id = @p0 AND nombre = @p1", cat.id, nombre)))
        Dim otra As New Transaccion.Categorias()
        Assert.ThrowsAny(Of CampoRequeridoException)(Sub() otra.guardar("", Transaccion.CategoriaTipo.Ingresos))
        Assert.ThrowsAny(Of CampoRequeridoException)(Sub() otra.guardar(nombre, ""))
    End Sub
End Class
End Namespace
