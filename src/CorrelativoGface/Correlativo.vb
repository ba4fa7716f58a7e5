' Message types exchanged with the CorTrn service: ExecuteRequest and ExecuteResponse are
' unwrapped message contracts, each carrying one body element, named CorTrn.Execute and
' CorTrn.ExecuteResponse, whose content is a data contract in the same XML namespace. The Order
' values fix the sequence of elements inside each body, and the serializer writes and expects them
' in that order. String members marked EmitDefaultValue false are left out of the message when
' Nothing, while Trnestnum and Correlativo are always written, even as 0.
Option Strict Off

Imports Microsoft.VisualBasic
Imports System
Imports System.Diagnostics
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace CorrelativoGface
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ExecuteRequest
        
        ''' <summary>
        ''' IsWrapped false means this element sits directly in the SOAP body, with no operation
        ''' wrapper around it.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CorTrn.Execute", [Namespace]:="GFACE_Web", Order:=0)>  _
        Public Body As ExecuteRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The parameterless constructor leaves Body as Nothing; the client's plain-argument
        ''' overloads fill it before sending.
        ''' </summary>
        Public Sub New(ByVal Body As ExecuteRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="GFACE_Web")>  _
    Partial Public Class ExecuteRequestBody
        
        ''' <summary>
        ''' A Nothing value here is omitted from the message rather than sent as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Clicod As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Trnconnit As String
        
        ''' <summary>
        ''' A Short value type, so it is always serialized; an unset value goes out as 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Trnestnum As Short
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Trnautresnum As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Tiptrncod As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Assigns the five fields in the same order in which they are serialized.
        ''' </summary>
        Public Sub New(ByVal Clicod As String, ByVal Trnconnit As String, ByVal Trnestnum As Short, ByVal Trnautresnum As String, ByVal Tiptrncod As String)
            MyBase.New
            Me.Clicod = Clicod
            Me.Trnconnit = Trnconnit
            Me.Trnestnum = Trnestnum
            Me.Trnautresnum = Trnautresnum
            Me.Tiptrncod = Tiptrncod
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ExecuteResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CorTrn.ExecuteResponse", [Namespace]:="GFACE_Web", Order:=0)>  _
        Public Body As ExecuteResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As ExecuteResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="GFACE_Web")>  _
    Partial Public Class ExecuteResponseBody
        
        ''' <summary>
        ''' May be absent from the response, in which case it deserializes as Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public [Error] As String
        
        ''' <summary>
        ''' Always emitted; a missing element on receipt leaves it at 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Correlativo As Long
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [Error] As String, ByVal Correlativo As Long)
            MyBase.New
            Me.[Error] = [Error]
            Me.Correlativo = Correlativo
        End Sub
    End Class
    
    
End Namespace
