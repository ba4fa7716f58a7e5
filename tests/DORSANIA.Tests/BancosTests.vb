Imports System.IO

''' <summary>
''' Banks, funds, bank transactions, employee loans and projects. Each test works on accounts,
''' funds and projects of its own, in a year of its own where dates matter.
''' </summary>
Public Module BancosAyudas
    Public Function consulta(texto As String, ParamArray valores() As Object) As Object
        Using cn As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
            cn.Open()
            Using cm As New Npgsql.NpgsqlCommand(texto, cn)
                For i = 0 To valores.Length - 1
                    cm.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
                Next
                Return cm.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Every month of the year open for documents.</summary>
    Public Sub abrirMeses(año As Integer)
        consulta("INSERT INTO meses_abiertos (annio, mes) SELECT @p0, m FROM generate_series(1, 12) m ON CONFLICT DO NOTHING", año)
    End Sub

    ''' <summary>A control or field of a form, as its designer declares it.</summary>
    Public Function control(Of T)(f As Object, nombre As String) As T
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly
        Dim tipo = f.GetType()
        Do While tipo IsNot Nothing
            Dim p = tipo.GetProperty(nombre, flags)
            If p IsNot Nothing Then Return CType(p.GetValue(f, Nothing), T)
            Dim c = tipo.GetField(nombre, flags)
            If c IsNot Nothing Then Return CType(c.GetValue(f), T)
            tipo = tipo.BaseType
        Loop
        Throw New MissingMemberException(f.GetType().Name, nombre)
    End Function

    ''' <summary>Calls a method of a form, private ones too.</summary>
    Public Function invocar(f As Object, metodo As String, ParamArray args() As Object) As Object
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly
        Dim tipo = f.GetType()
        Do While tipo IsNot Nothing
            Dim m = tipo.GetMethods(flags).FirstOrDefault(Function(x) x.Name = metodo AndAlso x.GetParameters().Length = args.Length)
            If m IsNot Nothing Then
                Try
                    Return m.Invoke(f, args)
                Catch ex As Reflection.TargetInvocationException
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
    Public Function conAvisos(accion As Action) As List(Of String)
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
        Return CInt(consulta("INSERT INTO contactos (nombres, apellidos) VALUES (@p0, 'Prueba') RETURNING id", nombre))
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
    Public Sub New()
        Base.conectar()
        abrirMeses(2013)
        abrirMeses(2014)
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
    Public Sub New()
        Base.conectar()
        abrirMeses(2015)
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
        Assert.Equal(0L, CLng(consulta("SELECT count(*) FROM cuentas_bancarias WHERE id = @p0", vacia.id)))
    End Sub

    ''' <summary>EditarBanco saves what is typed and refuses a bank without a name.</summary>
    <Fact>
    Public Sub Banco_se_guarda_desde_su_editor()
        Using f As New Gui.EditarBanco()
            f.Show()
            control(Of TextBox)(f, "txtAbreviatura").Text = "BEB"
            Dim avisos = conAvisos(Sub() invocar(f, "guardar"))
            Assert.Single(avisos)
            Assert.Equal(0L, CLng(consulta("SELECT count(*) FROM bancos WHERE abreviatura = 'BEB'")))
            control(Of TextBox)(f, "txtNombre").Text = "Banco del Editor"
            invocar(f, "guardar")
        End Using
        Dim lista = Banco.lista()
        Assert.Equal("BEB", CStr(fila(lista, "nombre", "Banco del Editor")("abreviatura")))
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
            Dim grid = control(Of DataGridView)(f, "dgvLista")
            grid.ClearSelection()
            grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("id").Value) = c.id).Selected = True

            invocar(f, "subirArchivo", archivo, False)
            Assert.Equal("<Report Name=""Cheque CF""/>", New CuentaBancaria(c.id).formato_cheques)
            Assert.True(CBool(fila(CuentaBancaria.lista(Date.Today), "id", c.id)("tiene_formato_cheques")))

            Dim copia = Path.GetTempFileName()
            conAvisos(Sub() invocar(f, "bajarArchivo", copia, False))
            Assert.Equal("<Report Name=""Cheque CF""/>", File.ReadAllText(copia))

            conAvisos(Sub() invocar(f, "bajarArchivoOriginal", copia, False))
            Assert.Equal(CStr(consulta("SELECT formato_original FROM formatos WHERE tipodoc = 'cheques'")), File.ReadAllText(copia))

            conAvisos(Sub() invocar(f, "btnQuitar_Click", control(Of Button)(f, "btnQuitar"), EventArgs.Empty))
            Assert.False(CBool(fila(CuentaBancaria.lista(Date.Today), "id", c.id)("tiene_formato_cheques")))
        End Using
    End Sub
End Class

''' <summary>An account's history, its reconciliation, the categories and the print data.</summary>
Public Class BancosHistorialTests
    Public Sub New()
        Base.conectar()
        abrirMeses(2016)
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
            control(Of DateTimePicker)(f, "dtFecha").Value = New Date(2016, 3, 31)
            Dim grid = control(Of DataGridView)(f, "dgvLista")
            Assert.Equal(2, grid.Rows.Count)
            grid.ClearSelection()
            grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("id").Value) = d.id).Selected = True
            invocar(f, "conciliar_seleccion")
            Assert.True(New Transaccion(d.id).conciliada)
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
        Assert.Equal(0L, CLng(consulta("SELECT count(*) FROM categorias_transacciones WHERE id = @p0", cat.id)))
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
    End Sub
End Class
