' Checks Utilidades.spell_contrato on folio strings. Each number is spelled in uppercase Spanish,
' commas and " y " separators are kept, and a hyphen is read as GUIÓN.
Namespace Conta

Public Class SpellContrato

    <Fact>
    Public Sub Folios()

        Dim esperado As String
        Dim prueba As String

        esperado = "UNO"
        prueba = Utilidades.spell_contrato("1")
        Assert.Equal(expected:=esperado, actual:=prueba)

        esperado = "TRES MIL CIENTO DOS"
        prueba = Utilidades.spell_contrato("3102")
        Assert.Equal(expected:=esperado, actual:=prueba)

        esperado = "CIENTO UNO Y CIENTO DOS"
        prueba = Utilidades.spell_contrato("101 y 102")
        Assert.Equal(expected:=esperado, actual:=prueba)

        esperado = "VEINTIDÓS, VEINTITRÉS Y VEINTICUATRO"
        prueba = Utilidades.spell_contrato("22,23 y 24")
        Assert.Equal(expected:=esperado, actual:=prueba)

        esperado = "UNO GUIÓN TRES"
        prueba = Utilidades.spell_contrato("1-3")
        Assert.Equal(expected:=esperado, actual:=prueba)

        ' The first "Y" belongs to the number TRESCIENTOS CINCUENTA Y TRES, while the next "Y" is
        ' the list separator, so the two look the same in the output.
        esperado = "UNO GUIÓN TRESCIENTOS CINCUENTA Y TRES Y DOSCIENTOS VEINTE GUIÓN CINCO"
        prueba = Utilidades.spell_contrato("1-353 y 220-5")
        Assert.Equal(expected:=esperado, actual:=prueba)

    End Sub

End Class

End Namespace
