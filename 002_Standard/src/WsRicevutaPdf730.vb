'------------------------------------------------------------------------------
' Riferimento al servizio WsRicevutaPdf730: client WCF del servizio Sistema TS
' RicevutaPdf730 (ricevuta PDF di un invio, per protocollo).
' Nello stile del codice generato da "Aggiungi riferimento al servizio": solo l'operazione
' e i tipi che il programma usa. Binding e indirizzo li costruisce il chiamante.
'------------------------------------------------------------------------------

Namespace WsRicevutaPdf730

    ''' <summary>
    ''' This client is built from a binding and an address given in code, so app.config is not read
    ''' for it and ConfigurationName plays no part in finding an endpoint.
    ''' </summary>
    <System.ServiceModel.ServiceContractAttribute([Namespace]:="http://ricevutapdf730.sanita.finanze.it/", ConfigurationName:="WsRicevutaPdf730.RicevutaPdf730")>
    Public Interface RicevutaPdf730

        ''' <summary>
        ''' No message contract is used here, so the request and the reply are wrapped in operation
        ''' elements. The parameter name DatiInput and the MessageParameter name DatiOutput become
        ''' the element names inside those wrappers, and renaming the parameter changes what is
        ''' sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://ricevutapdf730.sanita.finanze.it/RicevutaPdf", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        Function RicevutaPdf(ByVal DatiInput As datiInput) As <System.ServiceModel.MessageParameterAttribute(Name:="DatiOutput")> datiOutput
    End Interface

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ricevutapdf730.sanita.finanze.it/")>
    Partial Public Class datiInput
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property pinCode As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property protocollo As String
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ricevutapdf730.sanita.finanze.it/")>
    Partial Public Class datiOutput
        ''' <summary>
        ''' Unlike the DettaglioErrori reply, this output has no list of negative outcomes: only the
        ''' call code and the positive branch are read.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property esitoChiamata As Integer
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property esitiPositivi As esitoPositivo
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ricevutapdf730.sanita.finanze.it/")>
    Partial Public Class esitoPositivo
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property dettagliEsito As dettaglioEsitoPositivo
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ricevutapdf730.sanita.finanze.it/")>
    Partial Public Class dettaglioEsitoPositivo
        ''' <summary>
        ''' base64Binary: the element is decoded into the raw bytes of the PDF, which can be written
        ''' to a file as they are.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary", Order:=0)>
        Public Property pdf As Byte()
    End Class

    Partial Public Class RicevutaPdf730Client
        Inherits System.ServiceModel.ClientBase(Of RicevutaPdf730)
        Implements RicevutaPdf730

        ''' <summary>
        ''' Security, message size limits and timeouts are whatever the caller sets on the binding
        ''' it passes in.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        Public Function RicevutaPdf(ByVal DatiInput As datiInput) As datiOutput Implements RicevutaPdf730.RicevutaPdf
            Return MyBase.Channel.RicevutaPdf(DatiInput)
        End Function
    End Class
End Namespace
