Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Security.Cryptography
Imports System.Web
Imports System.Xml
Imports System.Xml.Serialization

Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form

#Region " Variazione NumeroDocumento "

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Questa funzionalità sarà disponibile dal prossimo aggiornamento (6.1.50)" & vbCrLf & vbCrLf & _
            "Sarà necessario aggiornare il Framework alla verione 4.5" & vbCrLf & vbCrLf & _
             "Se si dispone di Windows XP, non essendo più supportato da Microsoft," & vbCrLf & _
            "si potrà aggiornare il Framework solo alla versione 4.0" & vbCrLf & "Alcune funzionalità non saranno disponibili.", MsgBoxStyle.Information, "Informazioni Prossimo Aggiornamento (6.1.50)")
    End Sub
    ''' <summary>
    ''' Writes the corrected document number. Till receipts are updated in place in
    ''' StoricoListaVendite. Invoices use the CampoA1/CampoA2 pair in Table01 and every other type
    ''' uses CampoA7/CampoA8; the Presenza functions later search these pairs. For till receipts
    ''' TextBox6 must hold a number, since CLng throws otherwise.
    ''' </summary>
    Private Sub SalvaNumeroScontrino()
        'SALVO IL NUMERO DOCUMENTO
        If TextBox2.Text = "Scontrino" Then
            'scrivo il nuovo num scontrino in StoricoListaVendite
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim CmdUpdate As New OleDb.OleDbCommand("UPDATE StoricoListaVendite SET NumScontrino='" & TextBox23.Text.Replace("'", "''") & "' WHERE IDLista=" & CLng(TextBox6.Text), objConnection)
            Dim adpUpdate As OleDb.OleDbDataAdapter
            adpUpdate = CmdUpdate.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Else
            If TextBox2.Text = "Fattura" Then
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                Dim CmdSQL As New OleDb.OleDbCommand("SELECT count(*) FROM Table01 WHERE CampoA1='" & TextBox6.Text.Replace("'", "''") & "'", objConnection)
                Dim DrSQL As OleDb.OleDbDataReader
                Dim NumeroRecord As Integer
                DrSQL = CmdSQL.ExecuteReader
                DrSQL.Read()
                NumeroRecord = DrSQL(0)
                DrSQL.Close()
                ' Update the existing pair or insert a new one, so repeated saves for the same ID
                ' do not add rows.
                If NumeroRecord > 0 Then
                    Dim CmdUpdate As New OleDb.OleDbCommand("UPDATE Table01 SET CampoA2='" & TextBox23.Text.Replace("'", "''") & "' WHERE CampoA1='" & TextBox6.Text.Replace("'", "''") & "'", objConnection)
                    Dim adpUpdate As OleDb.OleDbDataAdapter
                    adpUpdate = CmdUpdate.ExecuteScalar
                Else
                    Dim CmdUpdate As New OleDb.OleDbCommand("INSERT INTO Table01 (CampoA1,CampoA2) VALUES ('" & TextBox6.Text.Replace("'", "''") & "','" & TextBox23.Text.Replace("'", "''") & "')", objConnection)
                    Dim adpUpdate As OleDb.OleDbDataAdapter
                    adpUpdate = CmdUpdate.ExecuteScalar
                End If

                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            Else
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                Dim CmdSQL As New OleDb.OleDbCommand("SELECT count(*) FROM Table01 WHERE CampoA7='" & TextBox6.Text.Replace("'", "''") & "'", objConnection)
                Dim DrSQL As OleDb.OleDbDataReader
                Dim NumeroRecord As Integer
                DrSQL = CmdSQL.ExecuteReader
                DrSQL.Read()
                NumeroRecord = DrSQL(0)
                DrSQL.Close()
                If NumeroRecord > 0 Then
                    Dim CmdUpdate As New OleDb.OleDbCommand("UPDATE Table01 SET CampoA8='" & TextBox23.Text.Replace("'", "''") & "' WHERE CampoA7='" & TextBox6.Text.Replace("'", "''") & "'", objConnection)
                    Dim adpUpdate As OleDb.OleDbDataAdapter
                    adpUpdate = CmdUpdate.ExecuteScalar
                Else
                    Dim CmdUpdate As New OleDb.OleDbCommand("INSERT INTO Table01 (CampoA7,CampoA8) VALUES ('" & TextBox6.Text.Replace("'", "''") & "','" & TextBox23.Text.Replace("'", "''") & "')", objConnection)
                    Dim adpUpdate As OleDb.OleDbDataAdapter
                    adpUpdate = CmdUpdate.ExecuteScalar
                End If

                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End If

        End If
        ' Clearing the flag marks the number as saved.
        VariazioneNumScontrino = 0
        MsgBox("Dati Salvati.", vbOKOnly + vbInformation)
    End Sub
#End Region

#Region " Variazione NumeroCassa "

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Questa funzionalità sarà disponibile dal prossimo aggiornamento (6.1.50)" & vbCrLf & vbCrLf & _
            "Sarà necessario aggiornare il Framework alla verione 4.5" & vbCrLf & vbCrLf & _
             "Se si dispone di Windows XP, non essendo più supportato da Microsoft," & vbCrLf & _
            "si potrà aggiornare il Framework solo alla versione 4.0" & vbCrLf & "Alcune funzionalità non saranno disponibili.", MsgBoxStyle.Information, "Informazioni Prossimo Aggiornamento (6.1.50)")
    End Sub
    ''' <summary>
    ''' Only till receipts carry a register number. For other types nothing is written, yet the flag
    ''' is still reset and the message shown.
    ''' </summary>
    Private Sub SalvaNumeroCassa()
        If TextBox2.Text = "Scontrino" Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim CmdUpdate As New OleDb.OleDbCommand("UPDATE StoricoListaVendite SET NumCassa='" & TextBox21.Text.Replace("'", "''") & "' WHERE IDLista=" & CLng(TextBox6.Text), objConnection)
            Dim adpUpdate As OleDb.OleDbDataAdapter
            adpUpdate = CmdUpdate.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
        VariazioneNumCassa = 0
        MsgBox("Dati Salvati.", vbOKOnly + vbInformation)
    End Sub
#End Region

#Region " Variazione Textbox "

    ''' <summary>
    ''' Invoices and fiscal receipts always use register 1, so the register field and its button are
    ''' locked for them.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TextBox2.Text = "Fattura" Or TextBox2.Text = "Ricevuta Fiscale" Then
            TextBox21.Text = "1"
            TextBox21.Enabled = False
            Button12.Enabled = False
        Else
            TextBox21.Enabled = True
            Button12.Enabled = True
        End If
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Questa funzionalità sarà disponibile dal prossimo aggiornamento (6.1.50)" & vbCrLf & vbCrLf & _
            "Sarà necessario aggiornare il Framework alla verione 4.5" & vbCrLf & vbCrLf & _
             "Se si dispone di Windows XP, non essendo più supportato da Microsoft," & vbCrLf & _
            "si potrà aggiornare il Framework solo alla versione 4.0" & vbCrLf & "Alcune funzionalità non saranno disponibili.", MsgBoxStyle.Information, "Informazioni Prossimo Aggiornamento (6.1.50)")
    End Sub
    Private Sub SalvaNumeroData()

        If TextBox2.Text = "Scontrino" Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' Jet/Access SQL reads # date literals month first whatever the system culture, so the
            ' 5th of March is written #3/5/yyyy#.
            Dim CmdSQL As New OleDb.OleDbCommand("UPDATE StoricoListaVendite SET DataLista=#" & DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year & "# WHERE IDLista=" & CLng(TextBox6.Text), objConnection)
            Dim adpUpdate As OleDb.OleDbDataAdapter
            adpUpdate = CmdSQL.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Else
            If TextBox2.Text = "Fattura" Then
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                ' Invoices and fiscal receipts keep the date as separate Giorno, Mese and Anno
                ' numbers, so no literal format is involved here.
                Dim CmdSQL As New OleDb.OleDbCommand("UPDATE Fatture SET Giorno=" & DateTimePicker1.Value.Day & ",Mese=" & DateTimePicker1.Value.Month & ",Anno=" & DateTimePicker1.Value.Year & " WHERE ID=" & CLng(TextBox6.Text), objConnection)
                Dim adpUpdate As OleDb.OleDbDataAdapter
                adpUpdate = CmdSQL.ExecuteScalar
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            Else
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                Dim CmdSQL As New OleDb.OleDbCommand("UPDATE RicevuteFiscali SET Giorno=" & DateTimePicker1.Value.Day & ",Mese=" & DateTimePicker1.Value.Month & ",Anno=" & DateTimePicker1.Value.Year & " WHERE ID=" & CLng(TextBox6.Text), objConnection)
                Dim adpUpdate As OleDb.OleDbDataAdapter
                adpUpdate = CmdSQL.ExecuteScalar
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End If
        End If
        VariazioneData = 0
        MsgBox("Dati Salvati.", vbOKOnly + vbInformation)
    End Sub
#End Region


    ''' <summary>
    ''' Strips any earlier suffix from the listed set before appending the new one, so changing the
    ''' selection never stacks suffixes; for example "Doc 12 (SV)" becomes "Doc 12 (AD)". Two spaces
    ''' in ComboBox2 mean no code. Substring(0, 2) needs at least two characters in the selection.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TextBox2.Text = "Fattura" Or TextBox2.Text = "Ricevuta Fiscale" Then
            TextBox1.Text = TextBox1.Text.Replace(" (AA)", "").Replace(" (SV)", "").Replace(" (SR)", "")
            TextBox1.Text = TextBox1.Text.Replace(" (TK)", "").Replace(" (SP)", "").Replace(" (CT)", "")
            TextBox1.Text = TextBox1.Text.Replace(" (FC)", "").Replace(" (AD)", "").Replace(" (PI)", "")
            TextBox1.Text = TextBox1.Text.Replace(" (FV)", "").Replace(" (AS)", "").Replace(" (IC)", "")
            If ComboBox2.Text <> "  " Then
                TextBox1.Text = TextBox1.Text & " (" & ComboBox2.Text.Substring(0, 2) & ")"
            End If
        End If
    End Sub


#Region " Comunicazione con SistemaTS "

    ''' <summary>
    ''' Prepares the staging folder under the startup path: creates it if missing, replaces file.xml
    ''' with a copy of FileXML, and removes any previous scontrinoXML.zip.
    ''' </summary>
    Private Sub ZipSystem(ByVal FileXML As String)

        'Elimina file in eccesso
        If Not System.IO.Directory.Exists(Application.StartupPath & "\SistemaSTzip\") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\SistemaSTzip\")
        End If

        If System.IO.File.Exists(Application.StartupPath & "\SistemaSTzip\file.xml") Then
            System.IO.File.Delete(Application.StartupPath & "\SistemaSTzip\file.xml")
        End If

        'COPIA IL FILE XML SUL PERCORSO ZIP
        System.IO.File.Copy(FileXML, Application.StartupPath & "\SistemaSTzip\file.xml")

        Dim SorgenteFile As String = Application.StartupPath & "\SistemaSTzip\"
        Dim DestinazioneFile As String = Application.StartupPath & "\SistemaTS\scontrinoXML.zip"

        If System.IO.File.Exists(Application.StartupPath & "\SistemaTS\scontrinoXML.zip") Then
            System.IO.File.Delete(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
        End If

    End Sub

    Private Sub UnZipSystem(ByVal FileXML As String)

        Dim SorgenteFile As String = FileXML
        Dim DestinazioneFile As String = Application.StartupPath & "\SistemaTS\"

        ' Removes the .cvs file named after the current sProtocollo.
        If System.IO.File.Exists(Application.StartupPath & "\SistemaTS\" & sProtocollo & ".cvs") Then
            System.IO.File.Delete(Application.StartupPath & "\SistemaTS\" & sProtocollo & ".cvs")
        End If

    End Sub

#End Region


#Region " Recupera Esiti "

    Public Function InvioDati()

    End Function
#End Region

    Private Sub RecuperaDettaglioErrore(ByVal nroProtocollo As String)

    End Sub


    ''' <summary>
    ''' Records one send or refund in SistemaTSGestione. Operazione "R" also writes a
    ''' SistemaTSRimborso row linking the sent document to the refunding one. Opens the connection
    ''' if it is closed and closes it at the end.
    ''' </summary>
    Private Sub SalvaOperazione(ByVal EsitoID)
        Dim CmdSQL As OleDb.OleDbCommand
        Dim DrSQL As OleDb.OleDbDataReader
        Dim PresenzaFatt As Integer
        Dim PresenzaRic As Integer
        Dim PresenzaScont As Integer
        Dim TipoDocumento As String = ""
        Dim IDDoc As Integer = 0
        ' Quotes are doubled once here, so the Presenza functions receive a value ready to embed
        ' in their queries.
        Dim NumScontrino As String = TextBox23.Text.Replace("'", "''")
        Dim PagAnticipato As String = "NO"

        If CheckBox9.Checked = True Then
            PagAnticipato = "SI"
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim adpSQL As OleDb.OleDbDataAdapter


        'SCRITTURA NELLA TAVELLA SISTEMATSGESTIONE
        Dim Testo
        Testo = "INSERT INTO SistemaTSGestione (TipoDiOperazione,DataOperazione,CodiceFiscale,"
        Testo = Testo & "TipoDocumento,IDDocumento,PagAnticipato,IDEsito,DataPagamento)"
        Testo = Testo & " VALUES "
        ' Substring(0, 10) keeps the leading part of the culture-formatted value. Under a
        ' dd/MM/yyyy culture those ten characters are the whole date and the time is dropped. A
        ' shorter date pattern would bring in part of the time; a longer one would cut the date.
        Testo = Testo & "('" & Operazione & "','" & DateTimePicker1.Value.ToString.Substring(0, 10) & "','" & TextBox20.Text.Replace("'", "''") & "',"
        Testo = Testo & "'" & TextBox2.Text.Replace("'", "''") & "'," & CLng(TextBox6.Text) & ",'" & PagAnticipato & "'," & EsitoID & ",'" & DateTimePicker2.Value.ToString.Substring(0, 10) & "')"

        CmdSQL = New OleDb.OleDbCommand(Testo, objConnection)
        adpSQL = CmdSQL.ExecuteScalar

        'DOCUMENTO NORMALE
        'INSERISCO NUMERO IN TABELLA RIMBORSO MERCE
        'CERCO NEL CAMPO DOCUMENTO IL VALORE IN TABELLA STORICO LSITE VENDITE E ASSEGNO LE VARIABILI NECESSARIE
        'Costruisco Query
        If Operazione = "R" Then
            ' The row inserted just above matches this filter, so Read always finds one, and
            ' ValoreRimborso equals the document ID from TextBox6. Running this query before the
            ' insert could leave the reader empty for a document never sent.
            Testo = "SELECT IDDocumento FROM SistemaTSGestione WHERE TipoDocumento='" & TextBox2.Text.Replace("'", "''") & "' AND IDDocumento=" & CLng(TextBox6.Text) & ""
            CmdSQL = New OleDb.OleDbCommand(Testo, objConnection)
            DrSQL = CmdSQL.ExecuteReader
            DrSQL.Read()
            Dim ValoreRimborso As Integer = DrSQL(0)
            DrSQL.Close()

            ' The refunded document is looked up as an invoice first, then as a fiscal receipt,
            ' then as a till receipt. The first nonzero ID wins, so a number found in several
            ' places is recorded under the earliest type checked. If none matches, type
            ' "Sconosciuto" with ID 0 is stored.
            PresenzaFatt = PresenzaFattura(NumScontrino)
            If PresenzaFatt <> 0 Then
                TipoDocumento = "Fattura"
                IDDoc = PresenzaFatt
            End If
            If PresenzaFatt = 0 Then
                PresenzaRic = PresenzaRicevuta(NumScontrino)
                If PresenzaRic <> 0 Then
                    ' This label has no space, unlike the "Ricevuta Fiscale" text in TextBox2, so
                    ' anything reading TipoDocRimborso must match this spelling.
                    TipoDocumento = "RicevutaFiscale"
                    IDDoc = PresenzaRic
                End If
            End If
            If PresenzaFatt = 0 And PresenzaRic = 0 Then
                PresenzaScont = PresenzaScontrino(NumScontrino)
                If PresenzaScont <> 0 Then
                    TipoDocumento = "Scontrino"
                    IDDoc = PresenzaScont
                End If
            End If
            If PresenzaFatt = 0 And PresenzaRic = 0 And PresenzaScont = 0 Then
                TipoDocumento = "Sconosciuto"
                IDDoc = 0
            End If

            Testo = "INSERT INTO SistemaTSRimborso (IDDocInvio,IDDocRimborso,TipoDocRimborso,"
            Testo = Testo & "DataRimborso,NumCassaRimborso,NumDocRimborso,Piva)"
            Testo = Testo & " VALUES "
            Testo = Testo & "(" & ValoreRimborso & "," & IDDoc & ",'" & TipoDocumento & "',"
            Testo = Testo & "'" & TextBox12.Text.Replace("'", "''") & "','" & TextBox14.Text.Replace("'", "''") & "'," & CLng(TextBox13.Text) & ",'" & TextBox11.Text.Replace("'", "''") & "')"

            CmdSQL = New OleDb.OleDbCommand(Testo, objConnection)
            adpSQL = CmdSQL.ExecuteScalar

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Invio Eseguito.", vbOKOnly + vbInformation)

    End Sub
    ''' <summary>
    ''' Returns the invoice ID paired in Table01 with the given number, or 0 when there is none. The
    ''' count comes first so Read is never used on an empty result. Expects objConnection to be open
    ''' already and NumScontrino to have its quotes already doubled, as SalvaOperazione provides.
    ''' </summary>
    Public Function PresenzaFattura(ByVal NumScontrino As String) As Integer

        Dim ControlloSQL As String = "SELECT Count(*) FROM Table01 WHERE CampoA2='" & NumScontrino & "' And CampoA1<>''"
        Dim CmdSQL1 As New OleDb.OleDbCommand(ControlloSQL, objConnection)
        Dim DrSQL1 As OleDb.OleDbDataReader
        DrSQL1 = CmdSQL1.ExecuteReader
        DrSQL1.Read()
        If DrSQL1(0) > 0 Then
            DrSQL1.Close()
            ' With several matching rows only the first one returned is used, and without ORDER BY
            ' the database decides which that is. CampoA1 is text, so it must hold a whole number
            ' for the Integer conversion to succeed.
            ControlloSQL = "SELECT CampoA1 FROM Table01 WHERE CampoA2='" & NumScontrino & "' And CampoA1<>''"
            Dim CmdSQL As New OleDb.OleDbCommand(ControlloSQL, objConnection)
            Dim DrSQL As OleDb.OleDbDataReader
            DrSQL = CmdSQL.ExecuteReader
            DrSQL.Read()
            Dim ValoreRitorno As Integer = DrSQL(0)
            DrSQL.Close()
            Return ValoreRitorno
        End If
        DrSQL1.Close()
        Return 0
    End Function
    ''' <summary>
    ''' Same pattern as PresenzaFattura, for fiscal receipts stored in the CampoA7/CampoA8 pair.
    ''' </summary>
    Public Function PresenzaRicevuta(ByVal NumScontrino As String) As Integer

        Dim ControlloSQL As String = "SELECT Count(*) FROM Table01 WHERE CampoA8='" & NumScontrino & "' And CampoA7<>''"
        Dim CmdSQL1 As New OleDb.OleDbCommand(ControlloSQL, objConnection)
        Dim DrSQL1 As OleDb.OleDbDataReader
        DrSQL1 = CmdSQL1.ExecuteReader
        DrSQL1.Read()
        If DrSQL1(0) > 0 Then
            DrSQL1.Close()
            ControlloSQL = "SELECT CampoA7 FROM Table01 WHERE CampoA8='" & NumScontrino & "' And CampoA7<>''"
            Dim CmdSQL As New OleDb.OleDbCommand(ControlloSQL, objConnection)
            Dim DrSQL As OleDb.OleDbDataReader
            DrSQL = CmdSQL.ExecuteReader
            DrSQL.Read()
            Dim ValoreRitorno As Integer = DrSQL(0)
            DrSQL.Close()
            Return ValoreRitorno
        End If
        DrSQL1.Close()
        Return 0
    End Function
    ''' <summary>
    ''' Same pattern on StoricoListaVendite, returning the ID of the till receipt with this number.
    ''' </summary>
    Public Function PresenzaScontrino(ByVal NumScontrino As String) As Integer

        Dim ControlloSQL As String = "SELECT Count(*) FROM StoricoListaVendite WHERE NumScontrino='" & NumScontrino & "'"
        Dim CmdSQL1 As New OleDb.OleDbCommand(ControlloSQL, objConnection)
        Dim DrSQL1 As OleDb.OleDbDataReader
        DrSQL1 = CmdSQL1.ExecuteReader
        DrSQL1.Read()
        If DrSQL1(0) > 0 Then
            DrSQL1.Close()
            ControlloSQL = "SELECT ID FROM StoricoListaVendite WHERE NumScontrino='" & NumScontrino & "'"
            Dim CmdSQL As New OleDb.OleDbCommand(ControlloSQL, objConnection)
            Dim DrSQL As OleDb.OleDbDataReader
            DrSQL = CmdSQL.ExecuteReader
            DrSQL.Read()
            Dim ValoreRitorno As Integer = DrSQL(0)
            DrSQL.Close()
            Return ValoreRitorno
        End If
        DrSQL1.Close()
        Return 0
    End Function
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Questa funzionalità sarà disponibile dal prossimo aggiornamento (6.1.50)" & vbCrLf & vbCrLf & _
            "Sarà necessario aggiornare il Framework alla verione 4.5" & vbCrLf & vbCrLf & _
             "Se si dispone di Windows XP, non essendo più supportato da Microsoft," & vbCrLf & _
            "si potrà aggiornare il Framework solo alla versione 4.0" & vbCrLf & "Alcune funzionalità non saranno disponibili.", MsgBoxStyle.Information, "Informazioni Prossimo Aggiornamento (6.1.50)")
    End Sub
    ''' <summary>
    ''' Clears the refund fields and the result ID, then reloads the list.
    ''' </summary>
    Private Sub Resetstart()
        'Alla Chiusura

        ResetSelezione()

        'svuoto i dati
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox28.Text = ""
        TextBox29.Text = ""
        TextBox30.Text = ""
        TextBox31.Text = ""
        TextBox32.Text = ""
        EsitoID = 0

        'Riempio Elenco
        RiempiLista()

    End Sub

#Region " Indicatore Invio "

    ''' <summary>
    ''' True when at least one send ("I") row exists for this document ID and type; refund rows do
    ''' not count. Leaves the connection closed.
    ''' </summary>
    Public Function DocumentoGiàInviato() As Boolean
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim CmdSQL As New OleDb.OleDbCommand("SELECT Count(*) FROM SistemaTSGestione WHERE TipoDiOperazione='I' AND IDDocumento=" & CLng(TextBox6.Text) & " AND TipoDocumento='" & TextBox2.Text.Replace("'", "''") & "'", objConnection)
        Dim DrSQL As OleDb.OleDbDataReader
        DrSQL = CmdSQL.ExecuteReader
        DrSQL.Read()
        Dim NumeroRecord As Integer = DrSQL.Item(0)
        DrSQL.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If NumeroRecord > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region


#Region " Avanzamento Bar "


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Questa funzionalità sarà disponibile dal prossimo aggiornamento (6.1.50)" & vbCrLf & vbCrLf & _
            "Sarà necessario aggiornare il Framework alla verione 4.5" & vbCrLf & vbCrLf & _
             "Se si dispone di Windows XP, non essendo più supportato da Microsoft," & vbCrLf & _
            "si potrà aggiornare il Framework solo alla versione 4.0" & vbCrLf & "Alcune funzionalità non saranno disponibili.", MsgBoxStyle.Information, "Informazioni Prossimo Aggiornamento (6.1.50)")
    End Sub


#End Region

End Class
