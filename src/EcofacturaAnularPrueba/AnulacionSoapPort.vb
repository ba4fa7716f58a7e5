' Carries the same FEL AANULACION.Execute Action as the EcofacturaAnular contract, but has its own
' request and response types and the configuration name EcofacturaAnularPrueba.AnulacionSoapPort,
' so it binds to its own endpoint entry. Execute blocks, while ExecuteAsync returns a Task of the
' response.
Option Strict On
Option Explicit On


Imports System.ServiceModel


Namespace EcofacturaAnularPrueba
  
  <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
   System.ServiceModel.ServiceContractAttribute(Namespace:="FEL", ConfigurationName:="EcofacturaAnularPrueba.AnulacionSoapPort")>  _
  Public Interface AnulacionSoapPort
    
    <System.ServiceModel.OperationContractAttribute(Action:="FELaction/AANULACION.Execute", ReplyAction:="*")>  _
    Function Execute(ByVal request As EcofacturaAnularPrueba.ExecuteRequest) As EcofacturaAnularPrueba.ExecuteResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="FELaction/AANULACION.Execute", ReplyAction:="*")>  _
    Function ExecuteAsync(ByVal request As EcofacturaAnularPrueba.ExecuteRequest) As System.Threading.Tasks.Task(Of EcofacturaAnularPrueba.ExecuteResponse)
  End Interface
  
End Namespace
