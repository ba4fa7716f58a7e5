''' <summary>
''' The same SAT document as DigifactVenta, for the Cari certifier: the header adds the ds
''' namespace and a schemaLocation, as CariAnular does.
''' </summary>
Public Class CariVenta
    Inherits DigifactVenta

    Public Sub New(ByVal fel As Fel)
        MyBase.New(fel)
    End Sub

    Protected Overrides Function encabezado() As String
        Return "<dte:GTDocumento xmlns:ds=""http://www.w3.org/2000/09/xmldsig#"" xmlns:dte=""http://www.sat.gob.gt/dte/fel/0.2.0"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" Version=""0.1"" xsi:schemaLocation=""http://www.sat.gob.gt/dte/fel/0.2.0"">"
    End Function
End Class
