' Turns a return code held in TextBox32 into a readable Italian message shown in TextBox33, within
' the SistemaTSGestione form. The mapping is a fixed If/ElseIf chain on the text, so TextBox33
' changes only when EsplicitaErrore is called after TextBox32 has been set.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Web
Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form


#Region " Codice generato da Progettazione Windows Form "

#End Region
    ''' <summary>
    ''' Shows the message for the return code in TextBox32 in TextBox33. Matching is on the exact
    ''' string, so "2" does not match "002". A code not listed here leaves the previous message in
    ''' TextBox33 unchanged.
    ''' </summary>
    Private Sub EsplicitaErrore()
        ' The text is read once, so every comparison below tests the same value; it is not
        ' trimmed, so " 002" with a leading space matches no branch.
        Dim Errore As String
        Errore = TextBox32.Text
        ' An empty code clears the message, so a new submission does not show a stale error.
        If Errore = "" Then
            TextBox33.Text = ""
        ElseIf Errore = "002" Then
            ' Codes 002 to 010 report problems with the PIN code or the fiscal code of the
            ' authenticated user.
            TextBox33.Text = "PINCODE NON DECIFRABILE"
        ElseIf Errore = "003" Then
            TextBox33.Text = "UTENTE NON VALIDO O NON PRESENTE"
        ElseIf Errore = "004" Then
            TextBox33.Text = "CODICE FISCALE DEL MEDICO NON CORRISPONDENTE A QUELLO UTILIZZATO IN FASE DI AUTENTICAZIONE"
        ElseIf Errore = "005" Then
            TextBox33.Text = "PINCODE DEL MEDICO ERRATO O NON PIU' ATTIVO"
        ElseIf Errore = "006" Then
            TextBox33.Text = "MEDICO NON ATTIVO O CF ERRATO"
        ElseIf Errore = "010" Then
            TextBox33.Text = "IL CF PROPRIETARIO È DIVERSO DA QUELLO UTILIZZATO IN FASE DI AUTENTICAZIONE"
        ElseIf Errore = "101" Then
            ' Codes 101 to 103 reject the attached zip because of its name, its content or its
            ' being empty, and 108 rejects it because of its size.
            TextBox33.Text = "IL CAMPO NOMEFILEALLEGATO DEVE ESSERE COMPRESO TRA 6 E 60 CARATTERI E TERMINARE IN .ZIP: IL FILE NON E’ STATO ACCOLTO"
        ElseIf Errore = "102" Then
            TextBox33.Text = "L'ALLEGATO NON È UN FILE DI TIPO ZIP VALIDO: IL FILE NON È STATO ACCOLTO"
        ElseIf Errore = "103" Then
            TextBox33.Text = "L'ALLEGATO È VUOTO: IL FILE NON È STATO ACCOLTO"
        ElseIf Errore = "104" Then
            TextBox33.Text = "PINCODE ERRATO"
        ElseIf Errore = "105" Then
            ' Codes 105 and 106 are opposite cases: a send on someone's behalf with no active
            ' delegation, and a send on one's own behalf while a delegation is active.
            TextBox33.Text = "INVIO PER CONTO IN ASSENZA DI DELEGA ATTIVA"
        ElseIf Errore = "106" Then
            TextBox33.Text = "INVIO IN PROPRIO IN PRESENZA DI DELEGA ATTIVA"
        ElseIf Errore = "107" Then
            TextBox33.Text = "UTENTE NON RICONOSCIUTO"
        ElseIf Errore = "108" Then
            TextBox33.Text = "LA DIMENSIONE DEL FILE ALLEGATO SUPERA LA SOGLIA CONSENTITA"
        ElseIf Errore = "109" Then
            TextBox33.Text = "DATI PROPRIETARIO FORMALMENTE ERRATI"
        ElseIf Errore = "110" Then
            TextBox33.Text = "IL CF PROPRIETARIO È DIVERSO DAL CF DELLA USER"
        ElseIf Errore = "111" Then
            ' Codes 111 to 114 concern the user, intermediary or delegating party on the Entrate
            ' side.
            TextBox33.Text = "UTENTE AUTENTICATO ENTRATE NON ATTIVO"
        ElseIf Errore = "112" Then
            TextBox33.Text = "INTERMEDIARIO ENTRATE NON AUTORIZZATO"
        ElseIf Errore = "113" Then
            TextBox33.Text = "PINCODE INCARICANTE ENTRATE NON VALIDO"
        ElseIf Errore = "114" Then
            TextBox33.Text = "INCARICANTE ENTRATE NON ASSOCIATO"
        ElseIf Errore = "200" Then
            ' Code 200 is the only application-level error listed, and its message directs the
            ' user to support.
            TextBox33.Text = "ERRORE NELL 'APPLICAZIONE: CONTATTARE L'ASSISTENZA"
        End If
    End Sub



End Class
