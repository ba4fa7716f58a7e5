' Client proxy for the CorTrn SOAP port: it inherits channel creation from ClientBase and
' implements the CorTrnSoapPort contract by forwarding to MyBase.Channel. The plain-argument
' overloads of Execute and ExecuteAsync pack five values into an ExecuteRequest body and call the
' request-based members through the interface, so every call goes through the same channel. The
' synchronous overload unpacks the response into an Error string result and a ByRef Correlativo,
' while the asynchronous one hands back the whole response task.
Imports System
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.ServiceModel
Imports System.ServiceModel.Channels

Namespace CorrelativoGface
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Partial Public Class CorTrnSoapPortClient
        Inherits System.ServiceModel.ClientBase(Of DORSANIA.CorrelativoGface.CorTrnSoapPort)
        Implements DORSANIA.CorrelativoGface.CorTrnSoapPort
        
        ''' <summary>
        ''' Uses the endpoint for this contract from the application configuration; ClientBase
        ''' throws when the configuration does not single one out.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The address string replaces the one in the named endpoint configuration; binding and
        ''' behaviours still come from configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client entirely from code, without reading endpoint configuration.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Marked Advanced so editors may hide it from completion lists; the plain-argument
        ''' overload below is the usual entry point.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Execute(ByVal request As DORSANIA.CorrelativoGface.ExecuteRequest) As DORSANIA.CorrelativoGface.ExecuteResponse Implements DORSANIA.CorrelativoGface.CorTrnSoapPort.Execute
            Return MyBase.Channel.Execute(request)
        End Function
        
        Public Function Execute(ByVal Clicod As String, _
                    ByVal Trnconnit As String, _
                    ByVal Trnestnum As Short, _
                    ByVal Trnautresnum As String, _
                    ByVal Tiptrncod As String, _
                    <System.Runtime.InteropServices.OutAttribute()> ByRef Correlativo As Long) As String
            Dim inValue As DORSANIA.CorrelativoGface.ExecuteRequest = New DORSANIA.CorrelativoGface.ExecuteRequest
            inValue.Body = New DORSANIA.CorrelativoGface.ExecuteRequestBody
            inValue.Body.Clicod = Clicod
            inValue.Body.Trnconnit = Trnconnit
            inValue.Body.Trnestnum = Trnestnum
            inValue.Body.Trnautresnum = Trnautresnum
            inValue.Body.Tiptrncod = Tiptrncod
            ' The cast selects the contract member, which forwards to the channel; a transport or
            ' SOAP fault surfaces as an exception rather than through the Error text.
            Dim retVal As DORSANIA.CorrelativoGface.ExecuteResponse = CType(Me,DORSANIA.CorrelativoGface.CorTrnSoapPort).Execute(inValue)
            ' Correlativo is always assigned before returning; when the response omits it, it is
            ' 0.
            Correlativo = retVal.Body.Correlativo
            Return retVal.Body.Error
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function ExecuteAsync(ByVal request As DORSANIA.CorrelativoGface.ExecuteRequest) As System.Threading.Tasks.Task(Of DORSANIA.CorrelativoGface.ExecuteResponse) Implements DORSANIA.CorrelativoGface.CorTrnSoapPort.ExecuteAsync
            Return MyBase.Channel.ExecuteAsync(request)
        End Function
        
        Public Function ExecuteAsync(ByVal Clicod As String, _
                    ByVal Trnconnit As String, _
                    ByVal Trnestnum As Short, _
                    ByVal Trnautresnum As String, _
                    ByVal Tiptrncod As String) As System.Threading.Tasks.Task(Of DORSANIA.CorrelativoGface.ExecuteResponse)
            Dim inValue As DORSANIA.CorrelativoGface.ExecuteRequest = New DORSANIA.CorrelativoGface.ExecuteRequest
            inValue.Body = New DORSANIA.CorrelativoGface.ExecuteRequestBody
            inValue.Body.Clicod = Clicod
            inValue.Body.Trnconnit = Trnconnit
            inValue.Body.Trnestnum = Trnestnum
            inValue.Body.Trnautresnum = Trnautresnum
            inValue.Body.Tiptrncod = Tiptrncod
            ' Nothing is unpacked here; the caller awaits the task and reads Body.Error and
            ' Body.Correlativo itself.
            Return CType(Me,DORSANIA.CorrelativoGface.CorTrnSoapPort).ExecuteAsync(inValue)
        End Function
    End Class
End Namespace
