' A TextBox for decimal input that evaluates, bounds-checks and reformats its text whenever the
' control validates. OnValidating calls validar and cancels when it returns True, which keeps
' focus in the box until the entry is fixed. Numero holds the parsed value, and its setter writes
' the formatted text back. Minimo, Formato and decimales steer both validation and display.
Imports System.ComponentModel

Namespace General.Controles
Public Class TextBoxDecimal
    Inherits System.Windows.Forms.TextBox

    Private _numero As Decimal
    Private _minimo As Decimal = 0
    Private _formato As String = "g"
    Private _decimales As Integer = 2

    Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
        MyBase.OnValidating(e)
        e.Cancel = validar()
    End Sub

    Private Function validar() As Boolean
        ' Empty text is accepted and replaced by Minimo, formatted with Formato.
        If Me.TextLength = 0 Then ' Nothing/cadena vacia.
            _numero = Me.Minimo
            Me.Text = _numero.ToString(Me.Formato)
            Return False
        Else                      ' Hay algo.
            Dim expresion As String = ""

            Try
                expresion = limpiar_numero(Me.Text)
                ' The cleaned text is evaluated with DataTable.Compute, so it is treated as an
                ' expression rather than parsed as a plain number.
                _numero = nz_decimal(New DataTable().Compute(expresion, Nothing))

                ' In the percentage format the entry is read as whole percent, so 15 is stored as
                ' 0.15.
                If Formato = Constantes.FPorcentaje(3) Then
                    _numero /= 100
                End If

                Me.Text = _numero.ToString(Me.Formato)
            Catch ex As System.Exception When TypeOf ex Is System.FormatException OrElse TypeOf ex Is System.Data.InvalidExpressionException OrElse TypeOf ex Is System.InvalidCastException OrElse TypeOf ex Is System.ArithmeticException
                Me.SelectAll()
                MessageBox.Show("Por favor ingrese un número mayor o igual a " &
                                Me.Minimo.ToString(Me.Formato) & ".",
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return True
            End Try

            ' Setting Minimo to Decimal.MinValue switches off the lower bound.
            If Me.Minimo > Decimal.MinValue AndAlso _numero < Me.Minimo Then
                Me.SelectAll()
                MessageBox.Show("Por favor ingrese un número mayor o igual a " &
                                Me.Minimo.ToString(Me.Formato) & ".",
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return True
            End If

            ' Uses banker's rounding to decimales places: with 2 places, 1.005 becomes 1.00 and
            ' 1.015 becomes 1.02.
            _numero = Math.Round(_numero, Me.decimales, MidpointRounding.ToEven)

            Return False
        End If
    End Function

    Public Property Numero() As Decimal
        Get
            Return _numero
        End Get
        Set(ByVal value As Decimal)
            _numero = value
            Me.Text = _numero.ToString(Me.Formato)
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always)> _
    Public Property Minimo() As Decimal
        Get
            Return _minimo
        End Get
        Set(ByVal value As Decimal)
            _minimo = value
        End Set
    End Property

    Public Property Formato() As String
        Get
            Return _formato
        End Get
        Set(ByVal value As String)
            _formato = value
        End Set
    End Property

    Public Property decimales() As Integer
        Get
            Return _decimales
        End Get
        Set(ByVal value As Integer)
            _decimales = value
        End Set
    End Property
End Class
End Namespace
