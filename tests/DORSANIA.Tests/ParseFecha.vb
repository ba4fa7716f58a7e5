''' <summary>
''' Tests Utilidades.ParseFecha against a fixed reference date, hoy, which stands in for today. A
''' day and month without a year resolve to the most recent such date that is not after hoy. A day
''' alone takes hoy's month and year. An explicit two- or four-digit year is kept as given. Bad
''' input must raise a FormatException whose message quotes the raw text.
''' </summary>
Public Class ParseFecha

    <Fact>
    Public Sub FechasSinAño()

        ' Fixing hoy at 28 Feb 2026 keeps the results independent of the clock, and several
        ' invalid cases depend on February 2026 having 28 days.
        Dim hoy = New DateTime(2026, 2, 28)

        'mes es único número, day es único:
        Assert.Equal(New DateTime(2025, 3, 1), Utilidades.ParseFecha("1/3", hoy))
        ' Day comes before month: 1 Mar 2026 would fall after hoy, so the expected year drops back
        ' to 2025.
        Assert.Equal(New DateTime(2025, 3, 1), Utilidades.ParseFecha("1-3", hoy))
        Assert.Equal(New DateTime(2025, 3, 1), Utilidades.ParseFecha("01/3", hoy))
        Assert.Equal(New DateTime(2025, 3, 1), Utilidades.ParseFecha("01-3", hoy))
        Assert.Equal(New DateTime(2025, 3, 1), Utilidades.ParseFecha("1/03", hoy))
        Assert.Equal(New DateTime(2025, 3, 1), Utilidades.ParseFecha("1-03", hoy))
        Assert.Equal(New DateTime(2025, 3, 1), Utilidades.ParseFecha("01/03", hoy))
        Assert.Equal(New DateTime(2025, 3, 1), Utilidades.ParseFecha("01-03", hoy))

        'Day y mes son claros (números mayores a 12):
        Assert.Equal(New DateTime(2025, 10, 15), Utilidades.ParseFecha("15/10", hoy))
        Assert.Equal(New DateTime(2025, 10, 15), Utilidades.ParseFecha("15-10", hoy))
        Assert.Equal(New DateTime(2025, 12, 31), Utilidades.ParseFecha("31/12", hoy))
        Assert.Equal(New DateTime(2025, 12, 31), Utilidades.ParseFecha("31-12", hoy))

        ' 1 Jan 2026 is not after hoy, so it stays in 2026, unlike 1/3 and 15/10 above.
        Assert.Equal(New DateTime(2026, 1, 1), Utilidades.ParseFecha("1/1", hoy))
        Assert.Equal(New DateTime(2026, 1, 1), Utilidades.ParseFecha("1-1", hoy))
    End Sub

    <Fact>
    Public Sub FechasSinMes()
        Dim hoy = New DateTime(2026, 2, 28)

        ' With only a day, the month and year come from hoy, giving February 2026.
        Assert.Equal(New DateTime(2026, 2, 1), Utilidades.ParseFecha("1", hoy))
        Assert.Equal(New DateTime(2026, 2, 15), Utilidades.ParseFecha("15", hoy))
        ' 28 equals hoy's own day, so a date on hoy itself counts as not after it and is not
        ' pushed back a year.
        Assert.Equal(New DateTime(2026, 2, 28), Utilidades.ParseFecha("28", hoy))
    End Sub

    <Fact>
    Public Sub FechasConAño()

        Dim hoy = New DateTime(2026, 2, 28)

        'mes es único número, day es único:
        Assert.Equal(New DateTime(2026, 3, 1), Utilidades.ParseFecha("1/3/26", hoy))
        ' With an explicit year the date stays in 2026 even though 1 Mar 2026 is after hoy, and
        ' the two-digit 26 yields 2026.
        Assert.Equal(New DateTime(2026, 3, 1), Utilidades.ParseFecha("1-3-26", hoy))
        Assert.Equal(New DateTime(2026, 3, 1), Utilidades.ParseFecha("01/3/26", hoy))
        Assert.Equal(New DateTime(2026, 3, 1), Utilidades.ParseFecha("01-3-26", hoy))
        Assert.Equal(New DateTime(2026, 3, 1), Utilidades.ParseFecha("1/03/26", hoy))
        Assert.Equal(New DateTime(2026, 3, 1), Utilidades.ParseFecha("1-03-26", hoy))
        Assert.Equal(New DateTime(2026, 3, 1), Utilidades.ParseFecha("1/3/2026", hoy))
        Assert.Equal(New DateTime(2026, 3, 1), Utilidades.ParseFecha("1-3-2026", hoy))
        Assert.Equal(New DateTime(2026, 3, 1), Utilidades.ParseFecha("01/3/2026", hoy))
        Assert.Equal(New DateTime(2026, 3, 1), Utilidades.ParseFecha("01-3-2026", hoy))
        Assert.Equal(New DateTime(2026, 3, 1), Utilidades.ParseFecha("1/03/2026", hoy))
        Assert.Equal(New DateTime(2026, 3, 1), Utilidades.ParseFecha("1-03-2026", hoy))

    End Sub

    <Fact>
    Public Sub FechasInválidas()

        ' The expected text puts the raw input in {0} and includes vbNewLine, so ParseFecha's
        ' message must match it character for character.
        Dim msg = "Fecha inválida '{0}'" & vbNewLine &
                "Por favor ingrese una fecha válida, p.ej.: '19/12/26'"

        Dim hoy = New DateTime(2026, 2, 28)

        Dim fecha = "30" 'No puede ser; febrero no tiene 30 días
        Try
            ' A day-only value is checked against hoy's month and is not moved to an earlier month
            ' that has 30 days.
            Dim fechaParse = Utilidades.ParseFecha(fecha, hoy)
            ' Assert.Fail throws xUnit's own exception rather than a FormatException, so it
            ' escapes the Catch and fails the test when ParseFecha returns normally.
            Assert.Fail(String.Format("Se esperaba FormatException para '{0}'", fecha))
        Catch ex As FormatException
            Assert.Equal(String.Format(msg, fecha), ex.Message)
        End Try

        fecha = "1-30" 'No puede ser; no existe el mes 30
        Try
            Dim fechaParse = Utilidades.ParseFecha(fecha, hoy)
            Assert.Fail(String.Format("Se esperaba FormatException para '{0}'", fecha))
        Catch ex As FormatException
            Assert.Equal(String.Format(msg, fecha), ex.Message)
        End Try

        ' A one-digit year is rejected, even though two-digit and four-digit years are accepted.
        fecha = "30-1-1" 'No puede ser; no hay frmato dd-mm-aa
        Try
            Dim fechaParse = Utilidades.ParseFecha(fecha, hoy)
            Assert.Fail(String.Format("Se esperaba FormatException para '{0}'", fecha))
        Catch ex As FormatException
            Assert.Equal(String.Format(msg, fecha), ex.Message)
        End Try

        ' Only / and - separate the parts, so a dot makes the input invalid.
        fecha = "30.1" 'Formato inválido
        Try
            Dim fechaParse = Utilidades.ParseFecha(fecha, hoy)
            Assert.Fail(String.Format("Se esperaba FormatException para '{0}'", fecha))
        Catch ex As FormatException
            Assert.Equal(String.Format(msg, fecha), ex.Message)
        End Try

        fecha = "31" 'No puede ser, el mes no es 31 días
        Try
            ' As with 30, day 31 falls outside February 2026 and must fail rather than roll over
            ' into March.
            Dim fechaParse = Utilidades.ParseFecha(fecha, hoy)
            Assert.Fail(String.Format("Se esperaba FormatException para '{0}'", fecha))
        Catch ex As FormatException
            Assert.Equal(String.Format(msg, fecha), ex.Message)
        End Try

    End Sub

End Class
