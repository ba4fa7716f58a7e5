' WCF service contract for the GFACE_Web SOAP action ACORTRN.Execute. It offers a blocking Execute
' and a task-returning ExecuteAsync that send the same Action header, so callers can pick either
' without changing the message. A ReplyAction of asterisk accepts any reply action from the
' service.
Option Strict On
Option Explicit On


Imports System.ServiceModel


Namespace CorrelativoGface
  
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
   System.ServiceModel.ServiceContractAttribute(Namespace:="GFACE_Web", ConfigurationName:="CorrelativoGface.CorTrnSoapPort")>  _
  Public Interface CorTrnSoapPort
    
    <System.ServiceModel.OperationContractAttribute(Action:="GFACE_Webaction/ACORTRN.Execute", ReplyAction:="*")>  _
    Function Execute(ByVal request As CorrelativoGface.ExecuteRequest) As CorrelativoGface.ExecuteResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="GFACE_Webaction/ACORTRN.Execute", ReplyAction:="*")>  _
    Function ExecuteAsync(ByVal request As CorrelativoGface.ExecuteRequest) As System.Threading.Tasks.Task(Of CorrelativoGface.ExecuteResponse)
  End Interface
  
End Namespace
