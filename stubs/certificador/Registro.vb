' Stand-in for the e-invoicing certifiers (Digifact, Cari, Ecofactura): what the certifier knows.
' The taxpayers it can name (a file contribuyentes.txt of "NIT|NOMBRE" lines in its data folder,
' plus every issuer and receiver of the documents it certifies) and the documents it certified
' (kept in documentos.txt, so that a restart can still annul them).

Public Class Documento
    Public uuid As String
    Public uuidCertificador As String
    Public serie As String
    Public numero As String
    Public nitEmisor As String
    Public idReceptor As String
    Public fechaEmision As Date
    Public certificacion As Date
    Public anulado As Boolean
    Public anulacion As Date
End Class

Public Module Registro
    Public carpeta As String = "."
    Public ReadOnly contribuyentes As New Dictionary(Of String, String)
    Private ReadOnly documentos As New Dictionary(Of String, Documento)
    Private ReadOnly candado As New Object

    Public Const NIT_CERTIFICADOR As String = "12345678"
    Public Const NOMBRE_CERTIFICADOR As String = "CERTIFICADOR LOCAL DE PRUEBA"

    Public Sub cargar(ByVal datos As String)
        carpeta = datos
        Directory.CreateDirectory(carpeta)
        Dim f = Path.Combine(carpeta, "contribuyentes.txt")
        If File.Exists(f) Then
            For Each l In File.ReadAllLines(f)
                Dim p = l.Split("|"c)
                If p.Length >= 2 AndAlso p(0).Trim <> "" Then contribuyentes(limpio(p(0))) = p(1).Trim
            Next
        End If
        f = Path.Combine(carpeta, "documentos.txt")
        If File.Exists(f) Then
            For Each l In File.ReadAllLines(f)
                Dim p = l.Split("|"c)
                If p.Length < 10 Then Continue For
                Dim d As New Documento With {.uuid = p(0), .uuidCertificador = p(1), .serie = p(2), .numero = p(3), .nitEmisor = p(4),
                    .idReceptor = p(5), .fechaEmision = Date.Parse(p(6), Globalization.CultureInfo.InvariantCulture),
                    .certificacion = Date.Parse(p(7), Globalization.CultureInfo.InvariantCulture), .anulado = p(8) = "1",
                    .anulacion = If(p(9) = "", Date.MinValue, Date.Parse(p(9), Globalization.CultureInfo.InvariantCulture))}
                documentos(d.uuid) = d
                documentos(d.uuidCertificador) = d
            Next
        End If
    End Sub

    Private Sub guardar()
        Dim vistos As New HashSet(Of Documento)
        Dim lineas As New List(Of String)
        For Each d In documentos.Values
            If Not vistos.Add(d) Then Continue For
            lineas.Add(String.Join("|", d.uuid, d.uuidCertificador, d.serie, d.numero, d.nitEmisor, d.idReceptor,
                                   d.fechaEmision.ToString("s"), d.certificacion.ToString("s"), If(d.anulado, "1", "0"),
                                   If(d.anulado, d.anulacion.ToString("s"), "")))
        Next
        File.WriteAllLines(Path.Combine(carpeta, "documentos.txt"), lineas)
    End Sub

    ''' <summary>
    ''' A tax id without hyphens, spaces or case; "C/F" gives "CF".
    ''' </summary>
    Public Function limpio(ByVal id As String) As String
        If id Is Nothing Then Return ""
        Return Regex.Replace(id, "[-/.\s]", "").ToUpperInvariant()
    End Function

    ''' <summary>
    ''' A Guatemalan NIT: digits and a check digit (0-9 or K) computed modulo 11 with weights 2, 3,
    ''' ... from the right.
    ''' </summary>
    Public Function nitValido(ByVal id As String) As Boolean
        Dim s = limpio(id)
        If Not Regex.IsMatch(s, "^[0-9]+[0-9K]$") Then Return False
        Dim cuerpo = s.Substring(0, s.Length - 1)
        Dim suma = 0
        For i = 0 To cuerpo.Length - 1
            suma += (cuerpo.Length - i + 1) * CInt(CStr(cuerpo(i)))
        Next
        Dim dv = (11 - (suma Mod 11)) Mod 11
        Return s.Substring(s.Length - 1) = If(dv = 10, "K", CStr(dv))
    End Function

    Public Function cuiValido(ByVal id As String) As Boolean
        Return Regex.IsMatch(limpio(id), "^[0-9]{13}$")
    End Function

    ''' <summary>
    ''' The name registered for a NIT or CUI, or Nothing when the certifier doesn't know it.
    ''' </summary>
    Public Function nombre(ByVal id As String) As String
        SyncLock candado
            Dim n As String = Nothing
            If contribuyentes.TryGetValue(limpio(id), n) Then Return n
            Return Nothing
        End SyncLock
    End Function

    Public Sub aprender(ByVal id As String, ByVal nom As String)
        Dim s = limpio(id)
        If s = "" OrElse s = "CF" OrElse String.IsNullOrEmpty(nom) Then Exit Sub
        SyncLock candado
            If Not contribuyentes.ContainsKey(s) Then contribuyentes(s) = nom
        End SyncLock
    End Sub

    ''' <summary>
    ''' Registers a certified document under a new authorization: the SAT-style series is the first
    ''' 8 hex digits of the UUID and the number the next 8 read as an unsigned integer.
    ''' </summary>
    Public Function certificar(ByVal nitEmisor As String, ByVal idReceptor As String, ByVal emision As Date) As Documento
        Dim g = Guid.NewGuid().ToString().ToUpperInvariant()
        Dim d As New Documento With {.uuid = g, .uuidCertificador = Guid.NewGuid().ToString(), .serie = g.Substring(0, 8),
            .numero = Convert.ToUInt32(g.Substring(9, 4) & g.Substring(14, 4), 16).ToString(), .nitEmisor = limpio(nitEmisor),
            .idReceptor = limpio(idReceptor), .fechaEmision = emision, .certificacion = Date.Now}
        SyncLock candado
            documentos(d.uuid) = d
            documentos(d.uuidCertificador) = d
            guardar()
        End SyncLock
        Return d
    End Function

    Public Function buscar(ByVal uuid As String) As Documento
        SyncLock candado
            Dim d As Documento = Nothing
            If uuid IsNot Nothing AndAlso documentos.TryGetValue(uuid.Trim, d) Then Return d
            If uuid IsNot Nothing AndAlso documentos.TryGetValue(uuid.Trim.ToUpperInvariant, d) Then Return d
            Return Nothing
        End SyncLock
    End Function

    ''' <summary>
    ''' Annuls a document of this issuer: an error text when it can't (unknown, another issuer's,
    ''' already annulled), else Nothing.
    ''' </summary>
    Public Function anular(ByVal d As Documento, ByVal nitEmisor As String) As String
        If d Is Nothing Then Return "El documento a anular no existe."
        If d.nitEmisor <> limpio(nitEmisor) Then Return "El documento no fue emitido por el NIT " & nitEmisor & "."
        SyncLock candado
            If d.anulado Then Return "El documento ya se encuentra anulado."
            d.anulado = True
            d.anulacion = Date.Now
            guardar()
        End SyncLock
        Return Nothing
    End Function
End Module
