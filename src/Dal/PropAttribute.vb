Namespace Dal
''' <summary>
''' Allowed only on properties. PropAdmin reads it from each public property of the object it is
''' given and skips any whose column name is empty.
''' </summary>
<AttributeUsage(AttributeTargets.Property)>
Public Class PropAttribute
    Inherits Attribute

    'Campos de la clase
    Private _campo As String
    Private _pkey As Boolean
    Private _autonum As Boolean
    Private _sequence As String
    Private _datatype As String

    'Constructor
    Public Sub New(ByVal NombreCampo As String,
                   ByVal DataType As String,
                   Optional ByVal EsPrimaryKey As Boolean = False,
                   Optional ByVal EsAutoNumerico As Boolean = False,
                   Optional ByVal NombreSequence As String = "")
        ' NombreCampo is the column used in every generated query. An empty DataType makes
        ' PropAdmin derive the type through tipo_pg, and the sequence name is used only for
        ' autonumeric columns, inside currval.
        _campo = NombreCampo
        _datatype = DataType
        _pkey = EsPrimaryKey
        _autonum = EsAutoNumerico
        _sequence = NombreSequence

    End Sub

    ''' <summary>
    ''' Only the column name: the data type comes from the property's own type (PropAdmin), and
    ''' key, autonumber and sequence from the named PrimaryKey, Autoincrement and Secuencia.
    ''' </summary>
    Public Sub New(ByVal NombreCampo As String)
        Me.New(NombreCampo, "")
    End Sub

    ''' <summary>
    ''' Writable twin of pkey: both use _pkey, so a named PrimaryKey:=True is what PropAdmin later
    ''' reads through pkey.
    ''' </summary>
    Public Property PrimaryKey As Boolean
        Get
            Return _pkey
        End Get
        Set(ByVal value As Boolean)
            _pkey = value
        End Set
    End Property

    ''' <summary>
    ''' Writable twin of autonum; any property marked this way makes PropAdmin leave it out of
    ''' INSERT and SELECT and read it back after insert.
    ''' </summary>
    Public Property Autoincrement As Boolean
        Get
            Return _autonum
        End Get
        Set(ByVal value As Boolean)
            _autonum = value
        End Set
    End Property

    ''' <summary>
    ''' Writable twin of sequence; after an insert, PropAdmin places this name inside
    ''' currval('...').
    ''' </summary>
    Public Property Secuencia As String
        Get
            Return _sequence
        End Get
        Set(ByVal value As String)
            _sequence = value
        End Set
    End Property

    'Propiedades
    Public ReadOnly Property campo() As String
        Get
            Return _campo
        End Get
    End Property

    Public ReadOnly Property pkey() As Boolean
        Get
            Return _pkey
        End Get
    End Property

    Public ReadOnly Property autonum() As Boolean
        Get
            Return _autonum
        End Get
    End Property

    Public ReadOnly Property sequence() As String
        Get
            Return _sequence
        End Get
    End Property

    Public ReadOnly Property datatype() As String
        Get
            Return _datatype
        End Get
    End Property

End Class 'Fin de clase PropAttribute
End Namespace
