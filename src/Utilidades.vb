' Shared helpers that turn .NET values into SQL literal text or display text, read database values
' back, spell numbers and money amounts in Spanish words, and advance codes, month names and
' fractions. fix and esNull share one convention: an empty string, the default Date, and the
' MinValue of Integer, Long, Decimal, Double and TimeSpan stand for a missing value. fix writes
' these as NULL, or as an empty string for display, and esNull maps the same values, except
' TimeSpan, to DBNull.Value. build_criterio runs each list item through fix to build
' comma-separated criteria. spell_numero, spell_dpi and spell_contrato all end in entero_a_letras,
' which resolves a number recursively against a fixed word table.
Imports System.Text.RegularExpressions

Public Class Utilidades
    ''' <summary>
    ''' Wraps Valor between two copies of Caracter, e.g. abc with ' gives 'abc'. A null or empty
    ''' Valor gives an empty string, not a pair of bare quote characters.
    ''' </summary>
    Public Shared Function quote(Valor As String, Caracter As String) As String
        If String.IsNullOrEmpty(Valor) Then
            Return String.Empty
        End If

        Return Caracter + Valor + Caracter
    End Function

    ''' <summary>
    ''' Adds double quotes only when is_mixed reports a mix of upper-case and other characters:
    ''' Nombre becomes "Nombre", while ID and id come back unchanged.
    ''' </summary>
    Public Shared Function quote(Valor As String) As String
        If String.IsNullOrEmpty(Valor) Then
            Return String.Empty
        End If

        If is_mixed(Valor) Then
            Return ChrW(34) + Valor + ChrW(34)
        End If

        Return Valor
    End Function

    ''' <summary>
    ''' Strips one leading and one trailing Caracter only when both ends carry it: "abc" gives abc,
    ''' while "abc or abc is returned unchanged.
    ''' </summary>
    Public Shared Function unquote(ByVal Valor As String, Optional ByVal Caracter As String = ChrW(34)) As String
        If String.IsNullOrEmpty(Valor) Then Return String.Empty
        Dim _unquoted As String = String.Empty

        If Asc(Valor.Chars(0)) = AscW(Caracter) And _
            Asc(Valor.Chars(Valor.Length - 1)) = AscW(Caracter) Then
            _unquoted = Valor.Remove(0, 1)
            _unquoted = _unquoted.Remove(_unquoted.Length - 1, 1)
        Else
            _unquoted = Valor
        End If

        Return _unquoted
    End Function

    ''' <summary>
    ''' Returns True as soon as it has seen both an upper-case character and a character that is not
    ''' upper case, in either order. Letters, digits, spaces and symbols all count as not upper
    ''' case. If the loop ends without that mix, the function falls off the end and returns the
    ''' Boolean default, False.
    ''' </summary>
    Private Shared Function is_mixed(ByVal valor As String) As Boolean
        Dim _letra As Boolean
        Dim _nums As Boolean

        For n As Integer = 0 To valor.Length - 1
            If Char.IsUpper(valor.Chars(n)) Then
                _letra = True
                If _nums Then
                    Return True
                End If
            Else
                _nums = True
                If _letra Then
                    Return True
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Builds inicio + item,item,... + fin. With fix on, each item becomes a quoted and escaped SQL
    ''' literal, so "IN (", {"a", "b'c"} and ")" give IN ('a','b''c'). An empty item becomes NULL. A
    ''' null list gives an empty string, not inicio + fin.
    ''' </summary>
    Public Shared Function build_criterio(inicio As String, lista As List(Of String), fin As String, _
                                          Optional fix As Boolean = True) As String
        If IsNothing(lista) Then Return String.Empty
        Dim _criterio As String = inicio

        For Each item As String In lista
            If fix = True Then
                _criterio += Utilidades.fix(item, True) + ","
            Else
                _criterio += item + ","
            End If
        Next

        ' Drops the trailing comma. It is guarded by Count, so an empty list still yields inicio +
        ' fin, e.g. IN ().
        If lista.Count > 0 Then _criterio = _criterio.Remove(_criterio.Length - 1, 1)
        _criterio += fin

        Return _criterio
    End Function

    ''' <summary>
    ''' Integer version of the same builder. Items go through fix(Integer), so Integer.MinValue is
    ''' written as NULL, and {1, 2} with ( and ) gives (1,2).
    ''' </summary>
    Public Shared Function build_criterio(inicio As String, lista As List(Of Integer), fin As String) As String
        If IsNothing(lista) Then Return String.Empty
        Dim _criterio As String = inicio

        For Each item As Integer In lista
            _criterio += Utilidades.fix(item, True) + ","
        Next

        If lista.Count > 0 Then _criterio = _criterio.Remove(_criterio.Length - 1, 1)
        _criterio += fin

        Return _criterio
    End Function

    ''' <summary>
    ''' Entry point for turning any value into text. With ParaSQL on, the result can be placed
    ''' directly into SQL text; with it off, the result is meant for display. Nothing and DBNull are
    ''' handled first, because GetType below would fail on Nothing.
    ''' </summary>
    Public Shared Function fix(ByVal Objeto As Object, _
                                      Optional ByVal ParaSQL As Boolean = True, _
                                      Optional ByVal bool_as_int As Boolean = False) As String

        If IsNothing(Objeto) Or Objeto Is System.DBNull.Value Then
            If ParaSQL Then
                Return "NULL"
            Else
                Return String.Empty
            End If
        End If

        ' Dispatch goes by the exact runtime type name, so a new type needs its own Case to be
        ' handled.
        Dim _type As String = Objeto.GetType.ToString

        Select Case _type
            Case "System.String"
                Return fix(CStr(Objeto), ParaSQL)

            Case "System.DateTime"
                Return fix(Convert.ToDateTime(Objeto), ParaSQL)

            Case "System.TimeSpan"
                Return fix(DirectCast(Objeto, TimeSpan), ParaSQL)

            Case "System.Int32"
                Return fix(CInt(Objeto), ParaSQL)

            Case "System.Int64"
                ' Long.MinValue is the missing-value marker for Int64. It is routed through the
                ' empty-string path so it gives NULL, or an empty string for display.
                If CLng(Objeto) = Long.MinValue Then Return fix(String.Empty, ParaSQL)
                Return CLng(Objeto).ToString

            Case "System.Boolean"
                ' CInt(True) is -1 in Visual Basic, so this path writes True as -1 and False as 0.
                ' Without bool_as_int, a Boolean becomes the text True or False.
                If bool_as_int Then
                    Return fix(CInt(Objeto), ParaSQL)
                End If

                Return fix(CBool(Objeto), ParaSQL)

            Case "System.Decimal"
                Return fix(CDec(Objeto), ParaSQL)

            Case "System.Double"
                Return fix(CDbl(Objeto), ParaSQL)

            ' Types with no Case, such as Single, Short, Byte or Guid, give an empty string even
            ' when ParaSQL is on.
            Case Else
                Return String.Empty

        End Select

    End Function

    ''' <summary>
    ''' Empty text is treated as missing. Otherwise, for SQL, single quotes are doubled and
    ''' backslashes doubled before wrapping in single quotes, so O'Hara\x becomes 'O''Hara\\x'.
    ''' </summary>
    Private Shared Function fix(Str As String, ParaSQL As Boolean) As String
        If String.IsNullOrEmpty(Str) Then
            If ParaSQL Then
                Return "NULL"
            Else
                Return String.Empty
            End If
        End If

        If ParaSQL Then
            Str = Str.Replace("'", "''")
            Str = Str.Replace("\", "\\")
            Return quote(Str, "'")
        Else
            Return Str
        End If

    End Function

    ''' <summary>
    ''' The default Date, 1 Jan of year 1 at midnight, counts as missing. SQL output is quoted
    ''' yyyy-MM-dd HH:mm:ss, and display output is dd/MM/yyyy with no time part.
    ''' </summary>
    Private Shared Function fix(FechaHora As Date, ParaSQL As Boolean) As String
        If FechaHora = Nothing Then
            If ParaSQL Then
                Return "NULL"
            Else
                Return String.Empty
            End If
        End If

        If FechaHora.Date = Nothing Then
            If ParaSQL Then
                Return quote(FechaHora.ToString("yyyy-MM-dd HH:mm:ss"), "'")
            Else
                Return FechaHora.ToString("dd/MM/yyyy")
            End If
        End If

        ' In .NET custom formats, / and : follow the current culture's date and time separators.
        If ParaSQL Then
            Return quote(FechaHora.ToString("yyyy-MM-dd HH:mm:ss"), "'")
        Else
            Return FechaHora.ToString("dd/MM/yyyy")
        End If


    End Function

    ''' <summary>
    ''' Integer.MinValue marks a missing integer. Any other value is converted implicitly to its
    ''' digits and left unquoted, e.g. 42 gives 42.
    ''' </summary>
    Private Shared Function fix(Numero As Integer, ParaSQL As Boolean) As String
        If Numero = Integer.MinValue Then
            If ParaSQL Then
                Return "NULL"
            Else
                Return String.Empty
            End If
        End If

        Return Numero

    End Function

    ''' <summary>
    ''' Returns the implicit string conversion, True or False, whatever ParaSQL says.
    ''' </summary>
    Private Shared Function fix(Bool As Boolean, ParaSQL As Boolean) As String
        Return Bool
    End Function

    ''' <summary>
    ''' TimeSpan.MinValue marks a missing time. For SQL, 1 h 30 min becomes '01:30:00'; for display
    ''' it stays unquoted.
    ''' </summary>
    Private Shared Function fix(Time As TimeSpan, ParaSQL As Boolean) As String

        If ParaSQL Then
            If Time = TimeSpan.MinValue Then
                Return "NULL"
            Else
                Return quote(Time.ToString, "'")
            End If
        Else
            If Time = TimeSpan.MinValue Then
                Return String.Empty
            Else
                Return Time.ToString
            End If
        End If

    End Function

    ''' <summary>
    ''' Decimal.MinValue marks a missing amount. For SQL the number is returned unquoted as its
    ''' plain string form. For display it is formatted with the format string in Constantes.FMoneda.
    ''' </summary>
    Private Shared Function fix(Dec As Decimal, ParaSQL As Boolean) As String

        If Dec = Decimal.MinValue Then
            If ParaSQL Then
                Return "NULL"
            Else
                Return String.Empty
            End If
        End If

        If ParaSQL Then Return Dec

        Return Dec.ToString(Constantes.FMoneda)

    End Function

    Private Shared Function fix(Numero As Double, ParaSQL As Boolean) As String
        ' A Double equal to Integer.MinValue or Double.MinValue is treated as null.
        If Numero = Integer.MinValue OrElse Numero = Double.MinValue Then
            If ParaSQL Then
                Return "NULL"
            Else
                Return String.Empty
            End If
        End If

        Return Numero

    End Function

    ''' <summary>
    ''' DateDiff counts calendar day boundaries from fecha to a_la_fecha. dias_credito only decides
    ''' whether any count is returned at all. With 40 days elapsed, credit 30 returns 40 and credit
    ''' 45 returns 0.
    ''' </summary>
    Public Shared Function dias_vencidos(fecha As Date, a_la_fecha As Date, Optional dias_credito As Integer = 0) As Integer
        Dim _dias_vencidos As Long = DateDiff(DateInterval.Day, fecha, a_la_fecha)

        If _dias_vencidos - dias_credito > 0 Then
            Return Convert.ToInt32(_dias_vencidos)
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Calcula el margen en base al precio actual y al costo del producto
    ''' </summary>
    Public Shared Function margen(ByVal precio As Decimal, ByVal costo As Decimal) As Decimal
        ' Zero is returned for a zero price, which prevents a division by zero. Otherwise, for
        ' example, precio 100 and costo 75 give 1 - 0.75 = 0.25.
        If precio = Nothing Then Return Nothing
        Return 1 - (costo / precio)
    End Function

    ''' <summary>
    ''' Calcula el precio luego de aplicar el descuento dado al precio dado
    ''' </summary>
    ''' <param name="porcentaje">0-1</param>
    Public Shared Function calcularDescuento(precio As Decimal, porcentaje As Decimal) As Decimal
        ' porcentaje is a fraction: precio 100 and 0.15 give 85.
        Return precio - (precio * porcentaje)
    End Function

    ''' <summary>
    ''' Calcula el precio original antes del descuento dado
    ''' </summary>
    ''' <param name="porcentaje">0-1</param>
    Public Shared Function revertirDescuento(precio As Decimal, porcentaje As Decimal) As Decimal
        ' Inverse of calcularDescuento: 85 and 0.15 give 85 / 0.85 = 100. A 100 % discount cannot
        ' be undone, so the price is returned as given to avoid dividing by zero.
        If porcentaje = 1 Then Return precio
        Return precio / (1 - porcentaje)
    End Function

    ''' <summary>
    ''' Converts the missing-value markers listed for fix into DBNull.Value, for use as database
    ''' parameter values. Any other value, and any type without a Case (TimeSpan, Boolean), is
    ''' returned as it is.
    ''' </summary>
    Public Shared Function esNull(Objeto As Object) As Object

        ' Objeto must not be Nothing, because GetType on it throws NullReferenceException.
        Select Case Objeto.GetType.ToString
            Case "System.String"
                If String.IsNullOrEmpty(CStr(Objeto)) Then
                    Return System.DBNull.Value
                Else
                    Return Objeto
                End If

            Case "System.DateTime"
                If CDate(Objeto) = Nothing Then
                    Return System.DBNull.Value
                Else
                    Return Objeto
                End If

            Case "System.Int32"
                If CInt(Objeto) = Integer.MinValue Then
                    Return System.DBNull.Value
                Else
                    Return Objeto
                End If

            Case "System.Int64"
                If CLng(Objeto) = Long.MinValue Then
                    Return System.DBNull.Value
                Else
                    Return Objeto
                End If

            Case "System.Decimal"
                If CDec(Objeto) = Decimal.MinValue Then
                    Return DBNull.Value
                Else
                    Return Objeto
                End If

            ' Only Double.MinValue counts here. A Double equal to Integer.MinValue, which fix
            ' writes as NULL, is passed through unchanged.
            Case "System.Double"
                If CDbl(Objeto) = Double.MinValue Then
                    Return DBNull.Value
                Else
                    Return Objeto
                End If

            Case Else
                Return Objeto

        End Select
    End Function

    ''' <summary>
    ''' Produces the next code in a sequence. There are three cases: a plain number, text ending in
    ''' a letter, and text ending in digits. An empty input gives an empty string.
    ''' </summary>
    Public Shared Function inc_correl(Anterior As String) As String
        If String.IsNullOrEmpty(Anterior) Then
            Return String.Empty
        End If

        'primero intentamos sumar un uno
        Dim _int_anterior As Integer
        ' Whole-string Int32 case. The result keeps the input's width with leading zeros, or grows
        ' when the number gains a digit: 0099 gives 0100, and 999 gives 1000.
        If Int32.TryParse(Anterior, _int_anterior) Then
            'Se le pudo hacer Parse a un Integer
            Dim _siguiente As Integer = _int_anterior + 1
            Dim _len As String 'patrón para longitud de string

            'si el número se incrementó de longitud, entonces el patrón de conversión
            'se basa en esa nueva longitud
            If CStr(_siguiente).Length > Anterior.Length Then
                _len = New String("0", CStr(_siguiente).Length)
            Else
                _len = New String("0", Anterior.Length)
            End If

            Return _siguiente.ToString(_len)
        End If

        'Si no es un número... veamos si es letra...
        Dim _chars As Char() = Anterior.ToCharArray
        ' Anything that is not a plain Int32 is decided by its last character.
        Dim _last As Char = _chars(UBound(_chars))

        If Char.IsLetter(_last) Then
            ' The last letter moves to the next character code, with no carry into earlier
            ' characters, so A12B gives A12C.
            Dim _siguiente As String = Convert.ToString(Convert.ToChar(Asc(_last) + 1))
            Dim _resto As String = ""

            If UBound(_chars) = 0 Then 'el string consta de un solo caracter
                Return _siguiente
            End If

            For n = 0 To UBound(_chars) - 1
                _resto += _chars(n).ToString
            Next

            Return _resto + _siguiente

        ElseIf Char.IsNumber(_last) Then
            'paso 1, aislar los caracteres no numéricos (de izquierda a derecha)
            Dim _no_nums As String = ""

            'paso 2, encontrar el primer número interesado en iniciar de derecha a izquierda
            'y juntarlo, eso es lo que se va a incrementar
            Dim _nums As String = ""
            Dim _long As Integer

            ' Scans from the right, gathering the trailing digits in reverse. The prefix is every
            ' character up to and including the first non-digit found. For FAC-0099 this gives a
            ' prefix of FAC- and the digits 0099, with a width of 4.
            For n = UBound(_chars) To 0 Step -1
                If Char.IsNumber(_chars(n)) Then
                    _long += 1
                    _nums += _chars(n).ToString
                Else
                    For o = 0 To n
                        _no_nums += _chars(o).ToString
                    Next
                    Exit For
                End If
            Next

            ' The digits were gathered right to left, so they are reversed back into reading
            ' order.
            _nums = StrReverse(_nums)

            'paso 3, parsearlo y sumarle el uno
            Try
                ' Int64 handles runs too long for Int32: 12345678901 has no prefix and gives
                ' 12345678902. If the digits cannot be parsed, the FormatException is swallowed
                ' and the original digits are kept.
                Dim _siguiente As Long = Convert.ToInt64(_nums)

                _siguiente += 1

                _nums = _siguiente.ToString
                ' Pads back to the original digit width with zeros: 100 becomes 0100, so FAC-0099
                ' gives FAC-0100. When the number gains a digit, the width grows: FAC-999 gives
                ' FAC-1000.
                _nums = _nums.PadLeft(_long)
                _nums = _nums.Replace(" ", "0")
            Catch ex As FormatException
            End Try

            Return _no_nums + _nums

        Else
            'ya el programador tiene 22 octavas malas si este llega a pasar
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Moves every Spanish month name in the text forward one month, in lower, title and upper case
    ''' separately. Replace is case-sensitive and also matches inside longer words.
    ''' </summary>
    Public Shared Function subirMeses(texto As String) As String
        If String.IsNullOrEmpty(texto) Then Return texto

        Dim ret As String = texto

        ' Runs from November down to January so that a name just written is not advanced again. If
        ' enero became febrero first, the febrero step would then turn it into marzo.
        ret = ret.Replace("noviembre", "diciembre")
        ret = ret.Replace("octubre", "noviembre")
        ret = ret.Replace("septiembre", "octubre")
        ret = ret.Replace("agosto", "septiembre")
        ret = ret.Replace("julio", "agosto")
        ret = ret.Replace("junio", "julio")
        ret = ret.Replace("mayo", "junio")
        ret = ret.Replace("abril", "mayo")
        ret = ret.Replace("marzo", "abril")
        ret = ret.Replace("febrero", "marzo")
        ret = ret.Replace("enero", "febrero")

        ' December becomes January only if nothing has changed yet. Otherwise a diciembre produced
        ' from noviembre would be advanced again. The test compares against the original text, so
        ' diciembre 2025 gives enero 2025.
        If ret = texto Then
            ret = ret.Replace("diciembre", "enero")
        End If

        ' Same pass for title case. Its December step checks the original text too, so any earlier
        ' lower-case change blocks it.
        ret = ret.Replace("Noviembre", "Diciembre")
        ret = ret.Replace("Octubre", "Noviembre")
        ret = ret.Replace("Septiembre", "Octubre")
        ret = ret.Replace("Agosto", "Septiembre")
        ret = ret.Replace("Julio", "Agosto")
        ret = ret.Replace("Junio", "Julio")
        ret = ret.Replace("Mayo", "Junio")
        ret = ret.Replace("Abril", "Mayo")
        ret = ret.Replace("Marzo", "Abril")
        ret = ret.Replace("Febrero", "Marzo")
        ret = ret.Replace("Enero", "Febrero")

        If ret = texto Then
            ret = ret.Replace("Diciembre", "Enero")
        End If

        ret = ret.Replace("NOVIEMBRE", "DICIEMBRE")
        ret = ret.Replace("OCTUBRE", "NOVIEMBRE")
        ret = ret.Replace("SEPTIEMBRE", "OCTUBRE")
        ret = ret.Replace("AGOSTO", "SEPTIEMBRE")
        ret = ret.Replace("JULIO", "AGOSTO")
        ret = ret.Replace("JUNIO", "JULIO")
        ret = ret.Replace("MAYO", "JUNIO")
        ret = ret.Replace("ABRIL", "MAYO")
        ret = ret.Replace("MARZO", "ABRIL")
        ret = ret.Replace("FEBRERO", "MARZO")
        ret = ret.Replace("ENERO", "FEBRERO")

        If ret = texto Then
            ret = ret.Replace("DICIEMBRE", "ENERO")
        End If

        Return ret
    End Function


    Public Shared Function incFraccion(texto As String) As String
        ' Increments the numerator of each number/number token, so cuota 3/12 becomes cuota 4/12.
        ' Numerators too large for Int32 are left as they are. Text without such tokens is
        ' returned unchanged.
        Dim expresion As New Regex("\b\d+/\d+\b")
        Dim ocurrencias As MatchCollection = expresion.Matches(texto)

        Dim ret As String = texto

        If ocurrencias.Count = 0 Then
            Return ret
        End If

        For Each match As Match In ocurrencias
            Dim partes As String() = match.Value.Split("/")

            If partes.Length <> 2 Then
                Continue For
            End If

            Dim numero As Integer
            If Int32.TryParse(partes(0), numero) Then
                numero += 1
                ' String.Replace changes every occurrence of the matched text, not only the
                ' current match: 1/2 y 1/2 becomes 2/2 y 2/2.
                ret = ret.Replace(match.Value, numero.ToString + "/" + partes(1))
            End If
        Next

        Return ret
    End Function

    ''' <summary>
    ''' CInt on non-numeric text throws InvalidCastException.
    ''' </summary>
    Public Shared Function spell_numero(numero As String) As String
        Return entero_a_letras(CInt(numero))
    End Function

    ''' <summary>
    ''' Spells a 13-digit DPI as three groups of 4, 5 and 4 digits, joined by separador. Dashes and
    ''' other stray characters are removed first. Any other digit count throws.
    ''' </summary>
    Public Shared Function spell_dpi(dpi As String, Optional separador As String = ", espacio, ") As String
        If String.IsNullOrEmpty(dpi) Then
            Return ""
        End If

        Dim retval As String = ""
        Dim org_num As String = limpiar_numero(dpi.Replace("-", ""))
        'En este punto sólo deben de quedar números
        If org_num.Length < 13 Then
            Throw New Exception(String.Format("Al DPI {0} le faltan dígitos, deberían ser 13", dpi))
        End If

        If org_num.Length > 13 Then
            Throw New Exception(String.Format("Al DPI {0} le sobran dígitos, deberían ser 13", dpi))
        End If

        ' Each group is converted to a number and spelled, e.g. 2345 gives DOS MIL TRESCIENTOS
        ' CUARENTA Y CINCO.
        Dim numero As Integer = org_num.Substring(0, 4)
        retval += entero_a_letras(numero)
        retval += separador


        ' Converting a group to a number drops its leading zeros, so one CERO is written in front
        ' of the second or third group when it starts with 0. 0123 gives CERO CIENTO VEINTITRÉS.
        ' The first group gets no such check.
        If org_num.Substring(4, 5).StartsWith("0") Then
            retval += "CERO "
        End If

        numero = org_num.Substring(4, 5)
        retval += entero_a_letras(numero)
        retval += separador


        If org_num.Substring(9, 4).StartsWith("0") Then
            retval += "CERO "
        End If

        numero = org_num.Substring(9, 4)
        retval += entero_a_letras(numero)

        Return retval
    End Function

    ''' <summary>
    ''' Spells a contract code. Numbers become words, and the separators Y, comma and dash become
    ''' words or spacing. Everything else is copied as is. An empty input gives an empty string.
    ''' </summary>
    Public Shared Function spell_contrato(texto As String) As String
        If String.IsNullOrEmpty(texto) Then
            Return ""
        End If

        Dim _toks As New List(Of String)
        Dim _retval As String = ""

        ' After upper-casing, all spaces are removed, then spaces are put back around every Y,
        ' comma and dash before splitting. Any Y inside a word is split out as well: 12-a y 3
        ' gives the tokens 12, -, A, Y, 3.
        texto = texto.ToUpper.Replace(" ", "")
        texto = texto.Replace("Y", " Y ")
        texto = texto.Replace(",", " , ")
        texto = texto.Replace("-", " - ")
        _toks.AddRange(texto.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries))

        For Each elem As String In _toks
            Try
                ' 1 is written as UNO rather than the table's UN. Other numeric tokens are spelled
                ' directly, with no spaces between consecutive tokens.
                If CLng(elem) = 1 Then
                    _retval += "UNO"
                Else
                    _retval += spell_numero(elem)
                End If
            Catch ex As InvalidCastException
                ' Reached when CLng cannot convert the token, so the token is treated as text. The
                ' example above ends as DOCE GUIÓN A Y TRES.
                If elem = "-" Then
                    _retval += " GUIÓN "
                ElseIf elem = "Y" Then
                    _retval += " Y "
                ElseIf elem = "," Then
                    _retval += ", "
                Else
                    _retval += elem
                End If
            End Try
        Next

        Return _retval
    End Function

    ''' <summary>
    ''' Spells a money amount followed by the currency name. When the default singular is left and
    ''' Dal.Pg.ConnString.usuario is not empty, both names come from Sesion.MonedaPrimaria.
    ''' </summary>
    Public Shared Function spell_numero(monto As Decimal, _
                                        Optional singular As String = "QUETZAL", _
                                        Optional plural As String = "QUETZALES") As String
        If (Not String.IsNullOrEmpty(Dal.Pg.ConnString.usuario)) And singular = "QUETZAL" Then
            singular = Sesion.MonedaPrimaria.singular
            plural = Sesion.MonedaPrimaria.plural
        End If

        ' The zero case returns the plural as supplied, without upper-casing.
        If monto = 0 Then
            Return "CERO " + plural
        End If

        Dim exacto As Boolean = True
        Dim enteros As Long = Convert.ToInt64(Decimal.Truncate(monto))
        Dim retval As String = String.Empty
        If enteros > 999999 Then
            Dim _digitos As Integer = CStr(enteros).Length
            'si los ultimos 6 digitos (que representan solo los ultimos 3 cifras despues de millón)
            'son 000 entonces vamos a establecer que es DE PLURAL_MONEDA
            If CInt(CStr(enteros).Substring(_digitos - 6, _digitos - (_digitos - 6))) = 0 Then
                ' If the last six digits are all zeros, DE is inserted: 2000000 gives DOS MILLONES
                ' DE QUETZALES, while 2000500 has no DE.
                retval += entero_a_letras(enteros) + " DE " + plural.ToUpper
            Else
                retval += entero_a_letras(enteros) + " " + plural.ToUpper
            End If
            exacto = False
        ElseIf enteros > 1 Then
            ' exacto becomes False for more than one unit, which picks EXACTOS rather than EXACTO
            ' below.
            retval += entero_a_letras(enteros) + " " + plural.ToUpper
            exacto = False
        ElseIf enteros = 1 Then
            retval += entero_a_letras(enteros) + " " + singular.ToUpper
        End If

        ' Applies the shortened form UN when UNO stands before another word: 101 gives CIENTO UN
        ' QUETZALES.
        retval = retval.Replace(" UNO ", " UN ")

        'determinar los centavos
        Dim centavos As Int32 = Convert.ToInt32(New Decimal(100) * (monto - New Decimal(enteros)))
        Dim retval_cent As String = String.Empty
        ' Cents are 100 times the fractional part: 25.50 gives CON 50 CENTAVOS, 1 gives UN QUETZAL
        ' EXACTO, and 5 gives CINCO QUETZALES EXACTOS.
        Select Case centavos
            Case 0 : retval_cent += IIf(exacto, " EXACTO", " EXACTOS")
            Case 1 : retval_cent += " CON 01 CENTAVO"
            Case Else : retval_cent += String.Format(" CON {0:00} CENTAVOS", centavos)
        End Select

        If enteros = 0 Then
            ' With no whole units, the leading " CON " (five characters) is cut off, so 0.75 gives
            ' 75 CENTAVOS.
            Return retval_cent.Remove(0, 5)
        Else
            Return retval + retval_cent
        End If
    End Function

    ''' <summary>
    ''' Turns a whole number into upper-case Spanish words. Table values are returned directly.
    ''' Other values are split by digit count and each part is spelled by recursion.
    ''' </summary>
    Private Shared Function entero_a_letras(entero As Long) As String
        Dim numeros As New Dictionary(Of Long, String)

        numeros.Add(0, "CERO")
        numeros.Add(1, "UN")
        numeros.Add(2, "DOS")
        numeros.Add(3, "TRES")
        numeros.Add(4, "CUATRO")
        numeros.Add(5, "CINCO")
        numeros.Add(6, "SEIS")
        numeros.Add(7, "SIETE")
        numeros.Add(8, "OCHO")
        numeros.Add(9, "NUEVE")
        numeros.Add(10, "DIEZ")

        numeros.Add(11, "ONCE")
        numeros.Add(12, "DOCE")
        numeros.Add(13, "TRECE")
        numeros.Add(14, "CATORCE")
        numeros.Add(15, "QUINCE")
        numeros.Add(16, "DIECISÉIS")
        numeros.Add(17, "DIECISIETE")
        numeros.Add(18, "DIECIOCHO")
        numeros.Add(19, "DIECINUEVE")

        numeros.Add(20, "VEINTE")
        numeros.Add(21, "VEINTIÚN")
        numeros.Add(22, "VEINTIDÓS")
        numeros.Add(23, "VEINTITRÉS")
        numeros.Add(24, "VEINTICUATRO")
        numeros.Add(25, "VEINTICINCO")
        numeros.Add(26, "VEINTISÉIS")
        numeros.Add(27, "VEINTISIETE")
        numeros.Add(28, "VEINTIOCHO")
        numeros.Add(29, "VEINTINUEVE")

        numeros.Add(30, "TREINTA")
        numeros.Add(40, "CUARENTA")
        numeros.Add(50, "CINCUENTA")
        numeros.Add(60, "SESENTA")
        numeros.Add(70, "SETENTA")
        numeros.Add(80, "OCHENTA")
        numeros.Add(90, "NOVENTA")

        numeros.Add(100, "CIEN")
        numeros.Add(101, "CIENTO UNO")
        numeros.Add(200, "DOSCIENTOS")
        numeros.Add(300, "TRESCIENTOS")
        numeros.Add(400, "CUATROCIENTOS")
        numeros.Add(500, "QUINIENTOS")
        numeros.Add(600, "SEISCIENTOS")
        numeros.Add(700, "SETECIENTOS")
        numeros.Add(800, "OCHOCIENTOS")
        numeros.Add(900, "NOVECIENTOS")

        numeros.Add(1000, "UN MIL")
        numeros.Add(1000000, "UN MILLÓN")

        If numeros.ContainsKey(entero) Then
            Return numeros(entero)
        Else
            Dim retval As String = String.Empty
            Dim cifras As Integer = CStr(entero).Length
            Dim str_entero As String = CStr(entero)

            Select Case cifras
                ' Two digits give tens + Y + units: 31 gives TREINTA Y UN.
                Case 2
                    Dim primera As Integer = CInt(str_entero.Substring(0, 1))
                    retval = numeros(primera * 10) + " Y " + numeros(CInt(str_entero.Substring(1, 1)))

                ' For a leading 1, CIEN gets TO appended, making CIENTO: 105 gives CIENTO CINCO
                ' and 345 gives TRESCIENTOS CUARENTA Y CINCO.
                Case 3
                    Dim primera As Integer = CInt(str_entero.Substring(0, 1))
                    Dim segunda As Integer = CInt(str_entero.Substring(1, 2))
                    retval = entero_a_letras(primera * 100) + _
                             IIf(primera = 1, "TO ", " ")

                    retval += entero_a_letras(segunda)

                ' The last three digits are the remainder, and the rest counts thousands: 1500
                ' gives UN MIL QUINIENTOS. Select Case takes the first matching branch, so
                ' six-digit values are read here, e.g. 250000 gives DOSCIENTOS CINCUENTA MIL.
                Case 4 To 6
                    Dim miles As Integer = CInt(str_entero.Substring(0, cifras - 3))
                    Dim cent As Integer = CInt(str_entero.Substring(cifras - 3, cifras - (cifras - 3)))

                    retval = entero_a_letras(miles) + " MIL"
                    If cent > 0 Then
                        retval += " " + entero_a_letras(cent)
                    End If

                ' Seven to ten digits: leading millions plus the last six digits spelled as
                ' thousands. 2500000 gives DOS MILLONES QUINIENTOS MIL. Values longer than ten
                ' digits match no branch and give an empty string.
                Case 6 To 10
                    Dim millones As Integer = CInt(str_entero.Substring(0, cifras - 6))
                    Dim miles As Integer = CInt(str_entero.Substring(cifras - 6, cifras - (cifras - 6)))

                    If millones = 1 Then
                        retval = entero_a_letras(millones) + " MILLÓN"
                    Else
                        retval = entero_a_letras(millones) + " MILLONES"
                    End If

                    If miles > 0 Then
                        retval += " " + entero_a_letras(miles)
                    End If

            End Select

            retval = retval.Replace(" UNO ", " UN ")
            Return retval

        End If
    End Function

    ''' <summary>
    ''' Splits a full name into two slots. One word fills the first slot and leaves the second
    ''' empty. Two words are returned as they are. With three words, the first two go together and
    ''' the third is alone.
    ''' </summary>
    Public Shared Function separar_nombres(nombres As String) As String()
        Dim separados(1) As String
        ' Split() breaks on every whitespace character, so a double space yields an empty part
        ' that is counted like a word.
        Dim partes As String() = nombres.Split()

        If partes.Length = 0 Then
            Return separados
        End If

        If partes.Length = 1 Then
            separados(0) = partes(0)
            separados(1) = String.Empty
            Return separados
        End If

        If partes.Length = 2 Then
            Return partes
        End If

        If partes.Length = 3 Then
            separados(0) = partes(0) + " " + partes(1)
            separados(1) = partes(2)
            Return separados
        End If

        ' Four or more parts return two Nothing slots.
        Return separados
    End Function

    ''' <summary>
    ''' Inserts a colon into compact times: 0930 gives 09:30 and 930 gives 9:30. Text that already
    ''' has a colon, or has another length, is returned unchanged.
    ''' </summary>
    Public Shared Function limpiar_hora(hora As String) As String

        If hora.Contains(":") Then Return hora

        If hora.Length = 4 Then
            hora = hora.Insert(2, ":")
        End If

        If hora.Length = 3 Then
            hora = hora.Insert(1, ":")
        End If

        Return hora
    End Function

    ''' <summary>
    ''' Removes every character except digits and . - + * /, so Q 1,234.50 gives 1234.50.
    ''' </summary>
    Public Shared Function limpiar_numero(i_texto As String) As String
        Dim cont As Integer = 0
        Dim ret_ext_str As String = i_texto

        For Each c As Char In ret_ext_str.ToCharArray
            Dim i_borro As Boolean = False

            ' cont tracks the current position in the shrinking copy. It advances for kept
            ' characters and stays put after a removal.
            If c = "."c Or c = "-"c Or c = "+"c Or c = "*"c Or c = "/"c Then
                cont += 1
                Continue For
            End If

            If Not Char.IsDigit(c) Then
                ret_ext_str = ret_ext_str.Remove(cont, 1)
                cont -= 1
                i_borro = True
            End If

            If Char.IsSymbol(c) And Not i_borro Then
                ret_ext_str = ret_ext_str.Remove(cont, 1)
                cont -= 1
            End If

            cont += 1
        Next

        ret_ext_str = ret_ext_str.Trim()

        Return ret_ext_str

    End Function

    Public Shared Function primer_dia_mes(mes As Integer, year As Integer) As Date
        Return New Date(year, mes, 1)
    End Function

    ''' <summary>
    ''' Gets the last day by going to the first of the next month and stepping back one day, so
    ''' February 2024 gives 29 Feb. A month outside 1 to 12 makes the Date constructor throw.
    ''' </summary>
    Public Shared Function ultimo_dia_mes(mes As Integer, year As Integer) As Date
        Dim _fecha As Date = New Date(year, mes, 1)
        _fecha = _fecha.AddMonths(1)
        Return _fecha.AddDays(-1)
    End Function

    ''' <summary>
    ''' Closes the form only when the reference is set and the form has not been disposed.
    ''' </summary>
    Public Shared Sub cerrar_si_se_puede(form As Windows.Forms.Form)
        If existe_referencia(form) Then
            form.Close()
        End If
    End Sub

    ''' <summary>
    ''' True when the form reference is set and not disposed.
    ''' </summary>
    Public Shared Function se_puede_abrir(form As Windows.Forms.Form) As Boolean
        Return existe_referencia(form)
    End Function

    ''' <summary>
    ''' Generic overload for typed form references, with the same test.
    ''' </summary>
    Public Shared Function se_puede_abrir(Of T As Windows.Forms.Form)(form As T) As Boolean
        Return existe_referencia(form)
    End Function

    ''' <summary>
    ''' Reads a date typed as day, day/month or day/month/year ("/" or "-", year of two or four
    ''' digits). Without a year the date falls on the last such day up to hoy (1/3 typed on 28 Feb
    ''' 2026 is 1 Mar 2025); without a month it falls in hoy's month. Anything else, or a day the
    ''' month does not have, throws FormatException.
    ''' </summary>
    Public Shared Function ParseFecha(texto As String, hoy As Date) As Date
        ' \2 forces the second separator to match the first, so 1/3-26 is rejected.
        Dim m As Match = Regex.Match(texto.Trim(), "^(\d{1,2})(?:([/-])(\d{1,2})(?:\2(\d{2}|\d{4}))?)?$")
        Try
            If Not m.Success Then Throw New ArgumentException()
            Dim dia As Integer = CInt(m.Groups(1).Value)
            ' Without a month, the day falls in hoy's month and year.
            If Not m.Groups(3).Success Then Return New Date(hoy.Year, hoy.Month, dia)
            Dim mes As Integer = CInt(m.Groups(3).Value)
            If m.Groups(4).Success Then
                Dim anio As Integer = CInt(m.Groups(4).Value)
                ' Two-digit years are taken as 2000 onward: 26 gives 2026.
                If anio < 100 Then anio += 2000
                Return New Date(anio, mes, dia)
            End If
            Dim fecha As New Date(hoy.Year, mes, dia)
            ' A date later than hoy's date moves back one year. A date on hoy's own day stays in
            ' the current year.
            If fecha > hoy.Date Then fecha = New Date(hoy.Year - 1, mes, dia)
            Return fecha
        Catch ex As ArgumentException
            ' An invalid day or month makes the Date constructor throw
            ' ArgumentOutOfRangeException, which derives from ArgumentException. It therefore ends
            ' here together with the explicit mismatch case, and both surface as FormatException.
            Throw New FormatException(String.Format("Fecha inválida '{0}'", texto) & vbNewLine &
                                      "Por favor ingrese una fecha válida, p.ej.: '19/12/26'")
        End Try
    End Function

    Private Shared Function existe_referencia(form As Windows.Forms.Form) As Boolean
        If IsNothing(form) Then
            Return False
        End If

        If form.IsDisposed Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>lista de meses indexados a sus números</summary>
    Public Shared Function Meses() As Dictionary(Of Integer, String)
        ' A new dictionary is built on each call, so callers may change their copy without
        ' affecting others.
        Return New Dictionary(Of Integer, String) From _
            {{1, "Enero"}, {2, "Febrero"}, {3, "Marzo"}, _
             {4, "Abril"}, {5, "Mayo"}, {6, "Junio"}, _
             {7, "Julio"}, {8, "Agosto"}, {9, "Septiembre"}, _
             {10, "Octubre"}, {11, "Noviembre"}, {12, "Diciembre"}}
    End Function

    ''' <summary>tabla de meses para el uso en combos</summary>
    Public Shared Function listaMeses() As DataTable
        ' One row per month, with the numeric id and a name such as 01 Enero, suitable for a
        ' combo's value and display members.
        Dim dt As New DataTable
        dt.Columns.Add("id", GetType(Int32))
        dt.Columns.Add("nombre", GetType(String))

        For Each par As KeyValuePair(Of Integer, String) In Meses()
            Dim row As DataRow = dt.NewRow

            row("id") = par.Key
            ' The key is zero-padded to two digits so the names sort in month order as text.
            row("nombre") = par.Key.ToString.PadLeft(2, "0") + " " + par.Value

            dt.Rows.Add(row)
        Next

        Return dt
    End Function

    ''' <summary>Pasarle un valor de tipo objeto y si es algún tipo de null en DB se regresa el valor del tipo apropiado del lenguaje (No, al DBNull.Value)</summary>
    Public Shared Function nz_decimal(valor As Object) As Decimal
        ' Nothing or DBNull gives 0. Other values go through Visual Basic's implicit conversion,
        ' so a numeric string is converted and text that cannot be converted throws
        ' InvalidCastException.
        If IsNothing(valor) Then
            Return Nothing
        End If

        If valor.Equals(System.DBNull.Value) Then
            Return Nothing
        End If

        Return valor
    End Function

    ''' <summary>Pasarle un valor de tipo objeto y si es algún tipo de null en DB se regresa el valor del tipo apropiado del lenguaje (No, al DBNull.Value)</summary>
    Public Shared Function nz_string(valor As Object) As String
        ' A null gives an empty string, which fix and esNull in turn treat as missing.
        If IsNothing(valor) Then
            Return String.Empty
        End If

        If valor.Equals(System.DBNull.Value) Then
            Return String.Empty
        End If

        Return valor
    End Function

    ''' <summary>Pasarle un valor de tipo objeto y si es algún tipo de null en DB se regresa el valor del tipo apropiado del lenguaje (No, al DBNull.Value)</summary>
    Public Shared Function nz_integer(valor As Object) As Integer
        ' A null gives 0, not Integer.MinValue, so a value read here and written back through fix
        ' becomes 0 rather than NULL.
        If IsNothing(valor) Then
            Return Nothing
        End If

        If valor.Equals(System.DBNull.Value) Then
            Return Nothing
        End If

        Return valor
    End Function

    ''' <summary>Pasarle un valor de tipo objeto y si es algún tipo de null en DB se regresa el valor del tipo apropiado del lenguaje (No, al DBNull.Value)</summary>
    Public Shared Function nz_boolean(valor As Object) As Boolean
        ' A null gives False.
        If IsNothing(valor) Then
            Return Nothing
        End If

        If valor.Equals(System.DBNull.Value) Then
            Return Nothing
        End If

        Return valor
    End Function

    ''' <summary>Pasarle un valor de tipo objeto y si es algún tipo de null en DB se regresa el valor del tipo apropiado del lenguaje (No, al DBNull.Value)</summary>
    Public Shared Function nz_date(valor As Object) As Date
        ' A null gives the default Date, which fix and esNull treat as missing, so a null survives
        ' a round trip.
        If IsNothing(valor) Then
            Return Nothing
        End If

        If valor.Equals(System.DBNull.Value) Then
            Return Nothing
        End If

        Return valor
    End Function

    ''' <summary>Pasarle un valor de tipo objeto y si es algún tipo de null en DB se regresa el valor del tipo apropiado del lenguaje (No, al DBNull.Value)</summary>
    Public Shared Function nz_time(valor As Object) As TimeSpan
        ' A null gives TimeSpan.MinValue, the same marker that fix(TimeSpan) writes as NULL.
        If IsNothing(valor) Then
            Return TimeSpan.MinValue
        End If

        If valor.Equals(System.DBNull.Value) Then
            Return TimeSpan.MinValue
        End If

        ' A boxed DateTime.MinValue is also treated as no time.
        If valor.Equals(DateTime.MinValue) Then
            Return TimeSpan.MinValue
        End If

        ' DirectCast needs a boxed TimeSpan; any other type throws InvalidCastException.
        Return DirectCast(valor, TimeSpan)
    End Function

    ''' <summary>Pasarle un valor de tipo objeto y si es algún tipo de null en DB se regresa el valor del tipo apropiado del lenguaje (No, al DBNull.Value)</summary>
    Public Shared Function nz_dbl(valor As Object) As Double
        ' A null gives 0.
        If IsNothing(valor) Then
            Return Nothing
        End If

        If valor.Equals(System.DBNull.Value) Then
            Return Nothing
        End If

        Return valor
    End Function

End Class
