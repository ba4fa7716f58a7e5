''' <summary>
''' The report catalog (table reportes). Each report names the filters that Gui.Reportes asks for
''' and the shared function of the program's classes that returns its data, with the arguments
''' (categorias, del, al, ids).
''' </summary>
Public Class Reporte

    ''' <summary>
    ''' Category of the accounting reports; they also ask for the accounting scenario.
    ''' </summary>
    Public Const tipo_contables As String = "Contabilidad"

    ''' <summary>
    ''' Columns id, nombre and filtrar (category and name, for the word search). With permitidos,
    ''' only the reports whose task the user has; a report without a task is for everyone.
    ''' </summary>
    Public Shared Function lista(ByVal permitidos As Boolean) As DataTable
        Dim t As DataTable = Dal.Pg.Query.tabla("SELECT id, nombre, categoria || ' ' || nombre AS filtrar, tarea FROM reportes ORDER BY categoria, nombre", "tabla")
        If permitidos Then
            For Each r As DataRow In t.Select("tarea IS NOT NULL")
                If Not Sesion.permitidos.tareaPermitida(CInt(r("tarea"))) Then r.Delete()
            Next
            t.AcceptChanges()
        End If
        Return t
    End Function

    ''' <summary>
    ''' One report of the catalog, ready to be laid out and prepared by the report manager.
    ''' </summary>
    Public Class i
        Inherits PerpetuumSoft.Reporting.Components.InlineReportSlot

        Public id As Integer
        Public nombre As String
        Public categoria As String
        Public filtro_categorias As Boolean
        Public filtro_ids As Boolean
        Public value_member_ids As String
        Public display_member_ids As String
        Public multiselect_ids As Boolean
        Public opcion_todos_ids As Boolean
        Public a_la_fecha As Boolean
        Public rango_fechas As Boolean
        Public texto_certificacion_contador As Boolean
        Public pedir_folio As Boolean
        Private funcion As MethodInfo
        Private lista_ids As MethodInfo

        Public Sub New(ByVal id As Object)
            Dim t As New DataTable("tabla")
            Using c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
                c.Open()
                Using co As New NpgsqlCommand("SELECT * FROM reportes WHERE id=@id", c)
                    co.Parameters.AddWithValue("id", CInt(id))
                    t.Load(co.ExecuteReader)
                End Using
            End Using
            If t.Rows.Count = 0 Then Throw New ArgumentException("No existe el reporte " & CStr(id))

            Dim r As DataRow = t.Rows(0)
            Me.id = CInt(r("id"))
            nombre = CStr(r("nombre"))
            categoria = CStr(r("categoria"))
            filtro_categorias = CBool(r("filtro_categorias"))
            filtro_ids = Not IsDBNull(r("lista_ids"))
            value_member_ids = CStr(r("value_member_ids"))
            display_member_ids = CStr(r("display_member_ids"))
            multiselect_ids = CBool(r("multiselect_ids"))
            opcion_todos_ids = CBool(r("opcion_todos_ids"))
            a_la_fecha = CBool(r("a_la_fecha"))
            rango_fechas = CBool(r("rango_fechas"))
            texto_certificacion_contador = CBool(r("texto_certificacion_contador"))
            pedir_folio = CBool(r("pedir_folio"))
            funcion = metodo(CStr(r("clase")) & "." & CStr(r("funcion")))
            If filtro_ids Then lista_ids = metodo(CStr(r("lista_ids")))
        End Sub

        ''' <summary>
        ''' The shared function "Clase.funcion" of the program.
        ''' </summary>
        Private Shared Function metodo(ByVal nombre As String) As MethodInfo
            Dim partes() As String = nombre.Split("."c)
            Dim tipo As Type = GetType(Reporte).Assembly.GetType("DORSANIA." & partes(0))
            Dim m As MethodInfo = Nothing
            If Not IsNothing(tipo) Then m = tipo.GetMethod(partes(1), BindingFlags.Public Or BindingFlags.Static)
            If IsNothing(m) Then Throw New MissingMethodException("No existe la función de datos " & nombre)
            Return m
        End Function

        ''' <summary>
        ''' The ids to choose from (columns value_member_ids and display_member_ids).
        ''' </summary>
        Public ReadOnly Property datos_ids As DataTable
            Get
                Return CType(invocar(lista_ids), DataTable)
            End Get
        End Property

        ''' <summary>
        ''' The report's data, or Nothing when the report is made of several tables (dataset).
        ''' </summary>
        Public Function datos(ByVal categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal ids As List(Of Integer)) As DataTable
            If Not GetType(DataTable).IsAssignableFrom(funcion.ReturnType) Then Return Nothing
            Return CType(invocar(funcion, categorias, del, al, ids), DataTable)
        End Function

        Public Function dataset(ByVal categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal ids As List(Of Integer)) As DataSet
            Return CType(invocar(funcion, categorias, del, al, ids), DataSet)
        End Function

        Private Shared Function invocar(ByVal m As MethodInfo, ByVal ParamArray argumentos() As Object) As Object
            Try
                Return m.Invoke(Nothing, argumentos)
            Catch ex As TargetInvocationException
                ' The report's own error, not the reflection wrapper.
                Throw ex.InnerException
            End Try
        End Function
    End Class

End Class
