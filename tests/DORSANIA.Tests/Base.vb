' The connection data and the session are shared by the whole program (modules ConnString and
' Sesion), so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Signs the tests in the way Gui.Login does: the connection data go into Dal.Pg.ConnString and
''' ConnString.validar checks them. The database comes from DORSANIA_DB (.ci/db loads it). Then the
''' session is set up the way Gui.MenuInicial's constructor does, without opening the menu.
''' Beside it, what the tests of every area share: SQL with parameters, the private controls and
''' methods of a form, and the answers to the dialogs a job opens.
''' </summary>
Public Module Base
    Public ReadOnly Property baseDatos As String
        Get
            Return If(Environment.GetEnvironmentVariable("DORSANIA_DB"), "dorsania_test")
        End Get
    End Property

    Public Sub conectar(Optional usuario As String = "operador", Optional password As String = "operador")
        Dal.Pg.ConnString.servidor = "127.0.0.1"
        Dal.Pg.ConnString.db = baseDatos
        Dal.Pg.ConnString.usuario = usuario
        Dal.Pg.ConnString.password = password
        Dal.Pg.ConnString.validar()
        ' Gui.Login saves its data in the user's settings folder, and so creates the folder where the
        ' Excel imports keep their column mappings.
        IO.Directory.CreateDirectory(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "DORSANIA"))

        Sesion.recargarPermisos()
        Sesion.recargarParametros()
        Sesion.hijosVentas = New Gui.Hijos(Nothing)
        Sesion.asignar_empresa_default()
        Sesion.permitidos()
    End Sub

    ''' <summary>Runs texto with the values as @p0, @p1…; returns the first column of the first row.</summary>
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

    ''' <summary>Every month of the year open for documents.</summary>
    Public Sub abrirAño(año As Integer)
        sql("INSERT INTO meses_abiertos (annio, mes) SELECT @p0, m FROM generate_series(1, 12) m ON CONFLICT DO NOTHING", año)
    End Sub

    ''' <summary>A day of a month that is closed for documents (a test that opened it is overruled).</summary>
    Public Function mesCerrado() As Date
        Dim d = New Date(2006, 5, 10)
        sql("DELETE FROM meses_abiertos WHERE annio = @p0 AND mes = @p1", d.Year, d.Month)
        Return d
    End Function

    Private Const Miembros As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly

    ''' <summary>A control or field of a form (private ones too), as its designer or class declares it.</summary>
    Public Function ctl(Of T)(f As Object, nombre As String) As T
        Dim tipo = f.GetType()
        Do While tipo IsNot Nothing
            Dim p = tipo.GetProperty(nombre, Miembros)
            If p IsNot Nothing AndAlso p.GetIndexParameters().Length = 0 Then Return CType(p.GetValue(f, Nothing), T)
            Dim c = tipo.GetField(nombre, Miembros)
            If c IsNot Nothing Then Return CType(c.GetValue(f), T)
            tipo = tipo.BaseType
        Loop
        Throw New MissingMemberException(f.GetType().Name, nombre)
    End Function

    ''' <summary>Calls a method of a form (private ones too) with these arguments; what it throws comes out as is.</summary>
    Public Function llamar(f As Object, metodo As String, ParamArray args() As Object) As Object
        Dim tipo = f.GetType()
        Do While tipo IsNot Nothing
            Dim m = tipo.GetMethods(Miembros).FirstOrDefault(Function(x) x.Name = metodo AndAlso x.GetParameters().Length = args.Length)
            If m IsNot Nothing Then
                Try
                    Return m.Invoke(f, args)
                Catch ex As TargetInvocationException
                    Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                End Try
            End If
            tipo = tipo.BaseType
        Loop
        Throw New MissingMethodException(f.GetType().Name, metodo)
    End Function

    Private Function esMensaje(f As Form) As Boolean
        Return f.GetType().Name.Contains("MessageBox")
    End Function

    ''' <summary>
    ''' Runs accion while answering every message box it shows (Yes or OK; No or OK when si is
    ''' False), and returns their texts.
    ''' </summary>
    Public Function conMensajes(accion As Action, Optional si As Boolean = True) As List(Of String)
        Dim textos As New List(Of String)
        Dim respuestas = If(si, {DialogResult.Yes, DialogResult.OK}, {DialogResult.No, DialogResult.OK, DialogResult.Cancel})
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).Where(AddressOf esMensaje).ToList()
                                   ' Mono's message box draws its text, kept in a field of its own.
                                   Dim campo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                   textos.Add(If(campo IsNot Nothing, CStr(campo.GetValue(f)), "") & " " & f.Text)
                                   Dim boton = If(f.Controls.OfType(Of Button).FirstOrDefault(Function(b) respuestas.Contains(b.DialogResult)), TryCast(f.AcceptButton, Button))
                                   If boton IsNot Nothing Then boton.PerformClick() Else f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            accion()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return textos
    End Function

    ''' <summary>
    ''' Runs accion while handing each modal window of type T that it opens, once, to respuesta
    ''' (which must close it), and answering the message boxes with Yes or OK; returns their texts.
    ''' </summary>
    Public Function conDialogos(Of T As Form)(accion As Action, respuesta As Action(Of T)) As List(Of String)
        Dim vistos As New List(Of Form)
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each d In Application.OpenForms.OfType(Of T).Where(Function(x) x.Modal AndAlso Not esMensaje(x) AndAlso Not vistos.Contains(x)).ToList()
                                    vistos.Add(d)
                                    respuesta(d)
                                Next
                            End Sub
        tm.Start()
        Try
            Return conMensajes(accion)
        Finally
            tm.Stop()
            tm.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs accion answering the file dialog it opens with ruta (Mono shows it as a form of its
    ''' own, CommonDialog+DialogForm) and every message box with Yes or OK; returns their texts.
    ''' After writing a file some forms open it with the desktop's program for it; where there is
    ''' none, Process.Start fails, and that is not what the tests look at.
    ''' </summary>
    Public Function conArchivo(ruta As String, accion As Action) As List(Of String)
        Return conDialogos(Of Form)(Sub()
                                        Try
                                            accion()
                                        Catch ex As ComponentModel.Win32Exception
                                        End Try
                                    End Sub,
                                    Sub(f)
                                        If f.GetType().Name <> "DialogForm" Then Exit Sub
                                        Dim pendientes As New Stack(Of Control)(f.Controls.Cast(Of Control))
                                        Do While pendientes.Count > 0
                                            Dim c = pendientes.Pop()
                                            If c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = ruta
                                            For Each h As Control In c.Controls
                                                pendientes.Push(h)
                                            Next
                                        Loop
                                        CType(f.AcceptButton, Button).PerformClick()
                                    End Sub)
    End Function

    ''' <summary>A series of sales invoices of its own, as the Series screen saves it.</summary>
    Public Function nuevaSerie(prefijo As String, Optional electronica As Boolean = False) As SerieVenta
        Dim s As New SerieVenta()
        s.serie = unico(prefijo)
        s.tipo = SerieVenta.Tipos.Factura
        s.tipo_documento = TiposDocumento.FacturaVenta
        s.es_electronica = electronica
        s.lineas = 50
        s.inactiva = False
        s.insert()
        Return s
    End Function

    Private ReadOnly azar As New Random()
    Private ReadOnly usados As New HashSet(Of Integer)

    ''' <summary>The prefix and a six-digit number that no other call of this run returned.</summary>
    Public Function unico(Optional prefijo As String = "") As String
        Dim n As Integer
        Do
            n = azar.Next(100000, 999999)
        Loop Until usados.Add(n)
        Return prefijo & n
    End Function
End Module

''' <summary>
''' What the tests of the program's jobs start from: signed in as the ordinary user (conectar).
''' When a test ends, the settings it changed (parameters, companies, general account
''' associations) are as they were before it, and the windows it left open are closed, so that
''' the next test finds neither. A modal dialog that no answer of the test reaches within a minute
''' is closed, so that the run goes on, and fails the test.
''' </summary>
Public MustInherit Class Prueba
    Implements IDisposable
    Private Shared ReadOnly ajustes As String() = {"parametros", "empresas", "asociaciones_generales"}
    Private ReadOnly antes As New Dictionary(Of String, String)
    Private ReadOnly vigia As New Timer With {.Interval = 1000}
    Private ReadOnly desde As New Dictionary(Of Form, Date)
    Private ReadOnly sinRespuesta As New List(Of String)

    Protected Sub New()
        conectar()
        For Each t In ajustes
            antes(t) = CStr(sql("SELECT coalesce(json_agg(t), '[]')::text FROM " & t & " t"))
        Next
        AddHandler vigia.Tick, AddressOf vigilar
        vigia.Start()
    End Sub

    ''' <summary>Puts back the rows of the table as they were (those the test added stay).</summary>
    Private Sub restaurar(t As String)
        Dim columnas = CStr(sql("SELECT string_agg(format('%1$I = r.%1$I', column_name), ', ') FROM information_schema.columns " &
                                "WHERE table_schema = 'public' AND table_name = @p0 AND column_name <> 'id'", t))
        sql(String.Format("UPDATE {0} SET {1} FROM json_populate_recordset(NULL::{0}, @p0::json) r WHERE {0}.id = r.id", t, columnas), antes(t))
    End Sub

    Private Sub vigilar(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
            If Not desde.ContainsKey(f) Then desde(f) = Date.Now
            If Date.Now - desde(f) < TimeSpan.FromSeconds(CDbl(If(Environment.GetEnvironmentVariable("VIGIA"), "60"))) Then Continue For
            Dim campo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            sinRespuesta.Add(f.GetType().Name & " '" & f.Text & "' " & If(campo IsNot Nothing, CStr(campo.GetValue(f)), ""))
            Dim cancelar = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.Cancel OrElse b.DialogResult = DialogResult.No)
            If cancelar IsNot Nothing Then cancelar.PerformClick() Else f.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A window may ask something as it closes; the answer is No (or OK).
        conMensajes(Sub()
                        For Each f In Application.OpenForms.Cast(Of Form).ToList()
                            If Not f.IsDisposed Then f.Dispose()
                        Next
                    End Sub, False)
        vigia.Stop()
        vigia.Dispose()
        conectar()
        For Each t In ajustes
            restaurar(t)
        Next
        If sinRespuesta.Count > 0 Then Throw New Xunit.Sdk.XunitException("Diálogos sin respuesta: " & String.Join("; ", sinRespuesta))
    End Sub
End Class
