' Manages the document rows of the tax-code sending screen: it edits or deletes one stored row,
' checks an Italian tax code (codice fiscale) by its check character, and switches the form
' between import formats. Each radio-button handler sets the shared fields TabCassa, NomeCassa,
' VerificaS01 to VerificaS05 and StringadiControllo. The update and delete routines then act on
' whichever table TabCassa names at that moment, so the selected option decides which table is
' changed. Both routines open the shared objConnection only if it is closed and close it again
' when done. The row to change or delete is identified by the ID text in TextBox55.
Imports System.Data.OleDb

Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the edited fields back to the row whose ID is in TextBox55, inside the table
    ''' currently named by TabCassa. It then shows a confirmation and reloads the grid so the list
    ''' shows the stored values.
    ''' </summary>
    Private Sub ModificaRigaSelezionata() 'Modifica i dati di una riga già caricata

        ' Open only when closed, because opening an OleDbConnection that is already open raises an
        ' exception; the connection is closed again after the command runs.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open() 'Controllo Stato Connessione Database

        Dim oledbcomm As OleDbCommand 'Dichiarazione variabile per connessione Database
        Dim oledbread As OleDbDataAdapter 'Dichiarazione variabile per connessione Database

        ' Builds the date as month/day/year without zero padding, because the #...# date literal
        ' in the SQL below is read month first; day 5 of month 3 becomes "3/5/" followed by the
        ' year, so it is not misread as day 3 of month 5.
        Dim strDateValue As String = DateTimePicker6.Value.Month & "/" & DateTimePicker6.Value.Day & "/" & DateTimePicker6.Value.Year
        ' Text values are embedded as literals with each single quote doubled, so a value
        ' containing an apostrophe stays inside its quotes. TotaleLMN is written as text with a
        ' comma decimal separator: a value printed as "12.5" becomes "12,5", and where the culture
        ' already prints a comma the Replace changes nothing. Only the ID travels as a parameter.
        Dim strSQL = "UPDATE " & TabCassa & " SET CodiceFiscale='" & TextBox63.Text.Replace("'", "''") & "', NumeroDocumento='" & TextBox65.Text.Replace("'", "''") & "', NumeroDispositivo='" & TextBox66.Text.Replace("'", "''") & "', DataEmissione=#" & strDateValue & "#, TotaleLMN='" & NumericUpDown6.Value.ToString.Replace(".", ",") & "' WHERE ID=?"

        oledbcomm = New OleDbCommand(strSQL, objConnection)
        ' OleDb binds parameters by position, not by name, so this single value fills the one ? in
        ' the WHERE clause; the "@ID" name is only a label.
        oledbcomm.Parameters.AddWithValue("@ID", TextBox55.Text)
        oledbread = oledbcomm.ExecuteScalar

        ' Closing here means the next call reopens the connection through the check at the top,
        ' and no connection stays open while the message box below waits for the user.
        If objConnection.State = ConnectionState.Open Then objConnection.Close() 'Chiudo Connessione al Database

        MsgBox("Il documento è stato modificato.", MsgBoxStyle.Information)

        ' The grid is reloaded from the table so the edited values appear in the list.
        RiempiListaDaTABCassa() 'LA FUNZIONE Esterna Riempie la DATAGRID con i dati del database

    End Sub

    ''' <summary>
    ''' Deletion needs two separate Yes answers; a No at either dialog returns without touching the
    ''' row.
    ''' </summary>
    Private Sub Button38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button38.Click
        If MsgBox("Eliminare Definitivamente il documento selezionato?" & vbCrLf & "Sarà richiesta una seconda conferma prima di proseguire.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If MsgBox("2° Conferma." & vbCrLf & "Eliminare Definitivamente il documento selezionato?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then EliminaDocumento()
        End If
    End Sub

    ''' <summary>
    ''' Removes the row with the ID in TextBox55 from the table named by TabCassa, using the same
    ''' open, execute and close pattern as ModificaRigaSelezionata.
    ''' </summary>
    Private Sub EliminaDocumento()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open() 'Controllo Stato Connessione Database

        Dim oledbcomm As OleDbCommand 'Dichiarazione variabile per connessione Database
        Dim oledbread As OleDbDataAdapter 'Dichiarazione variabile per connessione Database

        ' Uses the DELETE * form accepted by Access SQL; as in the update, the ID is the only
        ' value passed as a positional parameter, and the table name comes from TabCassa.
        Dim strSQL = "DELETE * FROM " & TabCassa & " WHERE ID=?"

        oledbcomm = New OleDbCommand(strSQL, objConnection)
        oledbcomm.Parameters.AddWithValue("@ID", TextBox55.Text)
        oledbread = oledbcomm.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close() 'Chiudo Connessione al Database

        MsgBox("Il documento è stato Eliminato.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Accepts a code only if it has exactly 16 characters and its check letter matches; any other
    ''' length gets the same failure message without running the check.
    ''' </summary>
    Private Sub Button39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button39.Click
        If TextBox63.Text.Length = 16 Then

            If controlloCODFISC(TextBox63.Text) Then
                MsgBox(TextBox63.Text & vbCrLf & vbCrLf & "Codice Fiscale Corretto.", MsgBoxStyle.Information)
            Else
                MsgBox(TextBox63.Text & vbCrLf & vbCrLf & "Codice Fiscale NON Corretto!", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox(TextBox63.Text & vbCrLf & vbCrLf & "Codice Fiscale NON Corretto!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Upper-cases the tax code when focus leaves the box, so letters typed in lower case reach
    ''' controlloCODFISC in the same case as its upper-case Case values.
    ''' </summary>
    Private Sub TextBox63_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox63.Leave
        TextBox63.Text = TextBox63.Text.ToUpper
    End Sub

    ''' <summary>
    ''' Returns True when the 16th character (index 15) equals the check letter computed from the
    ''' first 15. Characters at indices 1, 3 … 13 are scored with one table and those at 0, 2 … 14
    ''' with another, and the sum modulo 26 picks a letter from A (0) to Z (25). Example:
    ''' "000000000000000I" gives somma1 = 0 (seven zeros worth 0) and somma2 = 8 (eight zeros worth
    ''' 1), so totale = 8, resto = 8 and index 15 must be "I". Characters outside 0-9 and A-Z add
    ''' nothing, and characters after index 15 are ignored.
    ''' </summary>
    Public Function controlloCODFISC(ByVal stringa As String) As Boolean
        'CODICE FISCALE (oggetto STRING)
        'inserisce il codice fiscale cosi' com'e', comprensivo delle 6 lettere iniziali e delle omocodie//
        'il codice restituito e' vero (TRUE) o falso (FALSE)

        'dichiarazione degli integer che verranno utilizzati per salvare i valori della somma di codici ascii, il resto della divisione
        'e le due "cifre" di controllo (la penultima lettera-numero e l'ultimo carattere alfabetico)
        Dim somma1 As Integer = 0
        Dim somma2 As Integer = 0
        Dim totale As Integer = 0
        Dim resto As Integer = 0

        Try
            ' Odd indices are the 2nd, 4th … 14th characters, seven in all. In this table each
            ' digit has the same value as the letter at the same place in the alphabet (0 and A
            ' are 0, 9 and J are 9), and K to Z continue from 10 to 25, so somma1 is at most 7 ×
            ' 25 = 175.
            For i = 1 To 13 Step 2
                Select Case stringa(i)
                    Case "0" : somma1 = somma1 + 0
                    Case "1" : somma1 = somma1 + 1
                    Case "2" : somma1 = somma1 + 2
                    Case "3" : somma1 = somma1 + 3
                    Case "4" : somma1 = somma1 + 4

                    Case "5" : somma1 = somma1 + 5
                    Case "6" : somma1 = somma1 + 6
                    Case "7" : somma1 = somma1 + 7
                    Case "8" : somma1 = somma1 + 8
                    Case "9" : somma1 = somma1 + 9

                    Case "A" : somma1 = somma1 + 0
                    Case "B" : somma1 = somma1 + 1
                    Case "C" : somma1 = somma1 + 2
                    Case "D" : somma1 = somma1 + 3
                    Case "E" : somma1 = somma1 + 4

                    Case "F" : somma1 = somma1 + 5
                    Case "G" : somma1 = somma1 + 6
                    Case "H" : somma1 = somma1 + 7
                    Case "I" : somma1 = somma1 + 8
                    Case "J" : somma1 = somma1 + 9

                    Case "K" : somma1 = somma1 + 10
                    Case "L" : somma1 = somma1 + 11
                    Case "M" : somma1 = somma1 + 12
                    Case "N" : somma1 = somma1 + 13
                    Case "O" : somma1 = somma1 + 14

                    Case "P" : somma1 = somma1 + 15
                    Case "Q" : somma1 = somma1 + 16
                    Case "R" : somma1 = somma1 + 17
                    Case "S" : somma1 = somma1 + 18
                    Case "T" : somma1 = somma1 + 19

                    Case "U" : somma1 = somma1 + 20
                    Case "V" : somma1 = somma1 + 21
                    Case "W" : somma1 = somma1 + 22
                    Case "X" : somma1 = somma1 + 23
                    Case "Y" : somma1 = somma1 + 24

                    Case "Z" : somma1 = somma1 + 25
                End Select
            Next
            ' Even indices are the 1st, 3rd … 15th characters, eight in all. These values do not
            ' follow alphabet order (M is 18, X is 25), but digits again match the first ten
            ' letters (0 and A are both 1). Index 15 belongs to neither loop because it is the
            ' character being verified.
            For i = 0 To 14 Step 2
                Select Case stringa(i)
                    Case "0" : somma2 = somma2 + 1
                    Case "1" : somma2 = somma2 + 0
                    Case "2" : somma2 = somma2 + 5
                    Case "3" : somma2 = somma2 + 7
                    Case "4" : somma2 = somma2 + 9

                    Case "5" : somma2 = somma2 + 13
                    Case "6" : somma2 = somma2 + 15
                    Case "7" : somma2 = somma2 + 17
                    Case "8" : somma2 = somma2 + 19
                    Case "9" : somma2 = somma2 + 21

                    Case "A" : somma2 = somma2 + 1
                    Case "B" : somma2 = somma2 + 0
                    Case "C" : somma2 = somma2 + 5
                    Case "D" : somma2 = somma2 + 7
                    Case "E" : somma2 = somma2 + 9

                    Case "F" : somma2 = somma2 + 13
                    Case "G" : somma2 = somma2 + 15
                    Case "H" : somma2 = somma2 + 17
                    Case "I" : somma2 = somma2 + 19
                    Case "J" : somma2 = somma2 + 21

                    Case "K" : somma2 = somma2 + 2
                    Case "L" : somma2 = somma2 + 4
                    Case "M" : somma2 = somma2 + 18
                    Case "N" : somma2 = somma2 + 20
                    Case "O" : somma2 = somma2 + 11

                    Case "P" : somma2 = somma2 + 3
                    Case "Q" : somma2 = somma2 + 6
                    Case "R" : somma2 = somma2 + 8
                    Case "S" : somma2 = somma2 + 12
                    Case "T" : somma2 = somma2 + 14

                    Case "U" : somma2 = somma2 + 16
                    Case "V" : somma2 = somma2 + 10
                    Case "W" : somma2 = somma2 + 22
                    Case "X" : somma2 = somma2 + 25
                    Case "Y" : somma2 = somma2 + 24

                    Case "Z" : somma2 = somma2 + 23
                End Select
            Next
            'somma gli integer parziali per ottenere il totale
            totale = somma1 + somma2
            'ottiene il resto della divisione tra il totale calcolato e 26
            Math.DivRem(totale, 26, resto)
            'confronta il resto con le lettere maiuscole, nell'ordine dell'alfabeto (INTERO-->LETTERA)
            'e controlla che il codice fiscale abbia nella posizione 15 uguale carattere uguale al resto calcolato 
            Select Case resto
                ' Index 15 is the 16th character, the one the loops above skip; each Case returns
                ' at once, so the first matching resto ends the function.
                Case 0 : If stringa(15) = "A" Then Return True Else Return False
                Case 1 : If stringa(15) = "B" Then Return True Else Return False
                Case 2 : If stringa(15) = "C" Then Return True Else Return False
                Case 3 : If stringa(15) = "D" Then Return True Else Return False
                Case 4 : If stringa(15) = "E" Then Return True Else Return False

                Case 5 : If stringa(15) = "F" Then Return True Else Return False
                Case 6 : If stringa(15) = "G" Then Return True Else Return False
                Case 7 : If stringa(15) = "H" Then Return True Else Return False
                Case 8 : If stringa(15) = "I" Then Return True Else Return False
                Case 9 : If stringa(15) = "J" Then Return True Else Return False

                Case 10 : If stringa(15) = "K" Then Return True Else Return False
                Case 11 : If stringa(15) = "L" Then Return True Else Return False
                Case 12 : If stringa(15) = "M" Then Return True Else Return False
                Case 13 : If stringa(15) = "N" Then Return True Else Return False
                Case 14 : If stringa(15) = "O" Then Return True Else Return False

                Case 15 : If stringa(15) = "P" Then Return True Else Return False
                Case 16 : If stringa(15) = "Q" Then Return True Else Return False
                Case 17 : If stringa(15) = "R" Then Return True Else Return False
                Case 18 : If stringa(15) = "S" Then Return True Else Return False
                Case 19 : If stringa(15) = "T" Then Return True Else Return False

                Case 20 : If stringa(15) = "U" Then Return True Else Return False
                Case 21 : If stringa(15) = "V" Then Return True Else Return False
                Case 22 : If stringa(15) = "W" Then Return True Else Return False
                Case 23 : If stringa(15) = "X" Then Return True Else Return False
                Case 24 : If stringa(15) = "Y" Then Return True Else Return False

                Case 25 : If stringa(15) = "Z" Then Return True Else Return False
                Case Else : Return False
            End Select
        Catch e As Exception
            ' Any exception, such as reading past the end of a string shorter than 16 characters
            ' or a Nothing argument, is reported as an invalid code instead of reaching the
            ' caller.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Selects the option for one register model's TXT export. It sets the header image, the
    ''' working table TabCassa, the display name, the labels with the import instructions, the
    ''' marker strings VerificaS01 to VerificaS05 and StringadiControllo, and puts the same name in
    ''' ComboBox4.
    ''' </summary>
    Private Sub RadioButton24_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton24.CheckedChanged
        ' CheckedChanged fires both when a radio button is checked and when it is cleared because
        ' another option was picked; this test lets only the newly selected option apply its
        ' settings.
        If RadioButton24.Checked = True Then
            PictureBox8.Image = PictureBox17.Image
            TabCassa = "StoricoTempDitronNesso"
            NomeCassa = "Ditron Nesso"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Ditron Nesso"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' The leading spaces are part of the value and their count differs between register
            ' models, so they have to be kept exactly as written.
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE"
            VerificaS03 = "*** "
            VerificaS04 = "REG."
            VerificaS05 = "OP."
            StringadiControllo = "TOTALE"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Shows the description and the instructions of whichever option was selected last, read back
    ''' from Label56 and Label58.
    ''' </summary>
    Private Sub Button40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button40.Click
        MsgBox(Label56.Text & vbCrLf & vbCrLf & Label58.Text, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Same settings as the previous handler with another model's table, name and image;
    ''' VerificaS01 has a longer run of leading spaces, VerificaS03 drops the trailing space and
    ''' VerificaS04 holds a different label.
    ''' </summary>
    Private Sub RadioButton25_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton25.CheckedChanged
        If RadioButton25.Checked = True Then
            PictureBox8.Image = PictureBox18.Image
            TabCassa = "StoricoTempDitronQuadra"
            NomeCassa = "Ditron Quadra"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Ditron Quadra"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                                    EURO"
            VerificaS02 = "TOTALE"
            VerificaS03 = "***"
            VerificaS04 = "SCONTR.FISC."
            VerificaS05 = "OP."
            StringadiControllo = "TOTALE"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Register model whose total is matched as "TOTALE EURO" and whose tax-code and operator
    ''' labels end with a colon instead of a dot.
    ''' </summary>
    Private Sub RadioButton28_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton28.CheckedChanged
        If RadioButton28.Checked = True Then
            PictureBox8.Image = PictureBox20.Image
            TabCassa = "StoricoTempKUBEF"
            NomeCassa = "KUBE F"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa KUBE F"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE EURO"
            VerificaS03 = "SF."
            VerificaS04 = "COD.F:"
            VerificaS05 = "OP:"
            StringadiControllo = "TOTALE EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Option for a single XML file holding many documents exported by other software. Here the
    ''' markers are XML element openings, and StringadiControllo is the element name repeated for
    ''' each document.
    ''' </summary>
    Private Sub RadioButton26_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton26.CheckedChanged
        If RadioButton26.Checked = True Then
            PictureBox8.Image = PictureBox19.Image
            TabCassa = "StoricoTempXMLMultiplo"
            NomeCassa = "Xml Multiplo"
            Label57.Text = "File " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido dei documenti esportati da un altro applicativo SW in un UNICO XML"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Provvedere all'estrazione del file XML contenente dei documenti da inviare" & vbCrLf & "2 - Selezionare il file XML e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "<precompilata"
            VerificaS02 = "<proprietario>"
            VerificaS03 = "<codiceRegione>"
            VerificaS04 = "<cfProprietario>"
            VerificaS05 = "<documentoSpesa>"
            StringadiControllo = "<documentoSpesa>"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Option for an XLS file of invoices. Unlike most handlers it sets neither StringadiControllo
    ''' nor ComboBox4.Text, so both keep the values of the option selected before it. The markers
    ''' are the column names that Label58 asks the user to keep.
    ''' </summary>
    Private Sub RadioButton27_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton27.CheckedChanged
        If RadioButton27.Checked = True Then
            Label57.Text = "File XLS esportato da Fatture"
            Label56.Text = "Questa funzione permette l'invio rapido SOLO delle FATTURE (Dispositivo=1) esportate in formato xls"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Esportare il file xls nel seguente schema: (NumeroDocumento,DataDocumento,Importo,Nominativo,CodiceFiscale)" & vbCrLf & "2 - Selezionare il file xls e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)" & vbCrLf & "NB: RISPETTARE LO SCHEMA XLS: (NumeroDocumento,DataDocumento,Importo,Nominativo,CodiceFiscale)"
            PictureBox8.Image = PictureBox16.Image
            TabCassa = "StoricoTempIxvero"
            NomeCassa = "Fatture XLS"
            VerificaS01 = "NumeroDocumento"
            VerificaS02 = "DataDocumento"
            VerificaS03 = "CodiceFiscale"
            VerificaS04 = "Importo"
            VerificaS05 = "Nominativo"
        End If
    End Sub

    ''' <summary>
    ''' Register model whose total marker is "TOTALE lmn" partly in lower case and whose "*** "
    ''' marker sits in VerificaS05 instead of VerificaS03.
    ''' </summary>
    Private Sub RadioButton29_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton29.CheckedChanged
        If RadioButton29.Checked = True Then
            PictureBox8.Image = PictureBox21.Image
            TabCassa = "StoricoTempMCTOverGlobe"
            NomeCassa = "MCT Over Globe"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa MCT Over Globe"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente SOLAMENTE gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE lmn"
            VerificaS03 = "NR."
            VerificaS04 = "C.F."
            VerificaS05 = "*** "
            StringadiControllo = "TOTALE lmn"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Same markers as the first register option, except that VerificaS02 ends with a space while
    ''' StringadiControllo is "TOTALE" without it; the description also covers invoices.
    ''' </summary>
    Private Sub RadioButton30_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton30.CheckedChanged
        If RadioButton30.Checked = True Then
            PictureBox8.Image = PictureBox22.Image
            TabCassa = "StoricoTempDitronMI320EJ"
            NomeCassa = "Ditron MI320EJ"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini e delle fatture con codice fiscale emessi dal reggistratore di cassa Ditron MI320EJ"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = "*** "
            VerificaS04 = "REG."
            VerificaS05 = "OP."
            StringadiControllo = "TOTALE"
            ComboBox4.Text = NomeCassa
        End If
    End Sub


    ''' <summary>
    ''' Option for a CSV export. The markers are column headers, and StringadiControllo is a single
    ''' colon instead of a total label.
    ''' </summary>
    Private Sub RadioButton32_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton32.CheckedChanged
        If RadioButton32.Checked = True Then
            PictureBox8.Image = PictureBox25.Image
            TabCassa = "StoricoTempNettuna300"
            NomeCassa = "Nettuna 300"
            Label57.Text = "File CSV esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Nettuna 300"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "Matricola"
            VerificaS02 = "Descrizione"
            VerificaS03 = "Prezzo"
            VerificaS04 = "Num.Scontrino"
            VerificaS05 = "Data"
            StringadiControllo = ":"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Option for an XLS file of receipts. The markers are the column names of the schema shown in
    ''' Label58, and StringadiControllo is a tab character, while the invoice XLS option leaves that
    ''' field unchanged.
    ''' </summary>
    Private Sub RadioButton33_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton33.CheckedChanged
        If RadioButton33.Checked = True Then
            Label57.Text = "File XLS esportato da Scontrini"
            Label56.Text = "Questa funzione permette l'invio rapido SOLO degli SCONTRINI (Dispositivo<>1) esportati in formato xls"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Esportare il file xls nel seguente schema: (NumeroScontrino,DataScontrino,Importo,Dispositivo,CodiceFiscale)" & vbCrLf & "2 - Selezionare il file xls e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)" & vbCrLf & "NB: RISPETTARE LO SCHEMA XLS: (NumeroScontrino,DataScontrino,Importo,Dispositivo,CodiceFiscale)"
            PictureBox8.Image = PictureBox26.Image
            TabCassa = "StoricoTempScontriniXLS"
            NomeCassa = "Scontrini XLS"
            VerificaS01 = "NumeroScontrino"
            VerificaS02 = "DataScontrino"
            VerificaS03 = "CodiceFiscale"
            VerificaS04 = "Dispositivo"
            VerificaS05 = "Importo"
            StringadiControllo = vbTab
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Register model with longer labels for the receipt number, tax code and operator; both
    ''' VerificaS02 and StringadiControllo are "TOTALE " with the trailing space included.
    ''' </summary>
    Private Sub RadioButton31_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton31.CheckedChanged
        If RadioButton31.Checked = True Then
            PictureBox8.Image = PictureBox23.Image
            TabCassa = "StoricoTempDitronProgress"
            NomeCassa = "Ditron Progress"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Ditron Progress"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = "SCONTR. FISCALE N."
            VerificaS04 = "C.F. / P.IVA DEL CLIENTE"
            VerificaS05 = "OPER."
            StringadiControllo = "TOTALE "
            ComboBox4.Text = NomeCassa
        End If
    End Sub

End Class
