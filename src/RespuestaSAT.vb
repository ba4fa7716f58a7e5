''' <summary>
''' Holds a set of response values as plain read/write properties, each backed by its own private
''' field: Codigo is a Long and the other thirteen are strings. No property validates, converts or
''' links to another, so the object keeps whatever a caller assigns. Values never set stay Nothing,
''' or 0 for Codigo. Several property names differ from their fields, such as AcuseReciboSAT over
''' _acuse, Autorizacion over _auto, and ResponseDATA1 to ResponseDATA3 over _resp1 to _resp3.
''' </summary>
Public Class RespuestaSAT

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

	Public Property Codigo() As Long
		Get
			Return _codigo
		End Get

		Set(ByVal value As Long)
			_codigo = value
		End Set
	End Property

	Public Property Mensaje() As String
		Get
			Return _mensaje
		End Get

		Set(ByVal value As String)
			_mensaje = value
		End Set
	End Property

	Public Property AcuseReciboSAT() As String
		Get
			Return _acuse
		End Get

		Set(ByVal value As String)
			_acuse = value
		End Set
	End Property

	Public Property ResponseDATA1() As String
		Get
			Return _resp1
		End Get

		Set(ByVal value As String)
			_resp1 = value
		End Set
	End Property

	Public Property ResponseDATA2() As String
		Get
			Return _resp2
		End Get

		Set(ByVal value As String)
			_resp2 = value
		End Set
	End Property

	Public Property ResponseDATA3() As String
		Get
			Return _resp3
		End Get

		Set(ByVal value As String)
			_resp3 = value
		End Set
	End Property

	Public Property Autorizacion() As String
		Get
			Return _auto
		End Get

		Set(ByVal value As String)
			_auto = value
		End Set
	End Property

	Public Property Serie() As String
		Get
			Return _serie
		End Get

		Set(ByVal value As String)
			_serie = value
		End Set
	End Property

	Public Property NUMERO() As String
		Get
			Return _numero
		End Get

		Set(ByVal value As String)
			_numero = value
		End Set
	End Property

	Public Property Fecha_DTE() As String
		Get
			Return _fechaDte
		End Get

		Set(ByVal value As String)
			_fechaDte = value
		End Set
	End Property

	Public Property NIT_EFACE() As String
		Get
			Return _nitEface
		End Get

		Set(ByVal value As String)
			_nitEface = value
		End Set
	End Property

	Public Property NOMBRE_EFACE() As String
		Get
			Return _nombreEface
		End Get

		Set(ByVal value As String)
			_nombreEface = value
		End Set
	End Property

	Public Property NIT_COMPPRADOR() As String
		Get
			Return _nitComprador
		End Get

		Set(ByVal value As String)
			_nitComprador = value
		End Set
	End Property

	Public Property NOMBRE_COMPRADOR() As String
		Get
			Return _nombreComprador
		End Get

		Set(ByVal value As String)
			_nombreComprador = value
		End Set
	End Property
End Class
