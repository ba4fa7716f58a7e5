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

    Public Function banco(nombre As String) As Banco
        Dim b As New Banco()
        b.nombre = nombre
        b.abreviatura = nombre.Substring(0, 3).ToUpper()
        b.insert()
        Return b
    End Function

    ''' <summary>An account of a bank of its own, as EditarCuentaBancaria saves it.</summary>
    Public Function cuenta(numero As String, Optional moneda As Integer = 1) As CuentaBancaria
        Dim c As New CuentaBancaria()
        c.banco = banco("Banco " & numero).id
        c.numero = numero
        c.nombre = "Cuenta " & numero
        c.moneda = moneda
        c.empresa = Sesion.empresa.id
        c.orden = CuentaBancaria.siguiente_orden()
        c.insert()
        Return New CuentaBancaria(c.id)
    End Function

    ''' <summary>A transaction as EditarTransaccion saves it (tipo 5 cheque, 6 depósito, 7 débito, 8 crédito).</summary>
    Public Function transaccion(c As CuentaBancaria, tipo As TiposDocumento, fecha As Date, monto As Decimal,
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

    Public Function contacto(nombre As String) As Integer
        Return CInt(consulta("INSERT INTO contactos (nombres, apellidos) VALUES (@p0, 'Prueba') RETURNING id", nombre))
    End Function

    ''' <summary>A project as EditarProyecto saves it.</summary>
    Public Function proyecto(codigo As String, inicio As Date, Optional vence As Date = Nothing) As Proyecto
        Dim p As New Proyecto()
        p.codigo = codigo
        p.descripcion = "Proyecto " & codigo
        p.cliente = contacto("Cliente " & codigo)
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
        Dim c = cuenta("CS-2013")
        Dim d = transaccion(c, TiposDocumento.Deposito, New Date(2013, 2, 3), 1000)
        d.conciliar(True, False)
        transaccion(c, TiposDocumento.Cheque, New Date(2013, 3, 4), 300)
        transaccion(c, TiposDocumento.DebitoBanco, New Date(2014, 1, 5), 10)
        Dim anulado = transaccion(c, TiposDocumento.Cheque, New Date(2013, 3, 5), 50)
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
