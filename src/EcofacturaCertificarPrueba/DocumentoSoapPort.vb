' Mirrors the EcofacturaCertificar contract with the same ADOCUMENTO.Execute Action in the FEL
' namespace. It has its own request and response types and the configuration name
' EcofacturaCertificarPrueba.DocumentoSoapPort, so the two can point at different endpoints. Each
' operation exists in blocking and Task-returning form.
Option Strict On
Option Explicit On


Imports System.ServiceModel


Namespace EcofacturaCertificarPrueba
  
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
   System.ServiceModel.ServiceContractAttribute(Namespace:="FEL", ConfigurationName:="EcofacturaCertificarPrueba.DocumentoSoapPort")>  _
  Public Interface DocumentoSoapPort
    
    <System.ServiceModel.OperationContractAttribute(Action:="FELaction/ADOCUMENTO.Execute", ReplyAction:="*")>  _
    Function Execute(ByVal request As EcofacturaCertificarPrueba.ExecuteRequest) As EcofacturaCertificarPrueba.ExecuteResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="FELaction/ADOCUMENTO.Execute", ReplyAction:="*")>  _
    Function ExecuteAsync(ByVal request As EcofacturaCertificarPrueba.ExecuteRequest) As System.Threading.Tasks.Task(Of EcofacturaCertificarPrueba.ExecuteResponse)
  End Interface
  
End Namespace
