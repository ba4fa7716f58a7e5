' The message contract and client of the Ecofactura certification service (EcofacturaCertificarPrueba, the test endpoint),
' built like EcofacturaAnularPrueba/AnulacionSoapPortTEST.vb.
Namespace EcofacturaCertificarPrueba
	
	''' <summary>
	''' Message contract for the certification call. The body is wrapped in an "Documento.Execute" element
	''' in the "FEL" namespace, and the service matches on these exact names. Hand edits are lost if
	''' the service reference is regenerated.
	''' </summary>
	<System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
	 System.ServiceModel.MessageContractAttribute(WrapperName:="Documento.Execute", WrapperNamespace:="FEL", IsWrapped:=true)>  _
	Public Class ExecuteRequest
		
		''' <summary>
		''' Order fixes the element sequence in the SOAP body, 0 to 4. Renumbering or renaming a
		''' member changes the wire format the service expects.
		''' </summary>
		<System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="FEL", Order:=0)>  _
		Public Cliente As String
		
		<System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="FEL", Order:=1)>  _
		Public Usuario As String
		
		<System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="FEL", Order:=2)>  _
		Public Clave As String
		
		<System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="FEL", Order:=3)>  _
		Public Nitemisor As String
		
		<System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="FEL", Order:=4)>  _
		Public Xmldoc As String
		
		Public Sub New()
			MyBase.New
		End Sub
		
		Public Sub New(ByVal Cliente As String, ByVal Usuario As String, ByVal Clave As String, ByVal Nitemisor As String, ByVal Xmldoc As String)
			MyBase.New
			Me.Cliente = Cliente
			Me.Usuario = Usuario
			Me.Clave = Clave
			Me.Nitemisor = Nitemisor
			Me.Xmldoc = Xmldoc
		End Sub
	End Class
	
	''' <summary>
	''' Reply wrapper "Documento.ExecuteResponse". Its single Respuesta element carries the
	''' service's answer as text.
	''' </summary>
	<System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
	 System.ServiceModel.MessageContractAttribute(WrapperName:="Documento.ExecuteResponse", WrapperNamespace:="FEL", IsWrapped:=true)>  _
	Public Class ExecuteResponse
		
		<System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="FEL", Order:=0)>  _
		Public Respuesta As String
		
		Public Sub New()
			MyBase.New
		End Sub
		
		Public Sub New(ByVal Respuesta As String)
			MyBase.New
			Me.Respuesta = Respuesta
		End Sub
	End Class
	
	''' <summary>
	''' Proxy built on ClientBase, which owns the channel. As with any WCF client, each instance
	''' should be closed or aborted after use.
	''' </summary>
	<System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
	Public Class DocumentoSoapPortClient
		Inherits System.ServiceModel.ClientBase(Of DORSANIA.EcofacturaCertificarPrueba.DocumentoSoapPort)
		Implements DORSANIA.EcofacturaCertificarPrueba.DocumentoSoapPort
		
		Public Sub New()
			MyBase.New
		End Sub
		
		''' <summary>
		''' The name must match a client endpoint entry in the application configuration, or
		''' construction fails.
		''' </summary>
		Public Sub New(ByVal endpointConfigurationName As String)
			MyBase.New(endpointConfigurationName)
		End Sub
		
		Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
			MyBase.New(endpointConfigurationName, remoteAddress)
		End Sub
		
		Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
			MyBase.New(endpointConfigurationName, remoteAddress)
		End Sub
		
		''' <summary>
		''' Binding and address are given in code, so no configuration entry is needed.
		''' </summary>
		Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
			MyBase.New(binding, remoteAddress)
		End Sub
		
		<System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
		Public Function Execute(ByVal request As DORSANIA.EcofacturaCertificarPrueba.ExecuteRequest) As DORSANIA.EcofacturaCertificarPrueba.ExecuteResponse Implements DORSANIA.EcofacturaCertificarPrueba.DocumentoSoapPort.Execute
			Return MyBase.Channel.Execute(request)
		End Function
		
		''' <summary>
		''' Convenience overload. It packs the five arguments into a request and returns only
		''' Respuesta, dropping the wrapper.
		''' </summary>
		Public Function Execute(ByVal Cliente As String, ByVal Usuario As String, ByVal Clave As String, ByVal Nitemisor As String, ByVal Xmldoc As String) As String
			Dim inValue As DORSANIA.EcofacturaCertificarPrueba.ExecuteRequest = New DORSANIA.EcofacturaCertificarPrueba.ExecuteRequest()
			inValue.Cliente = Cliente
			inValue.Usuario = Usuario
			inValue.Clave = Clave
			inValue.Nitemisor = Nitemisor
			inValue.Xmldoc = Xmldoc
			' Calls through the interface, so the request reaches the channel via the Execute
			' above.
			Dim retVal As DORSANIA.EcofacturaCertificarPrueba.ExecuteResponse = CType(Me,DORSANIA.EcofacturaCertificarPrueba.DocumentoSoapPort).Execute(inValue)
			Return retVal.Respuesta
		End Function
		
		<System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
		Public Function ExecuteAsync(ByVal request As DORSANIA.EcofacturaCertificarPrueba.ExecuteRequest) As System.Threading.Tasks.Task(Of DORSANIA.EcofacturaCertificarPrueba.ExecuteResponse) Implements DORSANIA.EcofacturaCertificarPrueba.DocumentoSoapPort.ExecuteAsync
			Return MyBase.Channel.ExecuteAsync(request)
		End Function
		
		''' <summary>
		''' Unlike the synchronous overload, this returns the whole ExecuteResponse. Read Respuesta
		''' from the completed task.
		''' </summary>
		Public Function ExecuteAsync(ByVal Cliente As String, ByVal Usuario As String, ByVal Clave As String, ByVal Nitemisor As String, ByVal Xmldoc As String) As System.Threading.Tasks.Task(Of DORSANIA.EcofacturaCertificarPrueba.ExecuteResponse)
			Dim inValue As DORSANIA.EcofacturaCertificarPrueba.ExecuteRequest = New DORSANIA.EcofacturaCertificarPrueba.ExecuteRequest()
			inValue.Cliente = Cliente
			inValue.Usuario = Usuario
			inValue.Clave = Clave
			inValue.Nitemisor = Nitemisor
			inValue.Xmldoc = Xmldoc
			Return CType(Me,DORSANIA.EcofacturaCertificarPrueba.DocumentoSoapPort).ExecuteAsync(inValue)
		End Function
	End Class
	
End Namespace
