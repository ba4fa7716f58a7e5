Imports system.Runtime.Serialization 
Imports system.IO 
Imports Microsoft.VisualBasic
Imports System.Drawing.Image
Imports System.Windows.Forms
Imports Npgsql

''' <summary>
''' Import children and references save on a connection the caller passes, so one open connection
''' can serve a whole import.
''' </summary>
Public Interface IHijoImportableXls
    Sub guardar(ByVal c As Npgsql.NpgsqlConnection)
End Interface

Public Interface IReferenciaImportableXls
    Sub guardar(ByVal c As NpgsqlConnection)
End Interface
Public Interface IImportableXls
    Property hijos() As List(Of IHijoImportableXls)
    Property referenciaContacto() As IReferenciaImportableXls
    Property crearReferenciaContacto() As Boolean
    ''' <summary>
    ''' ignorarMes defaults to False.
    ''' </summary>
    Sub guardar(ByVal c As NpgsqlConnection, Optional ignorarMes As Boolean = False)
End Interface
Public Interface ICategoriaImportableXls
    Sub guardar(ByVal c As Npgsql.NpgsqlConnection)
End Interface
