' Declares request and response message contracts and a WCF client for ReceptorInfo.Execute, with
' the same element names, FEL namespace and member order as the sibling EcofacturaReceptor
' namespace. A caller builds an ExecuteRequest from Cliente, Usuario, Clave and Receptorid, either
' directly or through the four-string overloads. The client routes the request through its
' interface member to the ClientBase channel and gets back an ExecuteResponse whose Informacion
' string is the result. Which service is reached depends only on the endpoint configuration or the
' address given to the constructor.
Option Strict On
Option Explicit On


Namespace EcofacturaReceptorPrueba
    
    ''' <summary>
    ''' The wrapper element ReceptorInfo.Execute in the FEL namespace encloses the four members,
    ''' which are written in the order given by their Order values, 0 to 3.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ReceptorInfo.Execute", WrapperNamespace:="FEL", IsWrapped:=true)>  _
    Public Class ExecuteRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="FEL", Order:=0)>  _
        Public Cliente As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="FEL", Order:=1)>  _
        Public Usuario As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="FEL", Order:=2)>  _
        Public Clave As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="FEL", Order:=3)>  _
        Public Receptorid As String
        
        ''' <summary>
        ''' Left empty so the fields can be set afterwards, as the client overloads do.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Convenience constructor assigning the four serialized fields in wire order.
        ''' </summary>
        Public Sub New(ByVal Cliente As String, ByVal Usuario As String, ByVal Clave As String, ByVal Receptorid As String)
            MyBase.New
            Me.Cliente = Cliente
            Me.Usuario = Usuario
            Me.Clave = Clave
            Me.Receptorid = Receptorid
        End Sub
    End Class
    
    ''' <summary>
    ''' Unwrapped from a ReceptorInfo.ExecuteResponse element; Informacion is the only value the
    ''' service returns.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="ReceptorInfo.ExecuteResponse", WrapperNamespace:="FEL", IsWrapped:=true)>  _
    Public Class ExecuteResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="FEL", Order:=0)>  _
        Public Informacion As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Informacion As String)
            MyBase.New
            Me.Informacion = Informacion
        End Sub
    End Class
    
    ''' <summary>
    ''' Client for the receptor lookup. Its types have the same wire shape as those in
    ''' DORSANIA.EcofacturaReceptor, but they are separate .NET types and cannot be passed to the
    ''' other client.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ReceptorInfoSoapPortClient
        Inherits System.ServiceModel.ClientBase(Of DORSANIA.EcofacturaReceptorPrueba.ReceptorInfoSoapPort)
        Implements DORSANIA.EcofacturaReceptorPrueba.ReceptorInfoSoapPort
        
        ''' <summary>
        ''' Reads the endpoint from the application configuration.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks one named endpoint element from the configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the configured binding but replaces the address with the given string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string form, but the address is already an EndpointAddress.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client from code alone, with no configuration lookup.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function Execute(ByVal request As DORSANIA.EcofacturaReceptorPrueba.ExecuteRequest) As DORSANIA.EcofacturaReceptorPrueba.ExecuteResponse Implements DORSANIA.EcofacturaReceptorPrueba.ReceptorInfoSoapPort.Execute
            Return MyBase.Channel.Execute(request)
        End Function
        
        Public Function Execute(ByVal Cliente As String, ByVal Usuario As String, ByVal Clave As String, ByVal Receptorid As String) As String
            ' Packs the four arguments into a request and calls the interface member, so every
            ' call goes through the same channel path as a caller-built request.
            Dim inValue As DORSANIA.EcofacturaReceptorPrueba.ExecuteRequest = New DORSANIA.EcofacturaReceptorPrueba.ExecuteRequest()
            inValue.Cliente = Cliente
            inValue.Usuario = Usuario
            inValue.Clave = Clave
            inValue.Receptorid = Receptorid
            Dim retVal As DORSANIA.EcofacturaReceptorPrueba.ExecuteResponse = CType(Me,DORSANIA.EcofacturaReceptorPrueba.ReceptorInfoSoapPort).Execute(inValue)
            ' Only the Informacion string is returned; the rest of the response object is dropped.
            Return retVal.Informacion
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ExecuteAsync(ByVal request As DORSANIA.EcofacturaReceptorPrueba.ExecuteRequest) As System.Threading.Tasks.Task(Of DORSANIA.EcofacturaReceptorPrueba.ExecuteResponse) Implements DORSANIA.EcofacturaReceptorPrueba.ReceptorInfoSoapPort.ExecuteAsync
            Return MyBase.Channel.ExecuteAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the same request as the synchronous overload, but hands back the task of the full
        ''' response without waiting on it.
        ''' </summary>
        Public Function ExecuteAsync(ByVal Cliente As String, ByVal Usuario As String, ByVal Clave As String, ByVal Receptorid As String) As System.Threading.Tasks.Task(Of DORSANIA.EcofacturaReceptorPrueba.ExecuteResponse)
            Dim inValue As DORSANIA.EcofacturaReceptorPrueba.ExecuteRequest = New DORSANIA.EcofacturaReceptorPrueba.ExecuteRequest()
            inValue.Cliente = Cliente
            inValue.Usuario = Usuario
            inValue.Clave = Clave
            inValue.Receptorid = Receptorid
            Return CType(Me,DORSANIA.EcofacturaReceptorPrueba.ReceptorInfoSoapPort).ExecuteAsync(inValue)
        End Function
    End Class
End Namespace
