' Decimal box that, when the user leaves the field, evaluates its text with DataTable.Compute,
' checks the result against Minimo, rounds it to decimales places and rewrites it with Formato.
' validar returns True to reject, which cancels Validating and keeps focus in the box. Each
' rewrite of Text also goes through the base TextBox change handling.
Namespace General.Controles.Edicion
Public Class TextBoxDecimal
    Inherits TextBox

    Private _numero As Decimal
    Private _minimo As Decimal = 0
    Private _formato As String = "g"
    ''' <summary>
    ''' Defaults are a minimum of 0, the general numeric format and two decimal places.
    ''' </summary>
    Private _decimales As Integer = 2

    Public Property Numero() As Decimal
        Get
            Return Me._numero
        End Get
        Set(ByVal value As Decimal)
            Me._numero = value
            ' Stores the value as given; rounding and the minimum check run only when the box is
            ' validated.
            Me.Text = Me._numero.ToString(Me.Formato)
        End Set
    End Property

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    Public Property Minimo() As Decimal
        Get
            Return Me._minimo
        End Get
        Set(ByVal value As Decimal)
            Me._minimo = value
        End Set
    End Property

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)
        e.Cancel = Me.validar()
    End Sub

    Private Function validar() As Boolean
        Dim formula As String

        ' Blank input becomes Minimo and is accepted; for example, with Minimo 5 the box shows 5.
        If String.IsNullOrEmpty(Me.Text) Then
            Me._numero = Me.Minimo
            Me.Text = Me._numero.ToString(Me.Formato)
            Return False
        End If

        formula = ""
        Try
            ' definir formula
            formula = Utilidades.limpiar_numero(Me.Text)
            ' Format and expression errors are caught below; other errors from Compute reach the caller.
            Me._numero = Utilidades.nz_decimal(New System.Data.DataTable().Compute(formula, Nothing))
            Me.Text = Me._numero.ToString(Me.Formato)

        Catch ex As System.Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is System.Data.DataException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is ArithmeticException

            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un número mayor o igual a " & Me.Minimo.ToString(Me.Formato) & ".", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True

        End Try
        ' Setting Minimo to Decimal.MinValue turns the lower bound off. When a value is rejected
        ' here, _numero already holds it.
        If Me.Minimo > Decimal.MinValue AndAlso Me._numero < Me.Minimo Then
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un número mayor o igual a " & Me.Minimo.ToString(Me.Formato) & ".", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True
        End If
        ' Banker's rounding: with decimales 2, 2.345 becomes 2.34 and 2.355 becomes 2.36.
        Me._numero = Decimal.Round(Me._numero, Me.decimales, MidpointRounding.ToEven)
        Me.Text = Me._numero.ToString(Me.Formato)

        Return False
    End Function

    Public Property Formato() As String
        Get
            Return Me._formato
        End Get
        Set(ByVal value As String)
            Me._formato = value
        End Set
    End Property

    Public Property decimales() As Integer
        Get
            Return Me._decimales
        End Get
        Set(ByVal value As Integer)
            Me._decimales = value
        End Set
    End Property
End Class
End Namespace
