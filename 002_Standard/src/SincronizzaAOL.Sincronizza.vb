' Copies this shop's records from the local OleDb database (objConnection) to the shared MySQL
' database (objConnection2), where each local table has an online twin named after it with "OL"
' and IDRete appended. sincronizza checks the Internet state and starts BackgroundWorker1. Its
' DoWork prepares the online tables, then azzeraOnLine deletes the rows tagged with NomeLocale,
' then RiempiOnLine inserts every local row again. Online IDs created during the refill are kept
' in the IDCliente, IDOcchiali and IDMontature arrays, so tables that refer to clients or frames
' must be copied after them. The count functions each run one COUNT(*) query on the local
' database.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Security.Cryptography.DESCryptoServiceProvider
Imports MySql.Data.MySqlClient
Imports System.Net

Partial Public Class SincronizzaAOL
    Inherits System.Windows.Forms.Form


    Private Sub SincronizzaAOL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub SincronizzaAOL_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub


    'estrazione numero lenti DX nel DataBase
    Function numerolenteDX()
        ' COUNT(*) always returns one row, so an empty table gives 0. The function has no As
        ' clause, so the Integer comes back boxed as Object.
        Dim TotLenti As Integer = 0

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        ' The connection is closed again at the end whatever its state was on entry, so a caller
        ' that had objConnection open will find it closed afterwards.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSql As String = "SELECT Count(*) FROM LentiOcchialiDX"
        objCommand = New OleDbCommand(sSql, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        TotLenti = objReader(0)
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Return TotLenti
    End Function

    'estrazione numero lenti SX nel DataBase
    Function numerolenteSX()
        ' Same open, count and close steps as numerolenteDX, for the left lenses.
        Dim TotLenti As Integer = 0

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSql As String = "SELECT Count(*) FROM LentiOcchialiSX"
        objCommand = New OleDbCommand(sSql, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        TotLenti = objReader(0)
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Return TotLenti
    End Function

    'estrazione numero clienti nel DataBase
    Function numeroclienti()
        ' Same steps, counting the rows of Anagrafica; TotLenti holds the client count here.
        Dim TotLenti As Integer = 0

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSql As String = "SELECT Count(*) FROM Anagrafica"
        objCommand = New OleDbCommand(sSql, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        TotLenti = objReader(0)
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Return TotLenti
    End Function

    'estrazione numero montature nel DataBase
    Function numeromontature()
        ' Same steps, for Montature.
        Dim TotLenti As Integer = 0

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSql As String = "SELECT Count(*) FROM Montature"
        objCommand = New OleDbCommand(sSql, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        TotLenti = objReader(0)
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Return TotLenti
    End Function

    'estrazione numero occhiali nel DataBase
    Function numeroocchiali()
        ' Same steps, for Occhiali.
        Dim TotLenti As Integer = 0

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSql As String = "SELECT Count(*) FROM Occhiali"
        objCommand = New OleDbCommand(sSql, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        TotLenti = objReader(0)
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Return TotLenti
    End Function


    Private Sub ConnessioneInternet()
        Dim Stato As Integer
        ' InternetGetConnectedState fills Stato with connection flag bits and returns whether a
        ' connection exists. Both are stored in fields so sincronizza can test them.
        Connessione = InternetGetConnectedState(Stato, 0)
        StatoInternet = Stato
    End Sub


    Private Sub sincronizza()
        ' RunWorkerAsync throws InvalidOperationException on a worker that is already running, so
        ' a second request only shows a message.
        If Me.BackgroundWorker1.IsBusy <> True Then
            ConnessioneInternet()
            ' Sync starts only when Principale.TextBoxInternetCheck holds "1", the API call
            ' returned True and the reported state has a modem, LAN or proxy flag. Any other
            ' state counts as offline and closes the form. VB "And" evaluates every operand, so
            ' all three tests always run.
            If Principale.TextBoxInternetCheck.Text = "1" And Connessione = True And (StatoInternet And &H7) <> 0 Then
                ' Start the asynchronous operation.
                MsgBox("Sincronizzazione Avviata")
                Me.BackgroundWorker1.RunWorkerAsync()
            Else
                MsgBox("Nessuna connessione Internet!", MsgBoxStyle.Critical)
                ' When there is no usable connection the form closes without starting any work.
                Me.Close()
            End If
        Else
            MsgBox("Il processo di Sincronizzaizone è in esecuzione.", MsgBoxStyle.Information)
        End If
    End Sub




    Private Sub azzeraOnLine()
        ' Deletion order matches the table list in DoWork. ProgressBar2 is set to fixed values
        ' that reach 100, which is the bar's default Maximum.
        AzzeraTabellaOnLine("Anagrafica")
        AzzeraTabellaOnLine("Scheda21Punti")
        ProgressBar2.Value = 10
        AzzeraTabellaOnLine("ProvaLAC1")
        AzzeraTabellaOnLine("ProvaLAC2")
        AzzeraTabellaOnLine("ProvaLAC3")
        AzzeraTabellaOnLine("ProvaLAC4")
        AzzeraTabellaOnLine("ProvaLAC5")
        AzzeraTabellaOnLine("ProvaLAC6")
        ProgressBar2.Value = 20
        AzzeraTabellaOnLine("LentineScheda")
        ProgressBar2.Value = 30
        AzzeraTabellaOnLine("Visite")
        ProgressBar2.Value = 40
        AzzeraTabellaOnLine("Occhiali")
        AzzeraTabellaOnLine("Montature")
        AzzeraTabellaOnLine("LentiOcchialiDX")
        AzzeraTabellaOnLine("LentiOcchialiSX")
        ProgressBar2.Value = 50
        AzzeraTabellaOnLine("DettaglioMontatura")
        AzzeraTabellaOnLine("DettaglioLenteDX")
        AzzeraTabellaOnLine("DettaglioLenteSX")
        ProgressBar2.Value = 60
        AzzeraTabellaOnLine("Privacy")
        ProgressBar2.Value = 70
        AzzeraTabellaOnLine("TessereFidelity")
        ProgressBar2.Value = 100
    End Sub

    Private Sub AzzeraTabellaOnLine(ByVal NomeTabella As String)
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If
        Dim sSql
        ' The backtick-quoted name is built from the local name; for example, "Visite" with IDRete
        ' 5 becomes `VisiteOL5`. Only rows whose NomeLocale is this shop's are deleted, so other
        ' shops' rows in the same table stay.
        sSql = "DELETE FROM `" & NomeTabella & "OL" & IDRete & "` WHERE `NomeLocale`=@NomeLocale"

        Dim objCmd As MySqlCommand
        objCmd = New MySqlCommand(sSql, objConnection2)
        objCmd.Parameters.AddWithValue("@NomeLocale", NomeLocale)
        Dim sda As MySqlDataAdapter
        sda = objCmd.ExecuteScalar()
        ' Each call opens and closes objConnection2, so the 19 deletions in azzeraOnLine make 19
        ' separate round trips.
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
    End Sub

    Private Sub RiempiOnLine()
        ' Anagrafica goes first so IDCliente is filled before any table with a Cliente column is
        ' copied. Montature precedes Occhiali and DettaglioMontatura for the same reason with
        ' IDMontature. ProgressBar7 tracks only the ProvaLAC steps.
        sincronizzaAnagraficaOnLine("Anagrafica")
        sincronizzaTabellaOnLine("Visite")
        sincronizzaTabellaOnLine("Scheda21Punti")
        sincronizzaTabellaOnLine("Privacy")
        sincronizzaTabellaOnLine("LentineScheda")
        sincronizzaTabellaOnLine("ProvaLAC1")
        ProgressBar7.Value = 15
        sincronizzaTabellaOnLine("ProvaLAC2")
        ProgressBar7.Value = 30
        sincronizzaTabellaOnLine("ProvaLAC3")
        ProgressBar7.Value = 45
        sincronizzaTabellaOnLine("ProvaLAC4")
        ProgressBar7.Value = 60
        sincronizzaTabellaOnLine("ProvaLAC5")
        ProgressBar7.Value = 75
        sincronizzaTabellaOnLine("ProvaLAC6")
        ProgressBar7.Value = 100
        sincronizzaMontatureOnLine("Montature")
        sincronizzaOcchialiOnLine("Occhiali")
        sincronizzaLentiDXOnLine("LentiOcchialiDX")
        sincronizzaLentiSXOnLine("LentiOcchialiSX")
        sincronizzaDettMontOnLine("DettaglioMontatura")
        sincronizzaTabellaOnLine("DettaglioLenteDX")
        sincronizzaTabellaOnLine("DettaglioLenteSX")
        sincronizzaTabellaOnLine("TessereFidelity")
    End Sub


    ''' <summary>
    ''' The sync that sincronizza starts: the online tables made to match the local ones, this shop's
    ''' rows cleared from them, then every table copied again (RiempiOnLine: the clients first, whose
    ''' online IDs the other tables point at).
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim tabelle() As String = {"Anagrafica", "Scheda21Punti", "ProvaLAC1", "ProvaLAC2", "ProvaLAC3", "ProvaLAC4", "ProvaLAC5", "ProvaLAC6", "LentineScheda", "Visite", "Occhiali", "Montature", "LentiOcchialiDX", "LentiOcchialiSX", "DettaglioMontatura", "DettaglioLenteDX", "DettaglioLenteSX", "Privacy", "TessereFidelity"}
        ' With 19 table names, the bar's Maximum is 19 and the loop's last value i + 1 reaches it
        ' exactly.
        ProgressBar1.Maximum = tabelle.Length
        For i As Integer = 0 To tabelle.Length - 1
            ProvaCreaAOL(tabelle(i))
            ProgressBar1.Value = i + 1
        Next
        azzeraOnLine()
        RiempiOnLine()
        avvio = 0
        MsgBox("Sincronizzazione Terminata.")
    End Sub

    Private Sub sincronizzaAnagraficaOnLine(ByVal NomeTabella As String)
        ' The client pairs recorded here are what later tables look up through IDOnLine.
        sincronizzaConID(NomeTabella, IDCliente, ProgressBar3)
    End Sub

    Private Sub sincronizzaOcchialiOnLine(ByVal NomeTabella As String)
        sincronizzaConID(NomeTabella, IDOcchiali, ProgressBar10)
    End Sub

    ''' <summary>
    ''' Every local row of NomeTabella copied to its online table (NomeLocale, IDLocale, then the
    ''' local columns, the ID made by the server), as sincronizzaMontatureOnLine copies the frames; a
    ''' client or frame column takes the online ID of its row, and each row's local and online ID stay
    ''' in ID(riga, 1) and ID(riga, 2) for the tables that point at the row.
    ''' </summary>
    Private Sub sincronizzaConID(ByVal NomeTabella As String, ByVal ID(,) As Integer, ByVal barra As ProgressBar)
        ' LeggiRighe returns the whole local table in memory; its first column is treated as the
        ' row's local ID further down.
        Dim righe As DataTable = LeggiRighe(objConnection, "SELECT * FROM " & NomeTabella)
        Dim online As String = NomeTabella & "OL" & IDRete
        Dim colonne As New List(Of String)
        ' WHERE 1=0 returns no rows but still carries the online table's column names, in table
        ' order, for the INSERT list.
        For Each colonna As DataColumn In LeggiRighe(objConnection2, "SELECT * FROM " & online & " WHERE 1=0").Columns
            colonne.Add(colonna.ColumnName)
        Next
        ' The NULL sits in the third online column, so the server generates the ID. valori holds
        ' NomeLocale as @p0, the first local column as @p1, and the remaining local columns for
        ' the placeholders Segnaposti builds from index 2. The online table therefore needs
        ' exactly two more columns than the local one, in this order.
        Dim sql As String = "INSERT INTO " & online & " (" & String.Join(",", colonne) & ") VALUES (@p0,@p1,NULL," & Segnaposti(righe.Columns.Count - 1, 2) & ")"
        ' An empty local table leaves the bar's Maximum at 1 and inserts nothing.
        barra.Maximum = Math.Max(righe.Rows.Count, 1)
        For r As Integer = 0 To righe.Rows.Count - 1
            Dim valori As New List(Of Object) From {NomeLocale}
            For c As Integer = 0 To righe.Columns.Count - 1
                Dim valore As Object = righe.Rows(r)(c)
                Select Case righe.Columns(c).ColumnName
                    ' The local client or frame number is swapped for the online ID recorded
                    ' earlier; IDOnLine gives 0 when no pair exists.
                    Case "Cliente" : valore = IDOnLine(IDCliente, valore)
                    Case "Montatura" : valore = IDOnLine(IDMontature, valore)
                End Select
                valori.Add(valore)
            Next
            EseguiComando(objConnection2, sql, valori.ToArray())
            ' The array must have at least as many rows as the local table. The first column is
            ' converted implicitly to Integer.
            ID(r, 1) = righe.Rows(r)(0)
            ' The highest ID for this NomeLocale is taken as the row just inserted. This holds
            ' only while IDs grow and nothing else inserts rows for the same shop during the sync.
            ID(r, 2) = LeggiValore(objConnection2, "SELECT MAX(ID) FROM " & online & " WHERE NomeLocale=@p0", NomeLocale)
            barra.Value = r + 1
        Next
    End Sub

    ''' <summary>
    ''' The online ID of a local row, from the pairs sincronizzaConID and sincronizzaMontatureOnLine keep.
    ''' </summary>
    Private Function IDOnLine(ByVal ID(,) As Integer, ByVal locale As Object) As Integer
        ' Linear scan that compares text forms, so a boxed Integer or string matches; for example,
        ' locale 7 paired with online 1203 returns 1203. A DBNull locale becomes an empty string,
        ' matches no ID and returns 0.
        For k As Integer = 0 To ID.GetUpperBound(0)
            If ID(k, 1).ToString = locale.ToString Then Return ID(k, 2)
        Next
        Return 0
    End Function
End Class
