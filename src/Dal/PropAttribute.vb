Namespace Dal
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
        _campo = NombreCampo
        _datatype = DataType
        _pkey = EsPrimaryKey
        _autonum = EsAutoNumerico
        _sequence = NombreSequence

    End Sub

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
