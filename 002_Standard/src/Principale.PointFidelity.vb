Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Net
Imports System.Threading
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.SqlClient
Imports System.Environment
Imports System.Text
Imports System.IO
Imports System.IO.Compression
Imports System.ComponentModel

Partial Public Class Principale
    Inherits System.Windows.Forms.Form


#Region " Funzione Aggiornamento DB locale con i dati presenti sul DB Online "
    Private Sub iLoadPointFidelity() 'Carica i valori impostati per i punti fidelty
        'Definisco la riga di comando per Attivare il DB
        Dim Conn As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text _
                                        & ";Database=" & TextBoxiDatabase.Text _
                                        & ";User=" & TextBoxiUser.Text _
                                        & ";Password=" & TextBoxiPassword.Text _
                                        & ";Connect Timeout=30;")
        Try

            'Controllo se la Connessione è chiusa..
            If Conn.State = ConnectionState.Closed Then
                'Allora la Apro
                Conn.Open()
            End If

            Dim sito
            'Setto la Query che legge il valore
            sito = ("SELECT Valore FROM SetPointFidelity WHERE Tipo='GOLD'")
            'Setto il Comando definendo sito e il DB in cui Operare
            Dim comando As New MySqlCommand(sito, Conn)
            'Attivo il lettore dei dati che deve leggere il numero
            Dim Lettore As MySqlDataReader = comando.ExecuteReader()

            Lettore.Read() 'Leggo il primo Record 
            TextBoxGOLD.Text = Lettore.Item(0).ToString 'Metto il Dato letto nella Textbox

            Lettore.Close() 'Chiudo la Lettura dei Dati

            'Setto la Query che legge il valore
            sito = ("SELECT Valore FROM SetPointFidelity WHERE Tipo='SILVER'")
            'Setto il Comando definendo sito e il DB in cui Operare
            Dim comando1 As New MySqlCommand(sito, Conn)
            'Attivo il lettore dei dati che deve leggere il numero
            Dim Lettore1 As MySqlDataReader = comando1.ExecuteReader()

            Lettore1.Read() 'Leggo il primo Record 
            TextBoxSILVER.Text = Lettore1.Item(0).ToString 'Metto il Dato letto nella Textbox

            Lettore1.Close() 'Chiudo la Lettura dei Dati

            'Setto la Query che legge il valore
            sito = ("SELECT Valore FROM SetPointFidelity WHERE Tipo='IVORY'")
            'Setto il Comando definendo sito e il DB in cui Operare
            Dim comando2 As New MySqlCommand(sito, Conn)
            'Attivo il lettore dei dati che deve leggere il numero
            Dim Lettore2 As MySqlDataReader = comando2.ExecuteReader()

            Lettore2.Read() 'Leggo il primo Record 
            TextBoxIVORY.Text = Lettore2.Item(0).ToString 'Metto il Dato letto nella Textbox

            Lettore2.Close() 'Chiudo la Lettura dei Dati

            'Setto la Query che legge il valore
            sito = ("SELECT Valore FROM SetPointFidelity WHERE Tipo='STAR'")
            'Setto il Comando definendo sito e il DB in cui Operare
            Dim comando3 As New MySqlCommand(sito, Conn)
            'Attivo il lettore dei dati che deve leggere il numero
            Dim Lettore3 As MySqlDataReader = comando3.ExecuteReader()

            Lettore3.Read() 'Leggo il primo Record 
            TextBoxSTAR.Text = Lettore3.Item(0).ToString 'Metto il Dato letto nella Textbox

            Lettore3.Close() 'Chiudo la Lettura dei Dati

        Finally
            'Controllo se la Connessione è aperta..
            If Conn.State = ConnectionState.Open Then
                'Allora la Chiudo
                Conn.Close()
            End If
        End Try
    End Sub
    Private Sub LoadPointFidelity() 'Carica i valori impostati per i punti fidelty
        If objConnection.State = ConnectionState.Closed Then objConnection.Open() ' Open the Data Connection

        Dim sito
        sito = ("SELECT Valore FROM SetPointFidelity WHERE Tipo='GOLD'")

        Dim comando As New OleDbCommand(sito, objConnection)
        Dim Lettore As OleDbDataReader = comando.ExecuteReader()
        Lettore.Read()
        TextBoxGOLD.Text = Lettore.Item(0).ToString
        Lettore.Close()

        sito = ("SELECT Valore FROM SetPointFidelity WHERE Tipo='SILVER'")
        Dim comando1 As New OleDbCommand(sito, objConnection)
        Dim Lettore1 As OleDbDataReader = comando1.ExecuteReader()
        Lettore1.Read()
        TextBoxSILVER.Text = Lettore1.Item(0).ToString
        Lettore1.Close()

        sito = ("SELECT Valore FROM SetPointFidelity WHERE Tipo='IVORY'")
        Dim comando2 As New OleDbCommand(sito, objConnection)
        Dim Lettore2 As OleDbDataReader = comando2.ExecuteReader()
        Lettore2.Read()
        TextBoxIVORY.Text = Lettore2.Item(0).ToString
        Lettore2.Close()

        sito = ("SELECT Valore FROM SetPointFidelity WHERE Tipo='STAR'")
        Dim comando3 As New OleDbCommand(sito, objConnection)
        Dim Lettore3 As OleDbDataReader = comando3.ExecuteReader()
        Lettore3.Read()
        TextBoxSTAR.Text = Lettore3.Item(0).ToString
        Lettore3.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close() ' close the data connection
    End Sub
    Private Sub ImpostaIva()
        Dim connessioneUni As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
           "Data Source=" & TextBox5.Text _
            & ";Persist Security Info=False") 'Definisco l'Origine dei dati
        If connessioneUni.State = ConnectionState.Closed Then
            'Allora la Apro
            connessioneUni.Open()
        End If
        Dim iva = "SELECT * FROM OpzioniIva WHERE ID=0" 'Query che legge le aliquote IVA
        Dim comandoNV As New OleDbCommand(iva, connessioneUni)
        'Attivo il lettore dei dati che deve leggere i dati
        Dim lettoreDB As OleDbDataReader = comandoNV.ExecuteReader()

        lettoreDB.Read() 'Leggo il primo Record 
        IVA1.Text = lettoreDB.Item(1).ToString 'Metto il Dato letto nella TextBox
        IVA2.Text = lettoreDB.Item(2).ToString 'Metto il Dato letto nella TextBox
        IVA3.Text = lettoreDB.Item(3).ToString 'Metto il Dato letto nella TextBox
        IVA4.Text = lettoreDB.Item(4).ToString 'Metto il Dato letto nella TextBox
        lettoreDB.Close()
        'Controllo se la Connessione è aperta..
        If connessioneUni.State = ConnectionState.Open Then
            'Allora la Chiudo
            connessioneUni.Close()
        End If
    End Sub

#End Region
#Region " Controllo CAP e Richiesta Aggiornamento da Remoto "
    Private Sub AggiornamentoPerCAP()
        Dim dbUbicazione = Application.StartupPath & "\DBCAP.mdb"
        If Not System.IO.File.Exists(dbUbicazione) Then
            ConnessioneInternet()

            If Connessione And (StatoInternet And &H7) <> 0 Then
                If Not BackgroundWorker8.IsBusy Then
                    BackgroundWorker8.RunWorkerAsync()
                End If
            End If
        End If

    End Sub
#End Region
#Region " Controllo numeroV e Note importanti da Remoto "
    Private Sub CercaAGGxAGG()
        Dim url As [String] = "http://www.software-updates.example/public/Software/Vagg.txt"
        Dim Versione As New WebClient
        Try
            Dim arr As Byte() = Versione.DownloadData(New Uri(url))
            Dim Contenuto As String = Encoding.ASCII.GetString(arr)
            Dim s As String() = (New String() {vbCr & vbLf}) ' Specifichiamo la stringa Divisiore , 1 in totale
            Dim split As String() = Contenuto.Split(s, StringSplitOptions.RemoveEmptyEntries)

            If NumeroVagg < Int(split(0).ToString) Then
                ConnessioneInternet()
                If Connessione And (StatoInternet And &H7) <> 0 Then
                    If Not BackgroundWorker1.IsBusy Then
                        BackgroundWorker1.RunWorkerAsync()
                        MODVaggDB(Int(split(0).ToString)) 'Aggiornare NumeroVagg in database
                    End If
                Else
                    MsgBox("ATTENZIONE!!!" & vbCr & _
                           "Impossibile trovare il file Aggiornamenti" & vbCr & _
                           "La funzione Aggiornamento sarà inattiva." & vbCr & vbCr & _
                           "Per risolvere il problema collegare i pc ad internet e riavviare il software." & vbCr & _
                           "oppure contattare il fornitore al numero 0123/456789", MsgBoxStyle.Critical) 'Informazione
                    AggiornamentoSoftwareToolStripMenuItem.Enabled = False
                End If

            End If


        Catch ex As Exception
        End Try

    End Sub
    Private Sub CercaAGG()
        Dim url As [String] = "http://www.software-updates.example/public/Software/CyraTro/V.txt"
        Dim Versione As New WebClient
        Try
            Dim arr As Byte() = Versione.DownloadData(New Uri(url))
            Dim Contenuto As String = Encoding.ASCII.GetString(arr)
            Dim s As String() = (New String() {vbCr & vbLf}) ' Specifichiamo la stringa Divisiore , 1 in totale
            Dim split As String() = Contenuto.Split(s, StringSplitOptions.RemoveEmptyEntries)
            If NumeroV < Int(split(0).ToString) Then
                'Avviso per aggiornamento disponibile
                If MsgBox("State utilizzando la versione " & (6 + NumeroV.ToString.Substring(1, 3)) & "." & NumeroV.ToString.Substring(4, 1) & "." _
                          & NumeroV.ToString.Substring(5, 2) & " " & vbCrLf & _
               "E' disponibile l'aggiornamento alla versione " & (6 + split(0).Substring(1, 3)) & "." & split(0).Substring(4, 1) & "." & _
               split(0).Substring(5, 2) & " " & vbCrLf & _
               "Si desidera aggiornare il software ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    AutoAGG()
                End If

            End If
        Catch ex As Exception
        End Try
        Dim verag = (6 + NumeroV.ToString.Substring(1, 3)) & "." & NumeroV.ToString.Substring(4, 1) & "." _
                         & NumeroV.ToString.Substring(5, 2)
        ToolStripStatusLabel4.Text = " (V. " & verag & ")"
    End Sub
    Private Sub AutoAGG()
        If Not System.IO.File.Exists(Application.StartupPath & "/LorviTia.exe") Then
            MsgBox("Il supporto per l'aggiornamento automatico non è stato installato.")
            Exit Sub
        End If

        Dim Success
        Dim CommandString As String

        'CREO BACKUP ANNUALE CON I DATI DELL'ANNO 
        Dim OggiAnnoData = Application.StartupPath & "\AutoBackup\" & (Today.Year - 1).ToString & Today.Month.ToString & ".mdb"
        If System.IO.File.Exists(OggiAnnoData) Then
            'Cancella il File dell'anno precedente
            System.IO.File.Delete(Application.StartupPath & "\AutoBackup\" & (Today.Year - 1).ToString & Today.Month.ToString & ".mdb")
        End If

        'Salvare il Backup dell'anno con data 
        Dim OggiData = Application.StartupPath & "\AutoBackup\" & (Today.Year).ToString & Today.Month.ToString & ".mdb"
        If System.IO.File.Exists(OggiData) Then
        Else
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")
            Dim StrPercorsoDB As String = TextBox5.Text
            System.IO.File.Copy(StrPercorsoDB, Application.StartupPath & "\AutoBackup\" & (Today.Year).ToString & Today.Month.ToString & ".mdb", True)
            OneSave = 1
        End If


        Try
            CommandString = Application.StartupPath & "/LorviTia.exe"
            Success = Shell(CommandString, AppWinStyle.NormalFocus)
        Catch ex As Exception
            Process.Start(Application.StartupPath & "/LorviTia.exe", "open")
        End Try

        StoAggiornando = 1

        Me.Close()
    End Sub
#End Region
#Region " Controllo Accesso Simultaneo dati effetuato da due pc "
    Private Sub ControlloNumeroV()
        'Controllo se la Connessione è chiusa..
        If objConnection.State = ConnectionState.Closed Then
            'Allora la Apro
            objConnection.Open()
        End If
        Dim sito
        'Setto la Query che conta i record
        sito = ("SELECT count(*) FROM TABNumeroV")

        'Setto il Comando definendo sito e il DB in cui Operare
        Dim comandoNV As New OleDbCommand(sito, objConnection)
        'Attivo il lettore dei dati che deve leggere il numero
        Dim LettoreNV As OleDbDataReader = comandoNV.ExecuteReader()
        LettoreNV.Read() 'Leggo il primo Record 
        Dim RispostaNV = LettoreNV(0) 'Metto il Dato letto in RispostaNV

        LettoreNV.Close() 'Chiudo la Lettura dei Dati

        If RispostaNV = 0 Then
            sito = "INSERT INTO TABNumeroV (ID,NumeroV ) VALUES (0," & NumeroV & ")"
            Dim comando As New System.Data.OleDb.OleDbCommand(sito, objConnection)
            Dim result = comando.ExecuteScalar()

        Else

            sito = "SELECT NumeroV FROM TABNumeroV WHERE ID=0"
            Dim comando As New System.Data.OleDb.OleDbCommand(sito, objConnection)
            Dim lettore As System.Data.OleDb.OleDbDataReader = comando.ExecuteReader()

            lettore.Read()
            Dim NV = lettore.Item(0)
            lettore.Close()
            If NV > NumeroV Then
                If MsgBox("Si sta utilizzando più postazioni del software CyraTro collegate tra loro?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    If MsgBox("ATTENZIONE!!!" & vbCr & _
                              "Si consiglia di aggiornare la versione del software prima di continuare." & vbCr & vbCr & _
                              "Aggiornare automaticamente ora?", MsgBoxStyle.YesNo, "Sincronizzazione Aggionramenti per uso di rete") = MsgBoxResult.Yes Then
                        UscitaRapida = 1
                        AutoAGG()
                        UscitaRapida = 0

                    End If
                Else

                    sito = "UPDATE TABNumeroV SET NumeroV=" & NumeroV & " WHERE ID=0"

                    Dim comando2 As New System.Data.OleDb.OleDbCommand(sito, objConnection)
                    Dim result2 = comando2.ExecuteScalar()
                End If


            ElseIf NV < NumeroV Then
                sito = "UPDATE TABNumeroV SET NumeroV=" & NumeroV & " WHERE ID=0"

                Dim comando3 As New System.Data.OleDb.OleDbCommand(sito, objConnection)
                Dim result3 = comando3.ExecuteScalar()
            End If

        End If

        If objConnection.State = ConnectionState.Open Then
            'Allora la Chiudo
            objConnection.Close()
        End If
    End Sub
#End Region
#Region " Controllo Allarmi da Inserire in Sospesi "
    Private Sub ControlloAllarm()
        On Error GoTo fineprocedura
        Dim rowAl
        Dim StringaConnessione = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False"

        Dim connessioneDB As New OleDb.OleDbConnection(StringaConnessione)
        If connessioneDB.State = ConnectionState.Closed Then
            'Se è chiusa la apro
            connessioneDB.Open()
        End If

        Dim query As String
        Dim filtro As String

        Dim comando As OleDb.OleDbCommand
        Dim lettoreDB As OleDb.OleDbDataReader

        ' ------ CONTROLLO GLI ALLARMI con 1 DAY

        Dim giornoDopoData = "Data1<#" & (Date.Today.AddDays(1).Month) & "/" & (Date.Today.AddDays(1).Day) & "/" _
                        & Date.Today.AddDays(1).Year & "#"
        Dim giornoDopoOra = "Ora1<" & DateTime.Now.AddHours(1).Hour
        Dim giornoDopoMinute = "Min1<" & DateTime.Now.AddMinutes(1).Minute

        Dim giornoDopoOraMinute = "(Min1+(Ora1*60))<" & (Int(DateTime.Now.Minute) + 1 + (Int(DateTime.Now.Hour)) * 60)
        Dim giornoOggiData = "Data1<#" & Date.Today.Month & "/" & Date.Today.Day & "/" & Date.Today.Year & "#"

        rowAl = "SELECT count(*) FROM Allarme WHERE (OK=1 AND ((" & giornoOggiData & ") OR (" & giornoDopoData & " AND " & giornoDopoOraMinute & ")))"
        comando = New OleDb.OleDbCommand(rowAl, connessioneDB)
        lettoreDB = comando.ExecuteReader()
        lettoreDB.Read()

        If lettoreDB(0) > 0 Then
            'Avviso di allarmi passati.... il software però non era attivo
            MsgBox("ATTENZIONE!!!" & vbCr & _
                  "Ci sono degli allarmi che sono scaduti mentre il software non era attivo!", MsgBoxStyle.Information)
            Allarm.MdiParent = Me
            Allarm.Show()

        End If
        lettoreDB.Close()

        'Allarmi scaduti > allarme puntuale o giorno prima di 1 is > filtro data 1 
        Dim giornoPrimaData = "Data1>#" & (Date.Today.AddDays(-1).Month) & "/" & (Date.Today.AddDays(-1).Day) & "/" _
                        & Date.Today.AddDays(-1).Year & "#"
        Dim giornoPrimaOra = "Ora1>" & DateTime.Now.AddHours(-1).Hour
        Dim giornoPrimaMinute = "Min1>" & DateTime.Now.AddMinutes(-1).Minute

        Dim giornoPrimaOraMinute = "(Min1+(Ora1*60))>" & (Int(DateTime.Now.AddMinutes(-1).Minute) + (Int(DateTime.Now.Hour)) * 60)

        Dim giornoPrimaDataAnno = "Data1>#" & (Date.Today.Month) & "/" & (Date.Today.Day) & "/" _
                       & Date.Today.Year & "#"


        rowAl = "SELECT count(*) FROM Allarme WHERE ((OK=1 AND ((" & giornoOggiData & ") OR (" & giornoDopoData & " AND " & giornoDopoOraMinute & "))) OR " & giornoPrimaDataAnno & " )"
        comando = New OleDb.OleDbCommand(rowAl, connessioneDB)
        lettoreDB = comando.ExecuteReader()
        lettoreDB.Read()

        If lettoreDB(0) > 0 Then
            'Avviso di allarmi passati

            AllarmToolStripMenuItem.Image = ArcImg.PictureBox11.Image
            Timer2.Interval = 1000
            Timer2.Start()

        Else
            AllarmToolStripMenuItem.Image = ArcImg.PictureBox10.Image
            Timer2.Stop()
        End If
        lettoreDB.Close()

        If connessioneDB.State = ConnectionState.Open Then
            'Se è aperta la chiudo
            connessioneDB.Close()
        End If

fineprocedura:
        If lettoreDB IsNot Nothing AndAlso Not lettoreDB.IsClosed Then lettoreDB.Close()
        If connessioneDB IsNot Nothing AndAlso connessioneDB.State = ConnectionState.Open Then connessioneDB.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                    "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Percorso As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(Percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & _
                                        " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & _
                                        "Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If


        Exit Sub
    End Sub
#End Region
#Region " Controllo Aggiornamenti per il Software di Aggiornamento "
    Private Sub AggiornamentoPerAggiornamenti()
        If Not System.IO.File.Exists(Application.StartupPath & "\LorviTia.exe") Or Not System.IO.File.Exists(Application.StartupPath & "\LorviTia4.txt") Then
            ConnessioneInternet()

            If Connessione And (StatoInternet And &H7) <> 0 Then
                If Not BackgroundWorker2.IsBusy Then
                    BackgroundWorker2.RunWorkerAsync()
                End If
            Else
                MsgBox("ATTENZIONE!!!" & vbCr & _
                       "Impossibile trovare il file Aggiornamenti" & vbCr & _
                       "La funzione Aggiornamento sarà inattiva." & vbCr & vbCr & _
                       "Per risolvere il problema collegare i pc ad internet e riavviare il software." & vbCr & _
                       "oppure contattare il fornitore al numero 0123/456789", MsgBoxStyle.Critical) 'Informazione
                AggiornamentoSoftwareToolStripMenuItem.Enabled = False
            End If
        Else
            AggiornamentoSoftwareToolStripMenuItem.Enabled = True
        End If

    End Sub
#End Region
    Private Sub InviaEmailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InviaEmailToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then

            If TextBoxiAnagrafica.Text = "0" Then
                ScriviMailM.MdiParent = Me
                ScriviMailM.Show()
            Else
                zScriviMailM.MdiParent = Me
                zScriviMailM.Show()
            End If

        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    Private Sub SfogliaListiniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SfogliaListiniToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            SfogliaListini.MdiParent = Me
            SfogliaListini.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub EsportaToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EsportaToolStripMenuItem.EnabledChanged
        If EsportaToolStripMenuItem.Enabled = True Then
            IMPORT1 = 0
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        If TextBox4.Text = "FCSK" Then
            Button1.Visible = True
        Else
            Button1.Visible = False
        End If

    End Sub

End Class
