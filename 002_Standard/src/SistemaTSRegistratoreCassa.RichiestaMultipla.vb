' Fetches a receipt PDF by protocol number from an MTOM-streamed SOAP service over HTTPS, writes
' it into a given folder, and tallies outcomes in two form-level counters that persist across
' calls. Each call builds its own binding, endpoint and client, and attaches basic-authentication
' credentials before the request. A checkbox handler keeps two radio buttons in step with it.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Security.Cryptography.X509Certificates
Imports System.Net
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic
Imports System.ServiceModel
Imports System.Net.Security


Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form

    Private PDFpronti As Integer
    ''' <summary>
    ''' Counts calls whose outcome code was nonzero; exceptions and already-present files change
    ''' neither counter.
    ''' </summary>
    Private PDFnonpronti As Integer

#Region "Secondo cartaceo"

    ''' <summary>
    ''' The file goes to Cartella &amp; "\Esito_" &amp; ProtocolloM &amp; ".pdf"; errors are shown
    ''' in a message box rather than raised.
    ''' </summary>
    Private Sub RichiediDPFRichiestaMiltipla(ByVal Cartella As String, ByVal ProtocolloM As String)

        Dim wsBinding As New BasicHttpBinding

        With wsBinding
            .TransferMode = TransferMode.Streamed
            .MessageEncoding = WSMessageEncoding.Mtom
            ' Transport security needs an https address, and each send is limited to 90 seconds (1
            ' minute 30).
            .Security.Mode = BasicHttpSecurityMode.Transport
            .SendTimeout = New TimeSpan(0, 1, 30)
        End With

        Dim wsEndpointAddress As EndpointAddress

        Try
            ' A malformed address throws here, so the method returns without touching either
            ' counter.
            wsEndpointAddress = New EndpointAddress(sTestEndpointPDF)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        'creiamo l'oggetto che verrà utilizzato per la chiamata dei metodi resi disponibili dal Web Service
        Dim wsRicevutaPdf730Client As New WsRicevutaPdf730.RicevutaPdf730Client(wsBinding, wsEndpointAddress)
        ' Devo impostare le credenziali

        ' Creo un loginbehaviour e poi lo setto con le mie credenziali: username e password
        wsRicevutaPdf730Client.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))

        Dim response As New WsRicevutaPdf730.datiOutput
        Dim request As New WsRicevutaPdf730.datiInput

        request.protocollo = ProtocolloM

        ' This callback is process-wide and accepts a certificate only when no SSL policy error
        ' was reported.
        System.Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback( _
                Function(sende As Object, certificate As System.Security.Cryptography.X509Certificates.X509Certificate, chain As System.Security.Cryptography.X509Certificates.X509Chain, sslPolicyErrors As System.Net.Security.SslPolicyErrors) sslPolicyErrors = System.Net.Security.SslPolicyErrors.None)

        Try
            request.pinCode = CifraPinCode(PinCodeP)
            response = wsRicevutaPdf730Client.RicevutaPdf(request)

            ' Only outcome code 0 counts as success.
            If response.esitoChiamata = 0 Then


                ' An existing file is kept and not recounted, so repeated calls for one protocol
                ' do not inflate PDFpronti.
                If Not File.Exists(Cartella & "\" & "Esito_" & ProtocolloM & ".pdf") Then
                    Dim buffer() As Byte = response.esitiPositivi.dettagliEsito.pdf
                    Dim writer As New FileStream(Cartella & "\" & "Esito_" & ProtocolloM & ".pdf", FileMode.Create)

                    Try
                        writer.Write(buffer, 0, buffer.Length)
                    Finally
                        writer.Close()
                    End Try
                    ' Counted once the PDF is saved, so a missing or unwritten PDF is not ready.
                    PDFpronti = PDFpronti + 1

                End If

            Else
                PDFnonpronti = PDFnonpronti + 1
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Try
                ' A faulted channel would throw on Close, so it is aborted; Abort also runs if
                ' Close itself fails.
                If wsRicevutaPdf730Client.State = System.ServiceModel.CommunicationState.Faulted Then
                    wsRicevutaPdf730Client.Abort()
                Else
                    wsRicevutaPdf730Client.Close()
                End If
            Catch
                wsRicevutaPdf730Client.Abort()
            End Try
        End Try


    End Sub


    Private Sub CheckBox42_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox42.CheckedChanged
        ' Checking selects RadioButton10 and unchecking selects RadioButton11.
        If CheckBox42.Checked = True Then
            RadioButton10.Checked = True
        Else
            RadioButton11.Checked = True
        End If
    End Sub


#End Region

End Class
