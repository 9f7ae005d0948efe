'------------------------------------------------------------------------------
' Riferimento al servizio WsScontrino730: client WCF del servizio Sistema TS
' InvioTelematicoSS730pMtom (invio del file zip delle spese sanitarie).
' Nello stile del codice generato da "Aggiungi riferimento al servizio": solo l'operazione
' e i tipi che il programma usa. L'endpoint "InvioTelematicoSS730pMtomPort" è in app.config,
' l'indirizzo lo passa il chiamante.
'------------------------------------------------------------------------------

Namespace WsScontrino730

    ''' <summary>
    ''' ConfigurationName ties this contract to the endpoint in app.config. The "ejb." namespace
    ''' must match the service's exactly, or the service will not recognise the elements.
    ''' </summary>
    <System.ServiceModel.ServiceContractAttribute([Namespace]:="http://ejb.invioTelematicoSS730p.sanita.finanze.it/", ConfigurationName:="WsScontrino730.InvioTelematicoSS730pMtom")>
    Public Interface InvioTelematicoSS730pMtom

        ''' <summary>
        ''' Action "" sends an empty SOAPAction. Whether MTOM is used depends on the message
        ''' encoding of the binding configured in app.config, not on this contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        Function inviaFileMtom(ByVal request As inviaFileMtomRequest) As inviaFileMtomResponse
    End Interface

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ejb.invioTelematicoSS730p.sanita.finanze.it/")>
    Partial Public Class proprietario
        ''' <summary>
        ''' The four owner fields are written as unqualified children in Order 0 to 3. A field left
        ''' Nothing is left out of the message rather than sent empty.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property codiceRegione As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property codiceAsl As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>
        Public Property codiceSSA As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>
        Public Property cfProprietario As String
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ejb.invioTelematicoSS730p.sanita.finanze.it/")>
    Partial Public Class ricevutaInvio
        ''' <summary>
        ''' Every receipt field is a String, dataAccoglienza included, so no date or number is
        ''' parsed while the reply is read. Callers parse these values themselves if they need to.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property codiceEsito As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property dataAccoglienza As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>
        Public Property descrizioneEsito As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>
        Public Property idErrore As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>
        Public Property nomeFileAllegato As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>
        Public Property protocollo As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="inviaFileMtom", WrapperNamespace:="http://ejb.invioTelematicoSS730p.sanita.finanze.it/", IsWrapped:=True)>
    Partial Public Class inviaFileMtomRequest

        ''' <summary>
        ''' IsWrapped True with WrapperName inviaFileMtom puts one inviaFileMtom element, in the
        ''' service namespace, in the body. These seven fields are its children in Order 0 to 6, and
        ''' Namespace "" with Unqualified form leaves the children without a namespace.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=0),
         System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public nomeFileAllegato As String

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=1),
         System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public pincodeInvianteCifrato As String

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=2),
         System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public datiProprietario As proprietario

        ''' <summary>
        ''' With an MTOM encoder, these bytes travel as a binary attachment instead of inline base64
        ''' text. Either way, the whole zip is held in memory as one array.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=3),
         System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>
        Public documento() As Byte

        ''' <summary>
        ''' The opzionale fields are optional in practice: any left Nothing are not written, so they
        ''' do not have to be filled.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=4),
         System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public opzionale1 As String

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=5),
         System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public opzionale2 As String

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=6),
         System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public opzionale3 As String

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="inviaFileMtomResponse", WrapperNamespace:="http://ejb.invioTelematicoSS730p.sanita.finanze.it/", IsWrapped:=True)>
    Partial Public Class inviaFileMtomResponse

        ''' <summary>
        ''' The brackets escape the VB keyword, so the reply element read into this field is named
        ''' "return".
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=0),
         System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public [return] As ricevutaInvio

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    Partial Public Class InvioTelematicoSS730pMtomClient
        Inherits System.ServiceModel.ClientBase(Of InvioTelematicoSS730pMtom)
        Implements InvioTelematicoSS730pMtom

        ''' <summary>
        ''' The configured endpoint supplies the binding, including any MTOM encoding. remoteAddress
        ''' replaces its address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Calls go through the lazily created channel. A fault or a transport error is thrown from
        ''' here to the caller.
        ''' </summary>
        Public Function inviaFileMtom(ByVal request As inviaFileMtomRequest) As inviaFileMtomResponse Implements InvioTelematicoSS730pMtom.inviaFileMtom
            Return MyBase.Channel.inviaFileMtom(request)
        End Function
    End Class
End Namespace
