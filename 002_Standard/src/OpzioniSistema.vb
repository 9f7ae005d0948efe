Imports System.Data.Common

''' <summary>
''' The options are kept in TORVALIOOpzioni of the Access file, where Principale.CaricaOpzioni
''' reads them at every start, in either mode.
''' </summary>
Public Class OpzioniSistema
    ' The rows of TORVALIOOpzioni (Descrizione) shown in ComboBox1 to ComboBox8, in this order.
    Dim Voci() As String = {"AvvisoCompleanni", "AutoSaveDB", "AutoCodIntEst", "PrecedenzaListini", "MarchioCE", "Audio", "AggiornamentoAutomatico", "MenuOculista"}

    Private Function Caselle() As ComboBox()
        Return New ComboBox() {ComboBox1, ComboBox2, ComboBox3, ComboBox4, ComboBox5, ComboBox6, ComboBox7, ComboBox8}
    End Function

    Private Sub OpzioniSistema_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For i = 0 To Voci.Length - 1
            ' A missing row (MenuOculista before its first save) leaves the list empty.
            Caselle()(i).SelectedItem = LeggiValore(ConnessioneAccess(), "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione=@p0", Voci(i))?.ToString
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Testo As String = "Modificate le opzioni di sistema:"
        Dim cn As DbConnection = ConnessioneAccess()
        For i = 0 To Voci.Length - 1
            If Caselle()(i).SelectedIndex < 0 Then Continue For
            Dim strSQL As String
            If CInt(NuovoComando(cn, "SELECT count(*) FROM TORVALIOOpzioni WHERE Descrizione=@p0", Voci(i)).ExecuteScalar()) > 0 Then
                strSQL = "UPDATE TORVALIOOpzioni SET Stato1=@p0 WHERE Descrizione=@p1"
            Else
                strSQL = "INSERT INTO TORVALIOOpzioni (Stato1,Descrizione,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Note1) VALUES (@p0,@p1,'','',0,0,0,0,' ')"
            End If
            NuovoComando(cn, strSQL, Caselle()(i).Text, Voci(i)).ExecuteNonQuery()
            Testo = Testo & " " & Voci(i) & "=" & Caselle()(i).Text
        Next
        RegistraOperazione(cn, Testo)

        MsgBox("Le opzioni di sistema sono state salvate.", MsgBoxStyle.OkOnly, Nothing)
        ' Principale reads them again as at the start, so the menus and the rest follow at once.
        Principale.RicaricaOpzioni()
        Close()
    End Sub
End Class
