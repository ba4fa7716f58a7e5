' WCF service contract for the FEL action ADOCUMENTO.Execute. Execute waits for the
' ExecuteResponse, while ExecuteAsync returns it as a Task; both use one Action header and a
' wildcard ReplyAction. Configuration supplies the endpoint under
' EcofacturaCertificar.DocumentoSoapPort.
Option Strict On
Option Explicit On


Imports System.ServiceModel


Namespace EcofacturaCertificar
  
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
   System.ServiceModel.ServiceContractAttribute(Namespace:="FEL", ConfigurationName:="EcofacturaCertificar.DocumentoSoapPort")>  _
  Public Interface DocumentoSoapPort
    
    <System.ServiceModel.OperationContractAttribute(Action:="FELaction/ADOCUMENTO.Execute", ReplyAction:="*")>  _
    Function Execute(ByVal request As EcofacturaCertificar.ExecuteRequest) As EcofacturaCertificar.ExecuteResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="FELaction/ADOCUMENTO.Execute", ReplyAction:="*")>  _
    Function ExecuteAsync(ByVal request As EcofacturaCertificar.ExecuteRequest) As System.Threading.Tasks.Task(Of EcofacturaCertificar.ExecuteResponse)
  End Interface
  
End Namespace
