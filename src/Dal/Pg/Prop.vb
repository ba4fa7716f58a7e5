Namespace Dal.Pg
''' <summary>
''' Se usa para crear una propeidad que correspode a una columna de la DB.
''' </summary>
Public Class Prop
    Private _nombre As String
    Private _campo As String
    Private _sequence As String
    Private _pkey As Boolean
    Private _autonum As Boolean
    Private _modificado As Boolean
    ''' <summary>
    ''' Se usa para establecer el tipo correspondiente en la DB.
    ''' En la operación de insertar no se coloca el campo en values
    ''' cuando el valor es nulo, permitiendo asi dejar
    ''' el valor por default que se encuentre definido en la DB.
    ''' </summary>
    Private _valor As Object
    ''' <summary>
    ''' Se usa para guardar el valor original de la prop.
    ''' Es usado por el select para obtener el tipo de dato.
    ''' Además de facilitar el seguimiento de un objeto.
    ''' </summary>
    Private _valor_inicial As Object = Nothing
    Private _datatype As String
    ''' <summary>
    ''' Crea una nueva propiedad.
    ''' </summary>
    ''' <param name="Nombre">
    ''' Nombre de la propiedad.
    ''' </param>
    ''' <param name="Campo">
    ''' Nombre de la columna en la DB.
    ''' No tenga que estar entre comillas dobles.
    ''' </param>
    ''' <param name="Tipo">
    ''' Tipo del valor de la propiedad.
    ''' </param>
    ''' <param name="Valor">
    ''' Valor de la propiedad.
    ''' </param>
    ''' <param name="Pkey">
    ''' Esta propiedad es llave primaria
    ''' </param>
    ''' <param name="AutoNum">
    ''' Esta propieda es autonumérica.
    ''' Debe tener un sequence.
    ''' </param>
    ''' <param name="Sequence">
    ''' El nombre del sequence que se usa para crear
    ''' los valores.
    ''' No tiene que estar entre comillas dobles.
    ''' </param>
    Public Sub New(
                   ByVal Nombre As String,
                   ByVal Campo As String,
                   ByVal Tipo As String,
                   Optional ByVal Valor As Object = Nothing,
                   Optional ByVal Pkey As Boolean = False,
                   Optional ByVal AutoNum As Boolean = False,
                   Optional ByVal Sequence As String = "")

        ' Campo and Sequence are stored after passing through Utilidades.quote, so callers pass
        ' bare names.
        Me.nombre = Nombre
        Me.datatype = Tipo
        Me.valor = Valor
        ' Sets valor_inicial even when Valor is Nothing, a case the valor setter skips.
        Me.valor_inicial = Valor
        Me.campo = Utilidades.quote(Campo)
        Me.pkey = Pkey
        Me.autonum = AutoNum
        Me.sequence = Utilidades.quote(Sequence)

        ' An autonumeric property without a sequence is refused at construction.
        If Me.autonum And String.IsNullOrEmpty(Me.sequence) Then
            Throw New ArgumentException("Autonumérico debe tener sequence.")
        End If
    End Sub

    Public Property nombre As String
        Get
            Return Me._nombre
        End Get
        Set(value As String)
            Me._nombre = value
        End Set
    End Property

    Public Property campo As String
        Get
            Return Me._campo
        End Get
        Set(value As String)
            Me._campo = value
        End Set
    End Property

    Public Property sequence As String
        Get
            Return Me._sequence
        End Get
        Set(value As String)
            Me._sequence = value
        End Set
    End Property

    Public Property pkey As Boolean
        Get
            Return Me._pkey
        End Get
        Set(value As Boolean)
            Me._pkey = value
        End Set
    End Property

    Public Property autonum As Boolean
        Get
            Return Me._autonum
        End Get
        Set(value As Boolean)
            Me._autonum = value
        End Set
    End Property

    ''' <summary>
    ''' No code in this class sets modificado; callers must keep it current.
    ''' </summary>
    Public Property modificado As Boolean
        Get
            Return Me._modificado
        End Get
        Set(value As Boolean)
            Me._modificado = value
        End Set
    End Property

    Public Property valor As Object
        Get
            ' A Nothing or DBNull value is read as the minimum from get_minvalue, so callers never
            ' get Nothing or DBNull here. Example: an empty "int4" reads as Integer.MinValue, the
            ' same marker TextBoxInteger uses for an empty box. With an unknown datatype, even
            ' this read throws.
            If IsNothing(Me._valor) OrElse Me._valor.Equals(System.DBNull.Value) Then
                Return Me.get_minvalue
            Else
                Return Me._valor
            End If
        End Get
        Set(value As Object)
            Me._valor = value
            'Estamos poniendo el valor original de la prop.
            'Esto es para saber qué se está modificando en la DB.
            If Not IsNothing(Me._valor) Then
                ' valor_inicial is captured only on the first non-Nothing assignment or when
                ' DBNull is assigned. Later values leave it alone, so comparing the two shows what
                ' changed. Assigning Nothing changes neither valor_inicial nor modificado.
                If IsNothing(Me.valor_inicial) OrElse Me._valor.Equals(System.DBNull.Value) Then
                    Me.valor_inicial = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Se usa para guardar el valor original de la prop.
    ''' Es usado por el select para obtener el tipo de dato.
    ''' Además de facilitar el seguimiento de un objeto.
    ''' </summary>
    Public Property valor_inicial As Object
        Get
            Return Me._valor_inicial
        End Get
        Set(ByVal value As Object)
            Me._valor_inicial = value
        End Set
    End Property
    ''' <summary>
    ''' Se usa para determinar el tipo de dato.
    ''' </summary>
    Public WriteOnly Property datatype As String
        Set(value As String)
            Me._datatype = value
        End Set
    End Property
    ''' <summary>
    ''' El tipo de dato, como get_typecode.
    ''' </summary>
    Public Function typecode() As TypeCode
        Return get_typecode()
    End Function
    ''' <summary>
    ''' Regresa el tipo de dato.
    ''' </summary>
    Public Function get_typecode() As TypeCode
        ' Names must match exactly as listed. Unlisted ones, such as "timestamptz" or "int8",
        ' throw InvalidCastException. "int2" maps to Int32 and "float4" to Double.
        Select Case Me._datatype
            Case "varchar",
                "char",
                "bpchar",
                "text",
                "character varying"
                Return Type.GetTypeCode(Type.GetType("System.String"))
            Case "integer",
                "int2",
                "int4"
                Return Type.GetTypeCode(Type.GetType("System.Int32"))
            Case "float",
                "float4",
                "float8"
                Return Type.GetTypeCode(Type.GetType("System.Double"))
            Case "numeric"
                Return Type.GetTypeCode(Type.GetType("System.Decimal"))
            Case "bool",
                "boolean"
                Return Type.GetTypeCode(Type.GetType("System.Boolean"))
            Case "date"
                Return Type.GetTypeCode(Type.GetType("System.DateTime"))
            Case "time without time zone", "time"
                Return Type.GetTypeCode(Type.GetType("System.TimeSpan"))
            Case "timestamp"
                Return Type.GetTypeCode(Type.GetType("System.DateTime"))
            Case Else
                Throw New System.InvalidCastException("No se encontró el tipo: " & Me._datatype)
        End Select
    End Function

    ''' <summary>
    ''' Supplies the value that stands for null when valor is read. Every datatype used must be
    ''' listed here too, or reading a null valor throws.
    ''' </summary>
    Public Function get_minvalue() As Object
        Select Case Me._datatype
            Case "varchar",
                "char",
                "bpchar",
                "text",
                "character varying"

                Return String.Empty
            Case "integer",
                "int2",
                "int4"
                Return Integer.MinValue
            Case "float",
                "float4",
                "float8"
                Return Double.MinValue
            Case "numeric"
                Return Decimal.MinValue
            Case "bool",
                "boolean"
                Return False
            Case "date"
                Return Date.MinValue
            Case "time without time zone"
                Return New TimeSpan(0, 0, 0)
            Case "time"
                Return New TimeSpan(0, 0, 0)
            Case "timestamp"
                Return Date.MinValue
            Case Else
                Throw New System.InvalidCastException("No se encontró el tipo: " & Me._datatype)
        End Select
    End Function
End Class
End Namespace
