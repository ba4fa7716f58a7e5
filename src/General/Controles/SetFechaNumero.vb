''' <summary>
''' set_fecha and set_numero, the names under which many windows assign the Fecha and Numero of the
''' date and decimal boxes (both control sets); they hand on to the property's setter. They live
''' here, outside the classes, because Visual Basic reserves set_Fecha and set_Numero inside them.
''' </summary>
Public Module SetFechaNumero
    <Runtime.CompilerServices.Extension()>
    Public Sub set_fecha(ByVal caja As General.Controles.TextBoxFecha, ByVal fecha As Date)
        caja.Fecha = fecha
    End Sub

    <Runtime.CompilerServices.Extension()>
    Public Sub set_fecha(ByVal caja As General.Controles.Edicion.TextBoxFecha, ByVal fecha As Date)
        caja.Fecha = fecha
    End Sub

    <Runtime.CompilerServices.Extension()>
    Public Sub set_numero(ByVal caja As General.Controles.TextBoxDecimal, ByVal numero As Decimal)
        caja.Numero = numero
    End Sub

    <Runtime.CompilerServices.Extension()>
    Public Sub set_numero(ByVal caja As General.Controles.Edicion.TextBoxDecimal, ByVal numero As Decimal)
        caja.Numero = numero
    End Sub
End Module
