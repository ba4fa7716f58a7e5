Namespace Gui
Public Class Linea
    Public idUnidades As Integer
    Public unidadesConversion As Decimal
    Public idProducto As Integer
    Public montoAnterior As Decimal = 0
    Public porcentajeDescontado As Decimal = 0
    Public montoDescontado As Decimal = 0
    Public esNueva As Boolean = True
    Public actualizar As Boolean = False
    Public Property Unidades As String
    Public Property Codigo As String
    Public Property Nombre As String
    Public Property Subtotal As Decimal
    Public Property Gastos As Decimal
    Public Property Total As Decimal
    Public Property Observaciones As String
    Public Property Orden As Integer
    ''' <summary>
    ''' Quantities per warehouse, keyed by bodega id; the constructor seeds each entry with zeros.
    ''' </summary>
    Public cantidades As Dictionary(Of Integer, Cantidad)

    Public Sub New(ByVal bodegas As List(Of Bodega), ByVal orden As Integer)
        Me.Orden = orden
        cantidades = New Dictionary(Of Integer, Cantidad)
        For Each bodega As Bodega In bodegas
            ' Indexer assignment means a repeated bodega id overwrites its entry instead of
            ' failing; an empty list leaves no entries, so cantidadTotal is 0.
            cantidades(bodega.id) = New Cantidad(0, 0)
        Next
    End Sub

    ''' <summary>
    ''' Recomputed on every read by summing only cantidadConversion; cantidadLinea is ignored.
    ''' </summary>
    Public ReadOnly Property cantidadTotal As Decimal
        Get
            Dim suma As Decimal = 0
            For Each kvp As KeyValuePair(Of Integer, Cantidad) In cantidades
                suma += kvp.Value.cantidadConversion
            Next
            Return suma
        End Get
    End Property

    Public ReadOnly Property Precio As Decimal
        Get
            ' Avoids division by zero, so a line with no converted quantity reports a price of 0.
            If cantidadTotal = 0 Then Return 0
            ' Banker's rounding: Subtotal 10 over 3 units gives 3.33, and 2.345 rounds to 2.34.
            Return Math.Round(Subtotal / cantidadTotal, 2, MidpointRounding.ToEven)
        End Get
    End Property

    Public Property precio_venta As Decimal
    Public Property precio_venta_dolares As Decimal

    ''' <summary>
    ''' Being a structure, dictionary values are copies, so updating a quantity means assigning a
    ''' new Cantidad to the key.
    ''' </summary>
    Public Structure Cantidad
        Public cantidadLinea As Decimal
        Public cantidadConversion As Decimal

        Public Sub New(ByVal cantidad As Decimal, ByVal conversion As Decimal)
            cantidadLinea = cantidad
            cantidadConversion = conversion
        End Sub
    End Structure
End Class
End Namespace
