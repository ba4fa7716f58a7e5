' WCF service contract for the FEL action ARECEPTORINFO.Execute, exposed as a synchronous Execute
' and a Task-based ExecuteAsync that share one Action header, so either produces the same SOAP
' call. The endpoint is looked up in configuration as EcofacturaReceptor.ReceptorInfoSoapPort.
Option Strict On
Option Explicit On


Imports System.ServiceModel


Namespace EcofacturaReceptor
  
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
   System.ServiceModel.ServiceContractAttribute(Namespace:="FEL", ConfigurationName:="EcofacturaReceptor.ReceptorInfoSoapPort")>  _
  Public Interface ReceptorInfoSoapPort
    
    <System.ServiceModel.OperationContractAttribute(Action:="FELaction/ARECEPTORINFO.Execute", ReplyAction:="*")>  _
    Function Execute(ByVal request As EcofacturaReceptor.ExecuteRequest) As EcofacturaReceptor.ExecuteResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="FELaction/ARECEPTORINFO.Execute", ReplyAction:="*")>  _
    Function ExecuteAsync(ByVal request As EcofacturaReceptor.ExecuteRequest) As System.Threading.Tasks.Task(Of EcofacturaReceptor.ExecuteResponse)
  End Interface
  
End Namespace
