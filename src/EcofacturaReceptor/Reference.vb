' Defines the SOAP message contracts and a WCF client for the ReceptorInfo.Execute operation in
' the FEL namespace. ExecuteRequest carries four strings, ExecuteResponse carries a single
' Informacion string, and ReceptorInfoSoapPortClient sends the first and returns the second over a
' ClientBase channel. The four-string Execute overload packs its arguments into an ExecuteRequest,
' routes it through the interface method, which forwards to the channel, and unwraps the reply.
' The async overload returns the whole response task instead. The client's endpoint comes from
' configuration or from the binding and address passed in.
Option Strict On
Option Explicit On


Namespace EcofacturaReceptor
    
    ''' <summary>
    ''' Wrapped contract: the four fields travel inside a ReceptorInfo.Execute element in the FEL
    ''' namespace, and their Order values fix the element sequence Cliente, Usuario, Clave,
    ''' Receptorid.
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
        ''' The parameterless constructor lets the fields be filled one by one, as the client's
        ''' Execute overloads do.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Fills all four fields at once, in the same order they are serialized.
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
    ''' The reply is read from a ReceptorInfo.ExecuteResponse wrapper whose only member is
    ''' Informacion.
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
    ''' Same operation and wire format as DORSANIA.EcofacturaReceptorPrueba, but with separate types;
    ''' requests built for one client do not fit the other.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ReceptorInfoSoapPortClient
        Inherits System.ServiceModel.ClientBase(Of DORSANIA.EcofacturaReceptor.ReceptorInfoSoapPort)
        Implements DORSANIA.EcofacturaReceptor.ReceptorInfoSoapPort
        
        ''' <summary>
        ''' Takes the endpoint settings from the application configuration.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a named endpoint element from configuration when more than one is defined.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses a configured endpoint but sends to the given address instead of the configured one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration: binding and address are supplied in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function Execute(ByVal request As DORSANIA.EcofacturaReceptor.ExecuteRequest) As DORSANIA.EcofacturaReceptor.ExecuteResponse Implements DORSANIA.EcofacturaReceptor.ReceptorInfoSoapPort.Execute
            Return MyBase.Channel.Execute(request)
        End Function
        
        ''' <summary>
        ''' Returns only Informacion. A Nothing response would throw on that read, and service or
        ''' transport faults surface as exceptions from the channel call.
        ''' </summary>
        Public Function Execute(ByVal Cliente As String, ByVal Usuario As String, ByVal Clave As String, ByVal Receptorid As String) As String
            Dim inValue As DORSANIA.EcofacturaReceptor.ExecuteRequest = New DORSANIA.EcofacturaReceptor.ExecuteRequest()
            inValue.Cliente = Cliente
            inValue.Usuario = Usuario
            inValue.Clave = Clave
            inValue.Receptorid = Receptorid
            Dim retVal As DORSANIA.EcofacturaReceptor.ExecuteResponse = CType(Me,DORSANIA.EcofacturaReceptor.ReceptorInfoSoapPort).Execute(inValue)
            Return retVal.Informacion
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ExecuteAsync(ByVal request As DORSANIA.EcofacturaReceptor.ExecuteRequest) As System.Threading.Tasks.Task(Of DORSANIA.EcofacturaReceptor.ExecuteResponse) Implements DORSANIA.EcofacturaReceptor.ReceptorInfoSoapPort.ExecuteAsync
            Return MyBase.Channel.ExecuteAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the synchronous overload, the task yields the whole ExecuteResponse, so callers
        ''' read Informacion themselves once it completes.
        ''' </summary>
        Public Function ExecuteAsync(ByVal Cliente As String, ByVal Usuario As String, ByVal Clave As String, ByVal Receptorid As String) As System.Threading.Tasks.Task(Of DORSANIA.EcofacturaReceptor.ExecuteResponse)
            Dim inValue As DORSANIA.EcofacturaReceptor.ExecuteRequest = New DORSANIA.EcofacturaReceptor.ExecuteRequest()
            inValue.Cliente = Cliente
            inValue.Usuario = Usuario
            inValue.Clave = Clave
            inValue.Receptorid = Receptorid
            Return CType(Me,DORSANIA.EcofacturaReceptor.ReceptorInfoSoapPort).ExecuteAsync(inValue)
        End Function
    End Class
End Namespace
