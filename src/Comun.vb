' Contracts for records saved through a connection the caller passes in. An IImportableXls carries
' its id, a list of IHijoImportableXls children (each with an idRelacion) and a contact reference
' with a flag for creating it. All four contracts save through guardar on that NpgsqlConnection.
Imports system.Runtime.Serialization 
Imports system.IO 
Imports Microsoft.VisualBasic
Imports System.Drawing.Image
Imports System.Windows.Forms
Imports Npgsql

Public Interface IHijoImportableXls
    Property idRelacion() As Integer
    Sub guardar(ByVal c As Npgsql.NpgsqlConnection)
End Interface

Public Interface IReferenciaImportableXls
    ReadOnly Property id() As Integer
    Sub guardar(ByVal c As NpgsqlConnection)
End Interface
Public Interface IImportableXls
    ReadOnly Property id() As Integer
    Property idReferenciaContacto() As Integer
    Property hijos() As List(Of IHijoImportableXls)
    Property referenciaContacto() As IReferenciaImportableXls
    Property crearReferenciaContacto() As Boolean
    Sub guardar(ByVal c As NpgsqlConnection, Optional ignorarMes As Boolean = False)
End Interface
Public Interface ICategoriaImportableXls
    Sub guardar(ByVal c As Npgsql.NpgsqlConnection)
End Interface
