'------------------------------------------------------------------------------
' Riferimento al servizio WsDettaglioErrori: client WCF del servizio Sistema TS
' DettaglioErrori730 (dettaglio degli errori di un invio, per protocollo).
' Nello stile del codice generato da "Aggiungi riferimento al servizio": solo l'operazione
' e i tipi che il programma usa. L'endpoint "DettaglioErrori730Port" è in app.config,
' l'indirizzo lo passa il chiamante.
'------------------------------------------------------------------------------

Namespace WsDettaglioErrori

    ''' <summary>
    ''' ConfigurationName is the contract name that the app.config endpoint refers to, and WCF looks
    ''' the endpoint up by it. Renaming this string or the namespace without changing the config
    ''' breaks that lookup.
    ''' </summary>
    <System.ServiceModel.ServiceContractAttribute([Namespace]:="http://dettaglioerrori730.sanita.finanze.it/", ConfigurationName:="WsDettaglioErrori.DettaglioErrori730")>
    Public Interface DettaglioErrori730

        ''' <summary>
        ''' ReplyAction "*" accepts a reply carrying any SOAP action. XmlSerializerFormat hands the
        ''' messages to the XmlSerializer, which is what makes the Order and Form settings on the
        ''' types below take effect. SupportFaults lets SOAP faults be read as well.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://dettaglioerrori730.sanita.finanze.it/DettaglioErrori", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        Function DettaglioErrori(ByVal request As DettaglioErroriRequest) As DettaglioErroriResponse
    End Interface

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dettaglioerrori730.sanita.finanze.it/")>
    Partial Public Class datiInput
        ''' <summary>
        ''' Unqualified form writes the child elements with no namespace, while the type itself
        ''' stays in the service namespace. Order fixes pinCode before protocollo on the wire.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property pinCode As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property protocollo As String
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dettaglioerrori730.sanita.finanze.it/")>
    Partial Public Class datiOutput
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property esitoChiamata As Integer
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property esitiPositivi As esitoPositivo
        ''' <summary>
        ''' The errors arrive as one esitiNegativi element that wraps repeated dettaglioEsito
        ''' children. With IsNullable False, a Nothing entry is left out instead of being written as
        ''' a nil element. If the reply has no such element, the property stays Nothing, so check it
        ''' before looping.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2),
         System.Xml.Serialization.XmlArrayItemAttribute("dettaglioEsito", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=False)>
        Public Property esitiNegativi As dettaglioEsitoNegativo()
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dettaglioerrori730.sanita.finanze.it/")>
    Partial Public Class esitoPositivo
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property dettagliEsito As dettaglioEsitoPositivo
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dettaglioerrori730.sanita.finanze.it/")>
    Partial Public Class dettaglioEsitoPositivo
        ''' <summary>
        ''' base64Binary makes the serializer decode the element's text into raw bytes. No character
        ''' decoding happens here, so the caller chooses the encoding for the CSV text.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary", Order:=0)>
        Public Property csv As Byte()
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dettaglioerrori730.sanita.finanze.it/")>
    Partial Public Class dettaglioEsitoNegativo
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property codice As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property descrizione As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Partial Public Class DettaglioErroriRequest

        ''' <summary>
        ''' IsWrapped False means no wrapper element: this field's element, in the service
        ''' namespace, sits directly in the SOAP body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://dettaglioerrori730.sanita.finanze.it/", Order:=0),
         System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://dettaglioerrori730.sanita.finanze.it/")>
        Public DatiInputRichiesta As datiInput

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Partial Public Class DettaglioErroriResponse

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://dettaglioerrori730.sanita.finanze.it/", Order:=0),
         System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://dettaglioerrori730.sanita.finanze.it/")>
        Public DatiOutputRichiesta As datiOutput

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    Partial Public Class DettaglioErrori730Client
        Inherits System.ServiceModel.ClientBase(Of DettaglioErrori730)
        Implements DettaglioErrori730

        ''' <summary>
        ''' The configuration name picks the binding and its settings from app.config. remoteAddress
        ''' overrides the configured address, so one config entry serves whichever server the caller
        ''' targets.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' ClientBase creates the channel on first use of Channel. A communication error or a SOAP
        ''' fault comes back from this call as an exception.
        ''' </summary>
        Function WsDettaglioErrori_DettaglioErrori730_DettaglioErrori(ByVal request As DettaglioErroriRequest) As DettaglioErroriResponse Implements DettaglioErrori730.DettaglioErrori
            Return MyBase.Channel.DettaglioErrori(request)
        End Function
    End Class
End Namespace
