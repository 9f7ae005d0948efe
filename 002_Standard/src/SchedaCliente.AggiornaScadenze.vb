' Loads and saves the contact-lens parts of the client card for the client whose key is ID: the
' liquid record chosen in ComboBox16, the list of lens sheets, the count of LAC trials, and the
' reminder written to Scadenzario. Most methods share the form's objConnection and open it when it
' is closed. riempilentine and aggiornascadenze close it at the end of their normal path, while
' riepiliquido leaves it open. NumeroProveLAC works on its own local connection. Button6_Click
' drives the save: salvalentine, then aggiornascadenze, then an optional sync, then riempilentine
' reloads the lists.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class SchedaCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the first Table09 row whose Codice matches the chosen liquid type and whose CampoA1
    ''' equals the client ID as text. Its ID, CampoA2 and CampoA3 go into TextBox76, TextBox74 and
    ''' TextBox75, or the boxes are blanked when no row matches.
    ''' </summary>
    Private Sub riepiliquido()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Codice As String = "Liquido"


        ' "SOLUZIONE PER LAC " with its trailing space maps to "Liquido". The five other listed
        ' types use their own text, and any other text keeps the default "Liquido".
        Select Case ComboBox16.Text
            Case "SOLUZIONE PER LAC "
                Codice = "Liquido"
            Case "SOLUZIONE DISINFETTANTE"
                Codice = ComboBox16.Text
            Case "LIQUIDO CONSERVAZIONE"
                Codice = ComboBox16.Text
            Case "LIQUIDO DETERGENTE"
                Codice = ComboBox16.Text
            Case "LIQUIDO RISCIACQUANTE"
                Codice = ComboBox16.Text
            Case "ENZIMI"
                Codice = ComboBox16.Text
        End Select

        Dim strSQL As String
        Dim selCMD As Common.DbCommand
        Dim selDR As Common.DbDataReader

        ' Codice and ID are concatenated inside quotes, so CampoA1 is compared as text: for ID 42
        ' the condition reads CampoA1='42'.
        strSQL = "SELECT count(*) FROM Table09 WHERE Codice='" + Codice + "' AND CampoA1='" + ID.ToString + "'"
        selCMD = NuovoComando(objConnection, strSQL)
        selDR = selCMD.ExecuteReader()
        selDR.Read()

        Dim valore As Integer = selDR(0)


        selDR.Close()
        ' Counting first lets the empty case blank the three boxes, so values from a previously
        ' shown type do not stay on screen.
        If valore > 0 Then

            strSQL = "SELECT ID,CampoA2,CampoA3 FROM Table09 WHERE Codice='" + Codice + "' AND CampoA1='" + ID.ToString + "'"
            Dim selCMD1 = NuovoComando(objConnection, strSQL)
            Dim selDR1 As Common.DbDataReader = selCMD1.ExecuteReader()
            ' Only the first matching row is read, even when the count is above 1.
            selDR1.Read()
            TextBox76.Text = selDR1(0).ToString
            TextBox74.Text = selDR1(1).ToString
            TextBox75.Text = selDR1(2).ToString
            selDR1.Close()

        Else
            TextBox76.Text = ""
            TextBox74.Text = ""
            TextBox75.Text = ""

        End If


        ' Clears the flag that marks a new liquid entry as open.
        NuovaLiquidoAperta = 0

    End Sub


    ''' <summary>
    ''' Lists the client's LentineScheda rows ordered by Acquisto and then ID. ComboBox5 gets their
    ''' IDs and ComboBox6 the matching ordinals, so the same index means the same row in both.
    ''' </summary>
    Private Sub riempilentine()
        ComboBox5.Items.Clear()
        ComboBox6.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Try

            Dim strSQL As String
            Dim selCMD As Common.DbCommand
            Dim selDR As Common.DbDataReader

            strSQL = "SELECT count(*) FROM LentineScheda WHERE Cliente=" & ID & ""
            selCMD = NuovoComando(objConnection, strSQL)
            selDR = selCMD.ExecuteReader()
            selDR.Read()

            Dim valore As Integer = selDR(0)
            selDR.Close()

            If valore > 0 Then

                strSQL = "SELECT ID FROM LentineScheda WHERE Cliente=" & ID & " ORDER BY Acquisto,ID"
                Dim selCMD1 = NuovoComando(objConnection, strSQL)
                Dim selDR1 As Common.DbDataReader = selCMD1.ExecuteReader()

                Dim i As Integer
                ' Reads exactly the counted rows. For 3 rows ComboBox6 gets 1°, 2° and 3°, and
                ' index 2, the last by Acquisto, is selected.
                For i = 0 To valore - 1
                    selDR1.Read()
                    ComboBox5.Items.Add(selDR1(0).ToString)
                    ComboBox6.Items.Add((i + 1).ToString + "°")
                Next

                selDR1.Close()
                ComboBox6.Enabled = True
                Button6.Enabled = True
                ComboBox6.SelectedIndex = ComboBox5.Items.Count - 1
            Else
                ' With no rows, ComboBox6 and Button6 are disabled, so the save cannot be started
                ' from this part.
                ComboBox6.Enabled = False
                Button6.Enabled = False
            End If
        Catch ex As Exception

        End Try

        ' Runs after the Try whatever happened inside it, so the connection ends closed either
        ' way.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Sums the client's rows in ProvaLAC1 to ProvaLAC6 and shows the total on Button46. For 2 rows
    ''' in ProvaLAC1 and 1 in ProvaLAC4 the caption is "Prove LAC 3". The local objConnection hides
    ''' the form's field, so the shared connection is left as it was.
    ''' </summary>
    Friend Sub NumeroProveLAC()
        ' The LAC trials (ProveLAC) are kept in the Access file on both storages.
        Dim objConnection As Common.DbConnection = ConnessioneAccess()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim NumeroProve As Integer = 0

        Dim strSQL As String
        Dim selCMD1 As Common.DbCommand
        Dim selCMD2 As Common.DbCommand
        Dim selCMD3 As Common.DbCommand
        Dim selCMD4 As Common.DbCommand
        Dim selCMD5 As Common.DbCommand
        Dim selCMD6 As Common.DbCommand

        Dim selDR1 As Common.DbDataReader
        Dim selDR2 As Common.DbDataReader
        Dim selDR3 As Common.DbDataReader
        Dim selDR4 As Common.DbDataReader
        Dim selDR5 As Common.DbDataReader
        Dim selDR6 As Common.DbDataReader


        strSQL = "SELECT count(*) FROM ProvaLAC1 WHERE Cliente=" & ID & ""
        selCMD1 = NuovoComando(objConnection, strSQL)
        selDR1 = selCMD1.ExecuteReader()
        selDR1.Read()
        ' Each count is added through late-bound conversion of the reader value to Integer.
        NumeroProve += selDR1(0)
        selDR1.Close()

        strSQL = "SELECT count(*) FROM ProvaLAC2 WHERE Cliente=" & ID & ""
        selCMD2 = NuovoComando(objConnection, strSQL)
        selDR2 = selCMD2.ExecuteReader()
        selDR2.Read()
        NumeroProve += selDR2(0)
        selDR2.Close()

        strSQL = "SELECT count(*) FROM ProvaLAC3 WHERE Cliente=" & ID & ""
        selCMD3 = NuovoComando(objConnection, strSQL)
        selDR3 = selCMD3.ExecuteReader()
        selDR3.Read()
        NumeroProve += selDR3(0)
        selDR3.Close()

        strSQL = "SELECT count(*) FROM ProvaLAC4 WHERE Cliente=" & ID & ""
        selCMD4 = NuovoComando(objConnection, strSQL)
        selDR4 = selCMD4.ExecuteReader()
        selDR4.Read()
        NumeroProve += selDR4(0)
        selDR4.Close()

        strSQL = "SELECT count(*) FROM ProvaLAC5 WHERE Cliente=" & ID & ""
        selCMD5 = NuovoComando(objConnection, strSQL)
        selDR5 = selCMD5.ExecuteReader()
        selDR5.Read()
        NumeroProve += selDR5(0)
        selDR5.Close()

        strSQL = "SELECT count(*) FROM ProvaLAC6 WHERE Cliente=" & ID & ""
        selCMD6 = NuovoComando(objConnection, strSQL)
        selDR6 = selCMD6.ExecuteReader()
        selDR6.Read()
        NumeroProve += selDR6(0)
        selDR6.Close()

        Button46.Text = "Prove LAC " & NumeroProve

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' The schedule is written after salvalentine and before riempilentine reloads the lists. The
    ''' sync runs only when the status label reads exactly "Rete On Line ON".
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Principale.Audio("Modifica")
        Call salvalentine()
        Call aggiornascadenze()
        If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then
            'PER PALMARE
            Call SincronizzaAOL.ModClienteAOL(ID)
        End If


        Call riempilentine()

        ' Clears the flag that marks a new lens sheet as open.
        NuovaLACAperta = 0
    End Sub

    Private Sub aggiornascadenze()
        ' Any runtime error jumps to Errori and skips the remaining inserts, updates and closes.
        ' The label is also reached after a normal run.
        On Error GoTo Errori

        'PER AGGIORNARE O INSERIRE LO STESSO LA SCADENZA DALLA SCHEDA CLIENTE ALLA TABELLA
        Dim NomeOperatore As String

        Dim DA As OleDbDataAdapter
        Dim selCMD As Common.DbCommand
        Dim DR As Common.DbDataReader
        Dim strSQL As String
        Dim comando As Common.DbCommand

        ' DataApp, from DateTimePicker2, fills Datainserimento, and DataAppIns, from
        ' DateTimePicker3, fills Data. The parameters bind by position, not by name.
        Dim DataApp As Date = DateTimePicker2.Value.Date


        Dim OraStr As Object
        ' Only the hour goes into Orario, unquoted, so a save at 09:40 stores 9.
        OraStr = Now.Hour.ToString


        Dim DataAppIns As Date = DateTimePicker3.Value.Date

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim esiste As Integer
        ' The reminder is keyed by the LAC value in TextBox50. When no row has it, a new row is
        ' inserted; otherwise every row with that LAC is rewritten.
        strSQL = "SELECT count(*) FROM Scadenzario WHERE LAC=?"
        selCMD = NuovoComando(objConnection, strSQL)
        selCMD.Parameters.AddWithValue("?", TextBox50.Text)
        DR = selCMD.ExecuteReader()
        DR.Read()
        esiste = DR(0)
        DR.Close()

        If esiste = 0 Then

            'Inserisco la scadenza lentine nell'agenda scadenzario
            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            TextBox2.Text = TextBox2.Text.Replace("'", "''")
            Dim CampoS2 As String = Principale.TextBox6.Text.Replace("'", "''")

            ' Quotes in the concatenated texts are doubled so they survive inside the SQL literal,
            ' for example dell'occhio becomes dell''occhio. The doubling is written into TextBox1
            ' and TextBox2 themselves, so both are set back after execution.
            strSQL = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Cliente,LAC) VALUES (?" & _
                "," & OraStr & ",'" & CampoS2 & "','Ricontatto','" & TextBox5.Text.Replace("'", "''") & "','(Scadenza L.A.C.)','','','',?,'" & TextBox1.Text & " " & TextBox2.Text & "','Vendita','" & TextBox6.Text.Replace("'", "''") & "'," & ID & ",?)"

            comando = NuovoComando(objConnection, strSQL)
            ' The three values follow the order of the ? marks in the statement: Data, then
            ' Datainserimento, then LAC.
            comando.Parameters.AddWithValue("?", DataAppIns)
            comando.Parameters.AddWithValue("?", DataApp)
            comando.Parameters.AddWithValue("?", TextBox50.Text)
            DA = comando.ExecuteScalar

            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            TextBox2.Text = TextBox2.Text.Replace("''", "'")

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            'OPERAZIONE DI LOG
            NomeOperatore = Principale.TextBox6.Text
            NomeOperatore = NomeOperatore.Replace("'", "''")
            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            TextBox2.Text = TextBox2.Text.Replace("'", "''")
            TextBox3.Text = TextBox3.Text.Replace("'", "''")

            ' Hour and minute are joined without padding, so a save at 09:05 is logged as 9:5. The
            ' time after "Ore:" is always the hour followed by :00.
            strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,'" & Now.Hour & ":" & Now.Minute & "','Inserita la scadenza lentine : " & TextBox1.Text & " " & TextBox2.Text & " Del " & DateTimePicker3.Value.Date & " Ore:" & Now.Hour.ToString & ":00 ','" & NomeOperatore & "');"
            comando = NuovoComando(objConnection, strSQL)
            comando.Parameters.AddWithValue("?", Now.Date)
            DA = comando.ExecuteScalar

            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            TextBox2.Text = TextBox2.Text.Replace("''", "'")
            TextBox3.Text = TextBox3.Text.Replace("''", "'")


            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        Else

            'MODIFICA LA SCADENZA ESISTENTE

            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            TextBox2.Text = TextBox2.Text.Replace("'", "''")
            Dim CampoS2 As String = Principale.TextBox6.Text.Replace("'", "''")

            ' The update sets the same fields as the insert except Orario, which keeps its stored
            ' hour.
            strSQL = "UPDATE Scadenzario SET Data=?,Campo1='" & CampoS2 & "',"
            strSQL = strSQL & "Campo2='Ricontatto',Campo3='" & TextBox5.Text.Replace("'", "''") & "',Nota1='(Scadenza L.A.C.)',Nota2='',Nota3='',Nota4=''," & _
                "Datainserimento=?,Campo4='" & TextBox1.Text & " " & TextBox2.Text & "',Campo5='Vendita',Campo6='" & TextBox6.Text.Replace("'", "''") & "',Cliente=" & ID & ""
            ' The last parameter binds this WHERE, after Data and Datainserimento.
            strSQL = strSQL + " WHERE LAC=?"
            comando = NuovoComando(objConnection, strSQL)
            comando.Parameters.AddWithValue("?", DataAppIns)
            comando.Parameters.AddWithValue("?", DataApp)
            comando.Parameters.AddWithValue("?", TextBox50.Text)
            DA = comando.ExecuteScalar

            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            TextBox2.Text = TextBox2.Text.Replace("''", "'")

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            'OPERAZIONE DI LOG
            NomeOperatore = Principale.TextBox6.Text
            NomeOperatore = NomeOperatore.Replace("'", "''")
            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            TextBox2.Text = TextBox2.Text.Replace("'", "''")
            TextBox3.Text = TextBox3.Text.Replace("'", "''")

            strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,'" & Now.Hour & ":" & Now.Minute & "','Modificata la scadenza lentine : " & TextBox1.Text & " " & TextBox2.Text & " Del " & DateTimePicker3.Value.Date & " Ore:" & Now.Hour.ToString & ":00 ','" & NomeOperatore & "');"
            comando = NuovoComando(objConnection, strSQL)
            comando.Parameters.AddWithValue("?", Now.Date)
            DA = comando.ExecuteScalar

            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            TextBox2.Text = TextBox2.Text.Replace("''", "'")
            TextBox3.Text = TextBox3.Text.Replace("''", "'")

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If


        End If

' Err.Number is 0 after a normal run, so the report below runs only when an error caused the jump.
Errori:
        ' ----------------------------------------------
        'PER ERRORI GENERICI di cui non si conosce il tipo
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")

            ' The error is appended to Error.log in the program's startup folder.
            ' File.AppendAllText creates the file when it is absent. The date is written as
            ' day/month/year without zero padding.
            Dim NomeFileErrore As String = Application.StartupPath + "\Error.log"

            File.AppendAllText(NomeFileErrore, Now.Day.ToString + "/" + Now.Month.ToString + "/" + Now.Year.ToString + " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Erl) + " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description + vbCrLf)

        End If
        '--------------------------------------

    End Sub


End Class
