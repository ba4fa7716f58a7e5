Option Explicit On

''' <summary>
''' ESC/POS printer control sequences, sent as raw characters. Numeric parameters are ASCII digits, except the drawer pulse times, which are single bytes.
''' </summary>
Public Module ComandosEpson
    Public ESC As Char = ChrW(27)
    ''' <summary>
    ''' ESC @ resets the printer to its default settings.
    ''' </summary>
    Public INICIALIZAR As String = ESC & "@"
    Public ABRIR_GAVETA As String = ESC & "p" & "0" & ChrW(100) & ChrW(250)
    ''' <summary>
    ''' Line feed, which advances the paper one line.
    ''' </summary>
    Public LINEA_BLANCO As Char = ChrW(10)
    Public SUBRAYADO As String = ESC & "-" & "1"
    Public NO_SUBRAYADO As String = ESC & "-" & "0"
    Public IZQUIERDA As String = ESC & "a" & "0"
    Public CENTRO As String = ESC & "a" & "1"
    Public DERECHA As String = ESC & "a" & "2"
    Public SIN_NEGRITA As String = ESC & "E" & "0"
    Public NEGRITA As String = ESC & "E" & "1"
    Public DIVISION As String = "---------------------------------"
End Module
