''' <summary>
''' Holds a column's name, whether it is required, its position and a default value, each as a plain
''' get/set property over a private field.
''' </summary>
Public Class ColumnaXls
    Private _requerida As Boolean
    Private _nombre As String
    Private _index As Integer
    Private _valor As Object
    Property Requerida As Boolean
        Get
            Return _requerida
        End Get
        Set(value As Boolean)
            _requerida = value
        End Set
    End Property
    Property Nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            _nombre = value
        End Set
    End Property
    Property Index As Integer
        Get
            Return _index
        End Get
        Set(value As Integer)
            _index = value
        End Set
    End Property
    Property ValorDefault As Object
        Get
            Return _valor
        End Get
        Set(value As Object)
            _valor = value
        End Set
    End Property
    ''' <summary>
    ''' Given only a name, the column is required and Index is -1; ValorDefault is always reset to
    ''' Nothing here, so callers set it afterwards.
    ''' </summary>
    Sub New(nombre As String, Optional requerida As Boolean = True, Optional index As Integer = -1)
        Me.Nombre = nombre
        Me.Index = index
        Me.Requerida = requerida
        Me.ValorDefault = Nothing
    End Sub
    ''' <summary>
    ''' This overload leaves Requerida False, Index 0, and Nombre and ValorDefault Nothing, unlike
    ''' the defaults above.
    ''' </summary>
    Sub New()
    End Sub
End Class
