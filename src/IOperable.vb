''' <summary>
''' Two contracts: one with only delete, and one adding read-only id, numero and singular.
''' </summary>
Public Interface IAsociableConCuentaContable
    Sub delete()
End Interface
Public Interface IOperable
    ReadOnly Property id() As Integer
    ReadOnly Property numero() As String
    ReadOnly Property singular() As String
    Sub delete()
End Interface
