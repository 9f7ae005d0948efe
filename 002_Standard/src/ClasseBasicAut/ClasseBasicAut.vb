' Adds HTTP Basic authentication to outgoing WCF client calls. BasicAuthenticationBehavior holds
' the credentials and, when attached to an endpoint, registers a BasicAuthenticationInspector on
' the client runtime. The inspector builds the header once and adds it to each request message;
' the server-side and binding hooks do nothing.
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher
Imports System.Text

Namespace ClasseBasicAut


    Public Class BasicAuthenticationBehavior
        Implements IEndpointBehavior


        Private ReadOnly _username As String

        Private ReadOnly _password As String


        ''' <summary>
        ''' Stores the credentials without checking them; empty values only surface as an
        ''' ArgumentException when ApplyClientBehavior builds the inspector.
        ''' </summary>
        Public Sub New(ByVal username As String, ByVal password As String)

            _username = username

            _password = password
        End Sub


        ''' <summary>
        ''' Left empty because only the client side needs changing.
        ''' </summary>
        Public Sub AddBindingParameters(ByVal endpoint As ServiceEndpoint, ByVal bindingParameters As BindingParameterCollection) Implements IEndpointBehavior.AddBindingParameters

        End Sub


        Public Sub ApplyClientBehavior(ByVal endpoint As ServiceEndpoint, ByVal clientRuntime As ClientRuntime) Implements IEndpointBehavior.ApplyClientBehavior

            clientRuntime.MessageInspectors.Add(
                    New BasicAuthenticationInspector(_username, _password))
        End Sub


        Public Sub ApplyDispatchBehavior(ByVal endpoint As ServiceEndpoint, ByVal endpointDispatcher As EndpointDispatcher) Implements IEndpointBehavior.ApplyDispatchBehavior

        End Sub


        Public Sub Validate(ByVal endpoint As ServiceEndpoint) Implements IEndpointBehavior.Validate

        End Sub
    End Class


    Public Class BasicAuthenticationInspector
        Implements IClientMessageInspector


        Private ReadOnly _authorization As String


        Public Sub New(ByVal username As String, ByVal password As String)

            If String.IsNullOrEmpty(username) OrElse String.IsNullOrEmpty(password) Then
                Throw New ArgumentException("Devi fornire username e password")
            End If

            ' Username and password are joined with a colon, UTF-8 encoded and then Base64
            ' encoded: "a" and "b" give "a:b", which becomes "Basic YTpi".
            _authorization = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(String.Format("{0}:{1}", username, password)))
        End Sub


        Public Function BeforeSendRequest(ByRef messaggio As Message, ByVal channel As IClientChannel) As Object Implements IClientMessageInspector.BeforeSendRequest

            ' Reuses any HTTP property already on the message, so headers set elsewhere are kept
            ' alongside Authorization.
            Dim httpRequest As Object = messaggio.Properties.Values.OfType(Of HttpRequestMessageProperty)().FirstOrDefault()

            If httpRequest IsNot Nothing Then
                httpRequest.Headers.Add("Authorization", _authorization)
            Else
                ' With no existing property, a new one is attached under its standard name so the
                ' HTTP transport sends the header.
                httpRequest = New HttpRequestMessageProperty()
                httpRequest.Headers.Add("Authorization", _authorization)
                messaggio.Properties.Add(HttpRequestMessageProperty.Name, httpRequest)
            End If

            ' The message is returned as correlation state for AfterReceiveReply, which ignores
            ' it.
            Return messaggio
        End Function


        Public Sub AfterReceiveReply(ByRef reply As Message, ByVal correlationState As Object) Implements IClientMessageInspector.AfterReceiveReply

        End Sub
    End Class


End Namespace
