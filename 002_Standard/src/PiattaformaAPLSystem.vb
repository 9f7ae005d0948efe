Imports System.IO

' Invio, Ricezione e Conservazione (Contabilità > Fatture > Fatture Elettroniche): the APL System
' platform, through which the e-invoices are sent, received and preserved, is the provider's host
' and is not reached here. The form tells whether the service is active (Principale.TextBoxAPLSystem,
' set at start-up from the provider's activation record) and lists the e-invoice files of the
' archive (FattureElettroniche\year\month, written when the XML is generated) that go to it.
Public Class PiattaformaAPLSystem

    Private Sub PiattaformaAPLSystem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Principale.TextBoxAPLSystem.Text = "APL" Then
            Label2.Text = "Servizio attivo."
        Else
            Label2.Text = "Servizio non attivo: richiederne l'attivazione al fornitore del software."
        End If
        DataGridView1.Rows.Clear()
        Dim Archivio As String = Application.StartupPath & "\FattureElettroniche"
        If Not Directory.Exists(Archivio) Then Exit Sub
        For Each Anno As String In Directory.GetDirectories(Archivio)
            For Each Mese As String In Directory.GetDirectories(Anno)
                For Each FileXML As String In Directory.GetFiles(Mese, "*.xml")
                    DataGridView1.Rows.Add(Path.GetFileName(FileXML), Path.GetFileName(Anno), Path.GetFileName(Mese), File.GetLastWriteTime(FileXML))
                Next
            Next
        Next
    End Sub

End Class
