' Three TextBox controls parse the typed text when the box is validated. OnValidating sets
' e.Cancel to validar's result, so True keeps focus in the box after a warning dialog and False
' lets focus leave. Each validar passes the text through Utilidades.limpiar_numero, parses it,
' checks its range and rewrites Text in the box's display format. Numero, Monto and Valor return
' the last parsed value, even one that validar then rejected, because the field is set before the
' range checks.
Imports System.ComponentModel

Namespace General.Controles
''' <summary>
''' Se usa para entrada de números enteros.
''' </summary>
Public Class TextBoxInteger : Inherits TextBox
    Private _numero As Integer
    Private _minimo As Integer = 0
    Private _maximo As Integer = Integer.MaxValue
    Private _formato As String = "g"
    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        e.Cancel = Me.validar
    End Sub

    ''' <summary>
    ''' Returns True when the text is rejected. It is Public, so code can run the same check outside
    ''' the Validating event.
    ''' </summary>
    Public Function validar() As Boolean
        If Me.TextLength = 0 Then
            ' An empty box is accepted, its Text stays empty, and Integer.MinValue is left in
            ' Numero to mark that there is no number.
            Me._numero = Integer.MinValue
            Return False
        End If

        Try
            ' Integer.Parse throws OverflowException for values beyond the Int32 range and
            ' FormatException for text that isn't a number.
            Me._numero = Integer.Parse(Utilidades.limpiar_numero(Me.Text))

            ' Text is reformatted before the range check, so with the default Formato "g" the
            ' value 1500 shows as "1500" even if a check below rejects it.
            Me.Text = Me.Numero.ToString(Me.Formato)
        Catch ex As OverflowException
            Me.SelectAll()
            ' This format groups thousands and keeps the minus sign, so the default Maximo shows
            ' as 2,147,483,647 with the culture's separator.
            MessageBox.Show("Por favor ingrese un número menor o igual a " & Me.Maximo.ToString("###,###,##0;-###,###,##0") & ".",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return True
        Catch ex As FormatException
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un número mayor o igual a " & Me.Minimo.ToString("###,###,##0;-###,###,##0") & ".",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return True
        End Try

        ' A bound is skipped only when it equals Integer.MinValue. With Minimo 10 and Maximo 100,
        ' 5 fails the first test and 150 fails the second, while 10 and 100 both pass.
        If Me.Minimo > Integer.MinValue AndAlso Me._numero < Me.Minimo Then
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un número mayor o igual a " & Me.Minimo.ToString("###,###,##0;-###,###,##0") & ".",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return True
        ElseIf Me.Maximo > Integer.MinValue AndAlso Me._numero > Me.Maximo Then
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un número menor o igual a " & Me.Maximo.ToString("###,###,##0;-###,###,##0") & ".",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return True
        End If

        Return False
    End Function

    Public Property Numero As Integer
        Get
            Return Me._numero
        End Get
        Set(value As Integer)
            ' A value outside Minimo..Maximo only shows a dialog: _numero and Text keep their old
            ' contents. With the default Minimo of 0, this setter can't store the Integer.MinValue
            ' marker.
            If value > Me.Maximo Or value < Me.Minimo Then
                Me.SelectAll()
                MessageBox.Show("Por favor ingrese un número mayor o igual a " & Me.Minimo.ToString("###,###,##0;-###,###,##0"),
                                Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            Else
                Me._numero = value
                Me.Text = Me._numero.ToString(Me.Formato)
            End If
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always)>
    Public Property Minimo As Integer
        Get
            Return Me._minimo
        End Get
        Set(value As Integer)
            Me._minimo = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always)>
    Public Property Maximo As Integer
        Get
            Return Me._maximo
        End Get
        Set(value As Integer)
            Me._maximo = value
        End Set
    End Property

    Public Property Formato As String
        Get
            Return Me._formato
        End Get
        Set(value As String)
            Me._formato = value
        End Set
    End Property

End Class


''' <summary>
''' Se usa para entrada de montos positivos y negativos.
''' </summary>
Public Class TextBoxMoneda : Inherits TextBox
    ''' <summary>
    ''' _monto is 0 until the box validates or set_monto runs. Like _numero, it is assigned before
    ''' the sign check.
    ''' </summary>
    Private _monto As Decimal
    ''' <summary>
    ''' Non-negative amounts show as 1234.5 -&gt; "1,234.50", and negative ones in parentheses, as
    ''' -5 -&gt; "(5.00)".
    ''' </summary>
    Private _formato As String = "#,##0.00;(#,##0.00)"

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        e.Cancel = Me.validar
    End Sub

    Private Function validar() As Boolean
        If String.IsNullOrEmpty(Me.Text) Then
            ' An empty box becomes zero and is accepted, and its text comes from Utilidades.fix
            ' rather than from formato.
            Me._monto = New Decimal(0)
            Me.Text = Utilidades.fix(Me._monto, False, False)
            Return False
        End If

        Try
            Me._monto = Decimal.Parse(Utilidades.limpiar_numero(Me.Text))
        Catch ex As OverflowException
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto válido.",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return True
        Catch ex As ArgumentOutOfRangeException
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto mayor o igual a 0",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return True
        Catch ex As FormatException
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto mayor o igual a 0",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return True
        End Try

        ' Negative amounts are refused here even though formato has a negative section. set_monto
        ' skips every check, so it can still display one as "(5.00)".
        If Me._monto < 0 Then
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto mayor o igual a 0",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return True
        End If

        Me.Text = Me._monto.ToString(Me.formato)

        Return False
    End Function

    Public Sub set_monto(monto As Decimal)
        Me._monto = monto
        Me.Text = Me._monto.ToString(Me.formato)
    End Sub
    Public ReadOnly Property Monto() As Decimal
        Get
            Return Me._monto
        End Get
    End Property

    Public Property formato As String
        Get
            Return Me._formato
        End Get
        Set(value As String)
            Me._formato = value
        End Set
    End Property

End Class

''' <summary>
''' Se usa para la entrada de porcentajes. El valor (Porcentaje) 100% se guarda como 1.
''' </summary>
Public Class TextBoxPorcentaje : Inherits TextBox
    ''' <summary>
    ''' The upper bound is a fraction: the default 1 means 100%, and 0.5 means 50%.
    ''' </summary>
    Private _maximo As Decimal = 1
    Private _valor As Decimal = 0


    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        e.Cancel = Me.validar
    End Sub
    <EditorBrowsable(EditorBrowsableState.Always)>
    Public Property Maximo As Decimal
        Get
            Return Me._maximo
        End Get
        Set(value As Decimal)
            Me._maximo = value
        End Set
    End Property
    Private Function validar() As Boolean
        ' An empty box becomes 0 and is accepted, with Text rewritten in the FPorcentaje(3)
        ' format.
        If Me.TextLength = 0 Then
            Me._valor = 0
            MyBase.Text = _valor.ToString(Constantes.FPorcentaje(3))
            Return False
        End If

        Try
            ' The typed number is in percent points: "12.5" becomes 0.125, and "12.345678" becomes
            ' 0.12345678, which rounds to 0.12346. Banker's rounding sends ties to even, so
            ' "0.0025" gives 0.000025 and then 0.00002.
            Me._valor = Decimal.Round(Decimal.Parse(Utilidades.limpiar_numero(MyBase.Text)) / 100, 5, MidpointRounding.ToEven)
            MyBase.Text = Me._valor.ToString(Constantes.FPorcentaje(3))
        Catch ex As ArgumentOutOfRangeException
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto entre 0 y 100.",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return True
        Catch ex As System.Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto entre 0 y 100.",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return True
        End Try

        ' The checks compare fractions, so with Maximo 0.5, typing "60" gives 0.6 and fails the
        ' second test. The message multiplies Maximo by 100, so 0.5 shows as 50.0.
        If Me._valor < 0 Then
            Me.SelectAll()
            MessageBox.Show("Por favor ingrese un monto entre 0 y 100.",
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return True
        ElseIf Me._valor > Me.Maximo Then
            Me.SelectAll()
            MessageBox.Show(String.Format("Por favor ingrese un monto entre 0 y {0}.", Me.Maximo * 100),
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return True
        End If

        Return False
    End Function

    Public Property Valor() As Decimal
        Get
            Return Me._valor
        End Get
        Set(value As Decimal)
            ' The setter takes a fraction and accepts 0 through 1 whatever Maximo is. A value
            ' outside that range only shows a dialog, and the old value and text stay.
            If value < 0 Then
                Me.SelectAll()
                MessageBox.Show("Por favor ingrese un monto mayor o igual a 0",
                                Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            ElseIf value > 1 Then
                Me.SelectAll()
                MessageBox.Show("Por favor ingrese un monto entre 0 y 100.",
                                Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            Else
                Me._valor = value
                MyBase.Text = Me._valor.ToString(Constantes.FPorcentaje(3))
            End If
        End Set
    End Property
End Class

End Namespace
