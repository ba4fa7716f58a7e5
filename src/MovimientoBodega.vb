' Represents a warehouse movement row in movimientos_bodega: origin and destination warehouses,
' dates, number, user, description and a printed flag, with its lines held in lineasDetalle. Every
' write path checks MesAbierto.permitido against fecha_emision and throws MesCerradoException for
' a closed month, unless the connection overload of insert is told to ignore it. update and delete
' also refuse a movement that was printed when last loaded or saved and is still marked printed,
' using impresoOriginal as that stored state. guardar inserts the header and then its lines on a
' connection the caller supplies, while insert, update and delete without a connection open and
' close the instance's own. A new instance takes the server date and the next number from
' siguiente.
Imports Npgsql
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

Public Class MovimientoBodega
    Implements DORSANIA.IOperable

    ''' <summary>
    ''' Holds the printed state as last loaded from or written to the database. It is set at the end
    ''' of the constructor and after each insert, update and delete, while impreso alone can change
    ''' in memory before a save.
    ''' </summary>
    Private impresoOriginal As Boolean

#Region "accesadores"

    Private c As New NpgsqlConnection(ConString)
    Private padmin As New PropAdmin(Me, "movimientos_bodega", "public")

    'llave primaria ----------------------------------
    Private _id As Integer
    <Prop("id", "int4", True, True, "movimientos_bodega_id_seq")> _
    Public Property id() As Integer Implements IOperable.id
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin("id") = Value
            _id = Value
        End Set
    End Property

    'numero --------------------------
    Private _numero As String
    <Prop("numero", "varchar")> _
    Public Property numero() As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(ByVal Value As String)
            padmin("numero") = Value
            _numero = Value
        End Set
    End Property

    ''' <summary>
    ''' As the Default property, it is read as movimiento(True) for the "&lt; nuevo movimiento &gt;"
    ''' form and movimiento(False) for the plain one, both ending in numero.
    ''' </summary>
    Default Public ReadOnly Property titulo(nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nuevo movimiento >: " & Me.numero
            Else
                Return "Movimiento " & Me.numero
            End If
        End Get
    End Property

    Public ReadOnly Property tipo As String
        Get
            Return "Movimiento de Bodega"
        End Get
    End Property

    Public ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "el movimiento de bodega"
        End Get
    End Property

    Public Sub insert()
        ' The month check runs before the connection opens, so a closed month never reaches the
        ' database.
        If Not MesAbierto.permitido(Me.fecha_emision) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            padmin.insert(c, True)
            Me.id = CInt(padmin("id"))
            ' Recording the saved printed state here means a movement inserted already printed can
            ' no longer be updated or deleted through this instance.
            Me.impresoOriginal = Me.impreso
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' The checks apply only when padmin has pending changes; with none, update returns without
        ' checking or connecting.
        If padmin.dirty Then

            If Not MesAbierto.permitido(Me.fecha_emision) Then
                Throw New MesCerradoException
            End If

            ' Throws only when both values are True. An unprinted movement may still be saved,
            ' including the save that marks it printed, after which impresoOriginal becomes True.
            If Me.impresoOriginal And Me.impreso Then
                Throw New ImpresoException
            End If

            Try
                c.Open()
                padmin.update(c)
                Me.impresoOriginal = Me.impreso
            Finally
                c.Close()
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Uses the caller's connection and opens no transaction of its own, so the caller owns the
    ''' connection and any commit; setting ignorarMes to True skips the closed-month check.
    ''' </summary>
    Public Sub insert(ByVal cn As NpgsqlConnection, Optional ByVal ignorarMes As Boolean = False)
        If (Not ignorarMes) And (Not MesAbierto.permitido(Me.fecha_emision)) Then
            Throw New MesCerradoException
        End If
        padmin.insert(cn, False)
        Me.id = CInt(padmin("id"))
        Me.impresoOriginal = Me.impreso
    End Sub

    Public Sub delete() Implements IOperable.delete
        If Not MesAbierto.permitido(Me.fecha_emision) Then
            Throw New MesCerradoException
        End If
        ' Applies the same printed rule as update; both checks run before the connection opens.
        If Me.impresoOriginal And Me.impreso Then
            Throw New ImpresoException
        End If
        Try
            c.Open()
            padmin.delete(c)
            Me.impresoOriginal = Me.impreso
        Finally
            c.Close()
        End Try
    End Sub

    'conteos
    Public Function total_lineas() As Integer
        ' id is concatenated into the SQL as an integer.
        Return nz_integer(Query.scalar("SELECT COUNT(id) FROM lineas_movimientos_bodega WHERE movimiento_bodega=" & id))
    End Function

    Public Overloads Shared Function siguiente() As String

        'buscamos numero siguiente
        Dim ultimo As String = nz_string(Query.scalar("SELECT MAX(numero) FROM movimientos_bodega"))

        ' With no movements yet, numbering starts at "0001"; otherwise inc_correl produces the
        ' next value from the last one.
        If String.IsNullOrEmpty(ultimo) Then
            Return "0001"
        Else
            Return inc_correl(ultimo)
        End If

    End Function

    Public Overloads Shared Function lineas(ByVal id As Integer) As DataTable
        Return Query.tabla(String.Format(My.Resources.qry_lineas_movimiento_bodega, fix(id, True, False)), "tabla")
    End Function

#End Region

    'member data
    Public lineasDetalle As List(Of LineaMovimientoBodega)

    ''' <summary>
    ''' Inserts the header with the month check on, then each line with the new id, all on the
    ''' caller's connection. The header must go first because the lines need its id. lineasDetalle
    ''' must be assigned beforehand, since the loop reads it directly.
    ''' </summary>
    Public Sub guardar(ByVal c As NpgsqlConnection)

        Me.insert(c, False)

        For Each l In Me.lineasDetalle
            l.insert(c, Me.id)
        Next

    End Sub

    Public Overloads Function impresion() As DataTable
        ' Passes both id and fecha_emision to the print query, each through fix.
        Return Query.tabla(String.Format(My.Resources.qry_impresion_movimiento_bodega, fix(id, True, False), fix(fecha_emision, True, False)), "tabla")
    End Function

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)

        'leemos si vamos a cargar algo de la base de datos
        'de acuerdo a la llave primaria que nos hayan enviado
        If id <> Integer.MinValue Then

            Try
                Me.c.Open()

                'mandamos a cargar el objeto
                Me.id = id
                ' id is written just before the load, and the assignments below then read the
                ' loaded row from padmin.
                Me.padmin.cargar(Me.c)

                'asignamos sus valores a las variables
                Me.bodega_destino = Convert.ToInt32(padmin("bodega_destino"))
                Me.bodega_origen = Convert.ToInt32(padmin("bodega_origen"))
                Me.descripcion = Convert.ToString(padmin("descripcion"))
                Me.fecha_emision = Convert.ToDateTime(padmin("fecha_emision"))
                Me.fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.impreso = Convert.ToBoolean(padmin("impreso"))
                Me.numero = Convert.ToString(padmin("numero"))
                Me.usuario = Convert.ToString(padmin("usuario"))

                ' Called after every setter has written into padmin, so the loaded values become
                ' the starting state.
                Me.padmin.reset_modificado()

            Finally
                Me.c.Close()
            End Try

        Else

            ' A new movement starts unprinted, with the server's date for both emission and
            ' operation, and takes its number from siguiente now rather than at insert.
            Me.impreso = False
            Me.fecha_emision = Servidor.fecha
            Me.fecha_operacion = Me.fecha_emision
            Me.numero = siguiente()

        End If

        ' Both branches end here, so impresoOriginal matches impreso whether the movement was
        ' loaded or is new.
        Me.impresoOriginal = Me.impreso

    End Sub

    'bodega_destino --------------------------
    Private _bodega_destino As Integer
    <Prop("bodega_destino", "int4", False, False, "")> _
    Public Property bodega_destino() As Integer
        Get
            Return _bodega_destino
        End Get
        Set(ByVal Value As Integer)
            padmin("bodega_destino") = Value
            _bodega_destino = Value
        End Set
    End Property

    'bodega_origen --------------------------
    Private _bodega_origen As Integer
    <Prop("bodega_origen", "int4", False, False, "")> _
    Public Property bodega_origen() As Integer
        Get
            Return _bodega_origen
        End Get
        Set(ByVal Value As Integer)
            padmin("bodega_origen") = Value
            _bodega_origen = Value
        End Set
    End Property

    'descripcion --------------------------
    Private _descripcion As String
    <Prop("descripcion", "text", False, False, "")> _
    Public Property descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(ByVal Value As String)
            padmin("descripcion") = Value
            _descripcion = Value
        End Set
    End Property

    'fecha_emision --------------------------
    Private _fecha_emision As Date
    <Prop("fecha_emision", "date", False, False, "")> _
    Public Property fecha_emision() As Date
        Get
            Return _fecha_emision
        End Get
        Set(ByVal Value As Date)
            padmin("fecha_emision") = Value
            _fecha_emision = Value
        End Set
    End Property

    'fecha_operacion --------------------------
    Private _fecha_operacion As Date
    <Prop("fecha_operacion", "date", False, False, "")> _
    Public Property fecha_operacion() As Date
        Get
            Return _fecha_operacion
        End Get
        Set(ByVal Value As Date)
            padmin("fecha_operacion") = Value
            _fecha_operacion = Value
        End Set
    End Property

    'impreso --------------------------
    Private _impreso As Boolean
    <Prop("impreso", "bool", False, False, "")> _
    Public Property impreso() As Boolean
        Get
            Return _impreso
        End Get
        Set(ByVal Value As Boolean)
            padmin("impreso") = Value
            _impreso = Value
        End Set
    End Property

    'usuario --------------------------
    Private _usuario As String
    <Prop("usuario", "varchar", False, False, "")> _
    Public Property usuario() As String
        Get
            Return _usuario
        End Get
        Set(ByVal Value As String)
            padmin("usuario") = Value
            _usuario = Value
        End Set
    End Property


End Class
