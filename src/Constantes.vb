Imports System.Drawing
Imports System.Reflection
Public Module Constantes
		''' <summary>
		''' Sections are positive;negative. Negatives are shown in parentheses without a minus sign.
		''' </summary>
		Public FMoneda As String = "Q#,##0.00;(Q#,##0.00)"
		''' <summary>
		''' The currency sign that FMoneda shows.
		''' </summary>
		Public Const Moneda As String = "Q"
		''' <summary>
		''' The third section shows zero as "-".
		''' </summary>
		Public FMonedaVacio As String = "Q#,##0.00;(Q#,##0.00);-"
		Public FMonedaTasa As String = "Q#,##0.00000;(Q#,##0.00000);-"
		''' <summary>
		''' Example: decimales 2 gives "###,###,##0.00;-###,###,##0.00".
		''' </summary>
		Public ReadOnly Property FDecimales(Optional ByVal decimales As Integer = 3) As String
			Get
				Dim cadena As String = "###,###,##0."
				Dim cadena2 As String = ";-###,###,##0."
				For i As Integer = 1 To decimales
					cadena &= "0"
					cadena2 &= "0"
				Next
				Return cadena & cadena2
			End Get
		End Property
  ''' <summary>
  ''' Cadena formato para un número con signo de moneda
  ''' </summary>
  Public ReadOnly Property FMonedaDecimales(ByVal moneda As String, Optional ByVal decimales As Integer = 3) As String
    Get
      Dim cadena As String = moneda & "###,###,##0."
      Dim cadena2 As String = ";-" & moneda & "###,###,##0."
      For i As Integer = 1 To decimales
        cadena &= "0"
        cadena2 &= "0"
      Next
      Return cadena & cadena2
    End Get
	End Property
  ''' <summary>
  ''' Cadena formato para un porcentaje
  ''' </summary>
	Public ReadOnly Property FPorcentaje(Optional ByVal decimales As Integer = 3) As String
		Get
			' The "%" multiplies by 100. Example: 0.125 with the default 3 decimals shows as
			' "12.500%". With no negative section, negatives get a leading minus.
			Dim cadena As String = "##0."
			For i As Integer = 1 To decimales
				cadena &= "0"
			Next
			Return cadena & "%"
		End Get
	End Property
	Public Const cDecimalesPorcentajes As Integer = 5
  ''' <summary>
  ''' Cadena formato para una fecha
  ''' </summary>
  Public Const FFecha As String = "dd/MM/yyyy"
  ''' <summary>
  ''' Cadena formato para una fecha con mes como palabras, ejemplo: 01 de Junio de 2008
  ''' </summary>
  Public Const FFechaEntera As String = "dd ""de"" MMMM ""de"" yyyy"
  ''' <summary>
  ''' Cadena formato para una fecha guardable en PostgreSQL
  ''' </summary>
  Public Const FFechaSQL As String = "yyyy-MM-dd"
  ''' <summary>
  ''' Cadena formato para una fecha solo con mes y año, ejemplo: Junio 2008
  ''' </summary>
  Public Const FMes As String = "MMMM yyyy"
  ''' <summary>
  ''' Cadena formato para una hora
  ''' </summary>
  Public Const FHora As String = "HH:mm"
  ''' <summary>
  ''' Cadena formato para una hora con segundos
  ''' </summary>
  Public Const FHoraSegundos As String = "HH:mm:ss"
  ''' <summary>
  ''' Cadena formato para un timestamp
  ''' </summary>
  Public Const FTimestamp As String = "yyyy-MM-dd HH:mm:ss"
  ''' <summary>
  ''' Cadena formato para un entero
  ''' </summary>
  Public Const FInteger As String = "###,###,##0;-###,###,##0"
	Public Const FMonedaDolar As String = "$#,##0.00;($#,##0.00)"
	Public Const FMonedaVacioDolar As String = "$#,##0.00;($#,##0.00);-"
  ''' <summary>
  ''' Cadena formato para un número sin signo de moneda
  ''' </summary>
	Public Const FMonedaSinSigno As String = "#,##0.00;(#,##0.00);0.00"
  ''' <summary>
  ''' Cadena formato para una existencia
  ''' </summary>
  Public Const FExistencia As String = "0.##;-0.##;-"

  ''' <summary>
  ''' Matches the 5 decimals of FMonedaTasa and of the ROUND in the exchange-rate update.
  ''' </summary>
  Public Const decimales_tasa As Integer = 5
  ''' <summary>
  ''' Color para indicar que un control ha sufrido cambios
  ''' </summary>
  Public ReadOnly CColorCambio As Color = Color.FromArgb(&HFF, &HFF, 173)
  Public ReadOnly CIsr As Decimal = 0.05
End Module
