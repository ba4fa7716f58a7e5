' Contracts for an entry with debe and haber lines. The entry reports both totals, their
' differences, a saldo and a line count. It reads its lines through an NpgsqlDataReader, builds
' new or existing lines through new_linea, and can generate lines itself or from a bank
' transaction and association id.
Imports System.ComponentModel

Public Interface IPoliza
    ReadOnly Property id() As Integer
    ReadOnly Property monto() As Decimal
    Property impresa() As Boolean
    ReadOnly Property titulo_detalle() As String
    ReadOnly Property cantidad_lineas() As Integer
    ReadOnly Property saldo() As Decimal
    ReadOnly Property total_debe() As Decimal
    ReadOnly Property total_haber() As Decimal
    ReadOnly Property diferencia_debe() As Decimal
    ReadOnly Property diferencia_haber() As Decimal
    Property fecha_contable() As Date

    Function reader_lineas() As Npgsql.NpgsqlDataReader
    Function new_linea(Optional ByVal id As Integer = Integer.MinValue) As ILineaPoliza
    Sub generar_lineas()
    Sub generar_lineas_banco(ByVal id_transaccion As Integer, ByVal id_asociacion As Integer)
End Interface
''' <summary>
''' Because ILineaPoliza inherits IHijoImportableXls, each line must also provide idRelacion and
''' guardar on a connection, besides its own insert, update and delete.
''' </summary>
Public Interface ILineaPoliza
    Inherits DORSANIA.IHijoImportableXls

    Property id() As Integer
    Property padre() As Integer
    Property cuenta_contable() As Integer
    Property debe() As Decimal
    Property haber() As Decimal
    Property descripcion() As String

    Sub insert()
    Sub update()
    Sub delete()
End Interface
