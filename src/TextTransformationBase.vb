''' <summary>
''' Base of the text templates (CariAnular, DigifactAnular, EcofacturaNC and the invoice
''' templates DigifactVenta, EcofacturaVenta and CariVenta): Write appends to
''' GenerationEnvironment, and ToStringHelper turns values into text with the invariant culture.
''' </summary>
Public Class TextTransformationBase
    Private _generationEnvironment As StringBuilder
    Private _toStringHelper As New ToStringInstanceHelper()

    Protected Property GenerationEnvironment() As StringBuilder
        Get
            If IsNothing(_generationEnvironment) Then
                _generationEnvironment = New StringBuilder()
            End If
            Return _generationEnvironment
        End Get
        Set(ByVal value As StringBuilder)
            _generationEnvironment = value
        End Set
    End Property

    Public ReadOnly Property ToStringHelper() As ToStringInstanceHelper
        Get
            Return _toStringHelper
        End Get
    End Property

    Public Sub Write(ByVal textToAppend As String)
        GenerationEnvironment.Append(textToAppend)
    End Sub

    Public Sub WriteLine(ByVal textToAppend As String)
        GenerationEnvironment.Append(textToAppend).Append(vbCrLf)
    End Sub

    Public Class ToStringInstanceHelper
        Private _formatProvider As IFormatProvider = CultureInfo.InvariantCulture

        Public Property FormatProvider() As IFormatProvider
            Get
                Return _formatProvider
            End Get
            Set(ByVal value As IFormatProvider)
                If Not IsNothing(value) Then _formatProvider = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing gives an empty string; a value with ToString(IFormatProvider) uses the
        ''' invariant culture, so decimals always carry a dot.
        ''' </summary>
        Public Function ToStringWithCulture(ByVal objectToConvert As Object) As String
            If IsNothing(objectToConvert) Then Return String.Empty
            Dim conv = TryCast(objectToConvert, IConvertible)
            If Not IsNothing(conv) Then Return conv.ToString(_formatProvider)
            Return objectToConvert.ToString()
        End Function
    End Class
End Class

Public Class CariAnularBase
    Inherits TextTransformationBase
End Class

Public Class DigifactAnularBase
    Inherits TextTransformationBase
End Class

Public Class EcofacturaNCBase
    Inherits TextTransformationBase
End Class
