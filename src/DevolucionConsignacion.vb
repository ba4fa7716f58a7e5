' Represents a consignment return stored in public.consignacion_devoluciones, using the same
' PropAdmin pattern. Setters mirror values into a column map, and insert, update and delete push
' that map over a per-instance connection. Every write first requires the month of fecha_emision
' to be open and impreso to be False, throwing MesCerradoException or ImpresoException otherwise.
' Shared helpers propose the next number per serie, recall the serie of the newest return and
' fetch line tables for display and printing.
Imports Npgsql
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

Public Class DevolucionConsignacion : Implements IOperable
    Dim padmin As PropAdmin
    Dim c As New NpgsqlConnection(ConnString.ConString)

    <Prop("bodega", "int4")>
    Public Property bodega As Integer
        Get
            Return _bodega
        End Get
        Set(ByVal value As Integer)
            padmin("bodega") = value
            _bodega = value
        End Set
    End Property

    <Prop("contacto", "int4")>
    Public Property contacto As Integer
        Get
            Return _contacto
        End Get
        Set(ByVal value As Integer)
            padmin("contacto") = value
            _contacto = value
        End Set
    End Property

    <Prop("descripcion", "text")>
    Public Property descripcion As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property

    <Prop("fecha_emision", "date")>
    Public Property fecha_emision As Date
        Get
            Return _fecha_emision
        End Get
        Set(ByVal value As Date)
            padmin("fecha_emision") = value
            _fecha_emision = value
        End Set
    End Property

    <Prop("fecha_operacion", "date")>
    Public Property fecha_operacion As Date
        Get
            Return _fecha_operacion
        End Get
        Set(ByVal value As Date)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property

    <Prop("id", "int4", PrimaryKey:=True, Autoincrement:=True,
          Secuencia:="consignacion_devoluciones_id_seq")>
    Property id As Integer Implements IOperable.id
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
        Get
            Return _id
        End Get
    End Property

    <Prop("impreso", "bool")>
    Public Property impreso As Boolean
        Get
            Return _impreso
        End Get
        Set(ByVal value As Boolean)
            padmin("impreso") = value
            _impreso = value
        End Set
    End Property

    <Prop("numero", "varchar")>
    Public Property numero As String
        Get
            Return _numero
        End Get
        Set(ByVal value As String)
            padmin("numero") = value
            _numero = value
        End Set
    End Property

    <Prop("serie", "varchar")>
    Public Property serie As String
        Get
            Return _serie
        End Get
        Set(ByVal value As String)
            padmin("serie") = value
            _serie = value
        End Set
    End Property

    <Prop("usuario", "varchar")>
    Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(ByVal value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property


    ''' <summary>
    ''' Display number for IOperable. serie A with numero 0007 gives "A 0007", and numero alone is
    ''' returned as is. With no numero, even when a serie exists, the placeholder is returned.
    ''' </summary>
    Private Property num As String Implements IOperable.numero
        Get
            If Not String.IsNullOrEmpty(serie) And Not String.IsNullOrEmpty(numero) Then
                Return String.Format("{0} {1}", serie, numero)
            ElseIf String.IsNullOrEmpty(serie) And Not String.IsNullOrEmpty(numero) Then
                Return numero
            Else
                Return "< sin número >"
            End If
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' nuevo selects the placeholder wording for a return not yet saved, and numero is appended as
    ''' it stands.
    ''' </summary>
    ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nueva devolución >: " & numero
            Else
                Return "Devolución No." & numero
            End If
        End Get
    End Property

    ''' <summary>
    ''' The window title, as titulo.
    ''' </summary>
    Public Overloads Function ToString(ByVal nuevo As Boolean) As String
        Return titulo(nuevo)
    End Function

    ReadOnly Property tipo As String
        Get
            Return "Devolución de Consignación"
        End Get
    End Property

    ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "la devolución de consignación"
        End Get
    End Property

    ReadOnly Property ref_contacto As Contacto
        Get
            ' A contacto of 0 or below counts as none and builds Contacto with Integer.MinValue,
            ' the same no-row argument these classes' constructors take.
            If contacto < 1 Then
                Return New Contacto(Integer.MinValue)
            Else
                Return New Contacto(contacto)
            End If
        End Get
    End Property

#Region "Operaciones de IOperable"
    Public Sub insert()
        If Not MesAbierto.permitido(fecha_emision) Then
            Throw New MesCerradoException
        End If
        ' impreso is checked after the month check, so a closed month is reported first.
        If impreso Then Throw New ImpresoException
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' When nothing has changed, both checks and the database call are skipped.
        If padmin.dirty Then
            If Not MesAbierto.permitido(fecha_emision) Then
                Throw New MesCerradoException
            End If
            If impreso Then Throw New ImpresoException
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub delete() Implements IOperable.delete
        If Not MesAbierto.permitido(fecha_emision) Then
            Throw New MesCerradoException
        End If
        If impreso Then Throw New ImpresoException
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Proposes the next numero for a serie: the highest existing numero in that serie goes to
    ''' inc_correl, and a serie with no returns starts at 0001. Max on a varchar column compares
    ''' text, so "999" ranks above "1000".
    ''' </summary>
    Public Shared Function siguiente(ByVal serie As String) As String
        Dim ultimo As String = ""
        If Not String.IsNullOrEmpty(serie) Then
            ultimo = nz_string(Query.scalar(String.Format("SELECT Max(numero) FROM consignacion_devoluciones WHERE serie={0}", fix(serie, True, False))))
        Else
            ' An empty or Nothing serie matches rows whose serie is NULL, because serie = NULL
            ' matches no row in SQL.
            ultimo = nz_string(Query.scalar("SELECT Max(numero) FROM consignacion_devoluciones WHERE serie IS NULL"))
        End If
        If String.IsNullOrEmpty(ultimo) Then
            Return "0001"
        Else
            Return inc_correl(ultimo)
        End If
    End Function

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.new()
        padmin = New Pg.PropAdmin(Me, "consignacion_devoluciones", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The key is set before cargar so padmin holds the row to load. Each setter below
                ' also writes into padmin, which is why reset_modificado runs after the copies.
                Me.id = id
                padmin.cargar(c)
                'Generado
                bodega = Convert.ToInt32(padmin("bodega"))
                contacto = Convert.ToInt32(padmin("contacto"))
                descripcion = Convert.ToString(padmin("descripcion"))
                fecha_emision = Convert.ToDateTime(padmin("fecha_emision"))
                fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
                Me.id = Convert.ToInt32(padmin("id"))
                impreso = Convert.ToBoolean(padmin("impreso"))
                numero = Convert.ToString(padmin("numero"))
                serie = Convert.ToString(padmin("serie"))
                usuario = Convert.ToString(padmin("usuario"))
                'FinGenerado

                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Function total_lineas() As Integer
        ' GROUP BY yields no row at all when the return has no lines, so the scalar comes back
        ' empty rather than as a COUNT of 0, and nz_integer decides the result.
        Return nz_integer(Query.scalar("SELECT COUNT(id) FROM consignacion_lineas_devoluciones " & _
                                       "WHERE devolucion = " & fix(id, True, False) & " GROUP BY devolucion"))
    End Function

    Shared Function ultimaSerie() As String
        Dim ultima_serie As String = ""
        ' Takes the serie of the row with the highest id. An empty table or a NULL serie gives an
        ' empty string.
        ultima_serie = nz_string(Query.scalar("SELECT serie FROM consignacion_devoluciones " & _
                                                    "WHERE id = (SELECT max(id) FROM consignacion_devoluciones) "))
        If String.IsNullOrEmpty(ultima_serie) Then
            Return ""
        End If
        Return ultima_serie
    End Function

    ''' <summary>
    ''' Shared, so lines can be listed by id without loading the return. lineas_impresion instead
    ''' uses the loaded id and a separate printing query.
    ''' </summary>
    Public Shared Function lineas(id As Integer) As DataTable
        Return Query.tabla(String.Format(My.Resources.Resources.qry_lineas_devolucion_consignacion, fix(id, True, False)), "tabla")
    End Function

    Function lineas_impresion() As DataTable
        Return Query.tabla(String.Format(My.Resources.Resources.qry_impresion_lineas_devolucion_consignacion, fix(id, True, False)), "tabla")
    End Function
#End Region

    Private _usuario As String
    Private _bodega As Integer
    Private _contacto As Integer
    Private _descripcion As String
    Private _fecha_emision As Date
    Private _fecha_operacion As Date
    Private _id As Integer
    Private _impreso As Boolean
    Private _numero As String
    Private _serie As String
End Class
