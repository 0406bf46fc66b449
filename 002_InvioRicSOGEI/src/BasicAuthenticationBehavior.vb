' Adds HTTP Basic authentication to a WCF client endpoint. Once the behavior is in the endpoint's
' behaviors, ApplyClientBehavior registers the same instance as a message inspector.
' BeforeSendRequest then stamps each outgoing request with a header built once in the constructor.
' The remaining interface members are empty.
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher

''' <summary>
''' Endpoint behavior that adds "Authorization: Basic base64(login:password)" to every request the
''' client sends.
''' </summary>
Public Class BasicAuthenticationBehavior
    Implements IEndpointBehavior, IClientMessageInspector

    Private ReadOnly prvHeader As String

    Public Sub New(login As String, password As String)
        ' Example: login "a" and password "b" give the header "Basic YTpi", the Base64 of the
        ' UTF-8 bytes of "a:b".
        prvHeader = "Basic " & Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(login & ":" & password))
    End Sub

    Public Sub ApplyClientBehavior(endpoint As ServiceEndpoint, clientRuntime As ClientRuntime) Implements IEndpointBehavior.ApplyClientBehavior
        clientRuntime.MessageInspectors.Add(Me)
    End Sub

    Public Function BeforeSendRequest(ByRef request As Message, channel As System.ServiceModel.IClientChannel) As Object Implements IClientMessageInspector.BeforeSendRequest
        Dim httpRequest As HttpRequestMessageProperty
        ' An existing HTTP property is reused so headers already set on it survive. Otherwise a
        ' new one is attached, without which the header would not reach the HTTP transport.
        If request.Properties.ContainsKey(HttpRequestMessageProperty.Name) Then
            httpRequest = CType(request.Properties(HttpRequestMessageProperty.Name), HttpRequestMessageProperty)
        Else
            httpRequest = New HttpRequestMessageProperty()
            request.Properties.Add(HttpRequestMessageProperty.Name, httpRequest)
        End If
        httpRequest.Headers(System.Net.HttpRequestHeader.Authorization) = prvHeader
        ' No correlation state is needed, since AfterReceiveReply does nothing.
        Return Nothing
    End Function

    Public Sub AfterReceiveReply(ByRef reply As Message, correlationState As Object) Implements IClientMessageInspector.AfterReceiveReply
    End Sub

    Public Sub AddBindingParameters(endpoint As ServiceEndpoint, bindingParameters As BindingParameterCollection) Implements IEndpointBehavior.AddBindingParameters
    End Sub

    Public Sub ApplyDispatchBehavior(endpoint As ServiceEndpoint, endpointDispatcher As EndpointDispatcher) Implements IEndpointBehavior.ApplyDispatchBehavior
    End Sub

    Public Sub Validate(endpoint As ServiceEndpoint) Implements IEndpointBehavior.Validate
    End Sub
End Class
