Imports System.Runtime.CompilerServices
Imports Newtonsoft.Json
Imports RestSharp

''' <summary>
''' Almacena la respuesta al solicitar autorización de firma electrónica de un DTE.
''' Actualmente solo guardamos los elementos de respuesta que nos interesen.
''' </summary>
Public Class FELRespuestaSAT

    ''' <summary>
    ''' Plain holder for the certifier's reply, with no JSON attributes. If Newtonsoft.Json maps it,
    ''' keys match the property names as written, such as NIT_COMPPRADOR, so renaming a property
    ''' changes which key it reads or writes.
    ''' </summary>
    Private _codigo As Long
    Private _mensaje As String
    Private _acuse As String
    Private _resp1 As String
    Private _resp2 As String
    Private _resp3 As String
    Private _auto As String
    Private _serie As String
    Private _numero As String
    Private _fechaDte As String
    Private _nitEface As String
    Private _nombreEface As String
    Private _nitComprador As String
    Private _nombreComprador As String

    ''' <summary>
    ''' Numeric reply code kept as Long. Mensaje carries the accompanying text.
    ''' </summary>
    Public Property Codigo As Long
        Get
            Return _codigo
        End Get
        Set(value As Long)
            _codigo = value
        End Set
    End Property

    ''' <summary>
    ''' Texto informativo adicional relacionado con el error de ser produdico.
    ''' </summary>
    Public Property Mensaje As String
        Get
            Return _mensaje
        End Get
        Set(value As String)
            _mensaje = value
        End Set
    End Property

    ''' <summary>
    ''' Numero de transaccion en la cola de procesamiento de firmas
    ''' del SAT.
    ''' </summary>
    Public Property AcuseReciboSAT As String
        Get
            Return _acuse
        End Get
        Set(value As String)
            _acuse = value
        End Set
    End Property

    ''' <summary>
    ''' ResponseDATA1 to ResponseDATA3 hold the reply text exactly as received; nothing here parses
    ''' or checks them.
    ''' </summary>
    Public Property ResponseDATA1 As String
        Get
            Return _resp1
        End Get
        Set(value As String)
            _resp1 = value
        End Set
    End Property

    Public Property ResponseDATA2 As String
        Get
            Return _resp2
        End Get
        Set(value As String)
            _resp2 = value
        End Set
    End Property

    Public Property ResponseDATA3 As String
        Get
            Return _resp3
        End Get
        Set(value As String)
            _resp3 = value
        End Set
    End Property

    Public Property Autorizacion As String
        Get
            Return _auto
        End Get
        Set(value As String)
            _auto = value
        End Set
    End Property

    Public Property Serie As String
        Get
            Return _serie
        End Get
        Set(value As String)
            _serie = value
        End Set
    End Property

    Public Property NUMERO As String
        Get
            Return _numero
        End Get
        Set(value As String)
            _numero = value
        End Set
    End Property

    ''' <summary>
    ''' Fecha formateada es+GT para efectos de transmision y
    ''' almacenamiento.
    ''' </summary>
    Public Property Fecha_DTE As String
        Get
            Return _fechaDte
        End Get
        Set(value As String)
            _fechaDte = value
        End Set
    End Property

    ''' <summary>
    ''' Escribe el NIT que el proveedor nso dio para timbrar
    ''' factura por medio deste proveedor tcno software.
    ''' </summary>
    Public Property NIT_EFACE As String
        Get
            Return _nitEface
        End Get
        Set(value As String)
            _nitEface = value
        End Set
    End Property

    Public Property NOMBRE_EFACE As String
        Get
            Return _nombreEface
        End Get
        Set(value As String)
            _nombreEface = value
        End Set
    End Property

    ''' <summary>
    ''' Buyer NIT and name as returned in the reply. They are kept separate from the issuer fields
    ''' NIT_EFACE and NOMBRE_EFACE.
    ''' </summary>
    Public Property NIT_COMPPRADOR As String
        Get
            Return _nitComprador
        End Get
        Set(value As String)
            _nitComprador = value
        End Set
    End Property

    Public Property NOMBRE_COMPRADOR As String
        Get
            Return _nombreComprador
        End Get
        Set(value As String)
            _nombreComprador = value
        End Set
    End Property
End Class
