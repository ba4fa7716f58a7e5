' Carries the same ARECEPTORINFO.Execute Action in the FEL namespace as EcofacturaReceptor, but
' has its own request and response types. Its configuration name,
' EcofacturaReceptorPrueba.ReceptorInfoSoapPort, lets it reach a separate endpoint. Execute blocks
' and ExecuteAsync returns a Task.
Option Strict On
Option Explicit On


Imports System.ServiceModel


Namespace EcofacturaReceptorPrueba
  
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
   System.ServiceModel.ServiceContractAttribute(Namespace:="FEL", ConfigurationName:="EcofacturaReceptorPrueba.ReceptorInfoSoapPort")>  _
  Public Interface ReceptorInfoSoapPort
    
    <System.ServiceModel.OperationContractAttribute(Action:="FELaction/ARECEPTORINFO.Execute", ReplyAction:="*")>  _
    Function Execute(ByVal request As EcofacturaReceptorPrueba.ExecuteRequest) As EcofacturaReceptorPrueba.ExecuteResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="FELaction/ARECEPTORINFO.Execute", ReplyAction:="*")>  _
    Function ExecuteAsync(ByVal request As EcofacturaReceptorPrueba.ExecuteRequest) As System.Threading.Tasks.Task(Of EcofacturaReceptorPrueba.ExecuteResponse)
  End Interface
  
End Namespace
