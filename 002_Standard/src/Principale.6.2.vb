Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Net.Mail
Imports Microsoft.Office.Interop
Partial Public Class Principale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Probes the PartitaDoppia table and creates it if the probe fails. Any exception from the
    ''' probe, not only a missing table, leads to the create branch, and an exception there leaves
    ''' the method uncaught.
    ''' </summary>
    Private Sub TabParitiaDoppia()
        ' TextBox5 must already hold the full path of the Access file when this runs. The Jet 4.0
        ' provider is only available to 32-bit processes.
        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim sSQL As String
        Try

            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "SELECT count(*) FROM PartitaDoppia"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim rdr As OleDbDataReader = cmd.ExecuteReader()
            rdr.Read()
            ' The count itself is discarded. Only whether the query runs decides whether the table
            ' exists.
            Dim scalar As Object = rdr.Item(0)
            rdr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            ' If the probe failed before the connection opened, this Open is retried here and its
            ' exception propagates to the caller.
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "create table PartitaDoppia (ID COUNTER primary key, IDContoPD int, Descrizione text(255), Movimento text(255), Modalita text(255), Imponibile Double, IVA Double, DataReg Date, Provenienza text(255), IDProvenienza int, Nota Memo)"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            ' ExecuteScalar returns Nothing for a statement with no result set, so this variable
            ' only ever holds Nothing.
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same probe-then-create pattern for the Manuale table. Images and audio go in memo fields.
    ''' </summary>
    Private Sub TabManuale()
        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim sSQL As String
        Try

            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "SELECT count(*) FROM Manuale"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim rdr As OleDbDataReader = cmd.ExecuteReader()
            rdr.Read()
            Dim scalar As Object = rdr.Item(0)
            rdr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "create table Manuale (ID counter primary key,Argomento text(255),Testo memo,Img1 memo,Img2 memo,Audio memo)"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()

            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for BAdvisor. The table is created together with its single starting row.
    ''' </summary>
    Private Sub TabBAdvisor()
        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim sSQL As String
        Try

            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "SELECT count(*) FROM BAdvisor"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim rdr As OleDbDataReader = cmd.ExecuteReader()
            rdr.Read()
            Dim scalar As Object = rdr.Item(0)
            rdr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "create table BAdvisor (ID counter primary key,Bsso text(255),BTot text(255),Bica text(255),Bino text(255),Boni text(255),Bita text(255),Brio text(255),Bunt text(255),Bnet text(255))"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            ' This row is inserted only when the table is created, so an existing BAdvisor table
            ' never gets it again.
            sSQL = "INSERT INTO BAdvisor (Bsso,BTot,Bica,Bino,Boni,Bita,Brio,Bunt,Bnet) VALUES ('002','091','268','343','433','945','609','687','843')"
            Dim cmd2 As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim da2 As OleDbDataAdapter = cmd2.ExecuteScalar()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the Immagine column to Merce if it is missing, and makes sure the Item folder exists
    ''' next to the database.
    ''' </summary>
    Private Sub TabProdottiImmagini()
        '-------------------------------------------------------------------------------------------
        ' modifica tavola prodotti
        ' creazione del campo immagine presente
        '-------------------------------------------------------------------------------------------
        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        ' The folder is derived by removing "Database.mdb" from the path, e.g.
        ' C:\Shop\Database.mdb gives C:\Shop\Item\. Replace is case-sensitive, so with any other
        ' file name nothing is removed and "Item\" is appended to the full file path.
        If Not Directory.Exists(TextBox5.Text.Replace("Database.mdb", "") + "Item\") Then
            Directory.CreateDirectory(TextBox5.Text.Replace("Database.mdb", "") + "Item\")
        End If
        Dim sSQL As String
        Try

            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' Counting a named column fails when the column is absent, and that failure is what
            ' triggers the ALTER below.
            sSQL = "SELECT count(Immagine) FROM Merce"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim rdr As OleDbDataReader = cmd.ExecuteReader()
            rdr.Read()
            Dim scalar As Object = rdr.Item(0)
            rdr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "alter table Merce add column Immagine memo"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try


        '-------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Same pattern for ContenutoVolantini. It holds up to three items per row, each with a title,
    ''' code, three text lines and a price, plus a Protocollo key.
    ''' </summary>
    Private Sub TabContenutoVolantini()

        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim sSQL As String
        Try

            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "SELECT count(*) FROM ContenutoVolantini"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim rdr As OleDbDataReader = cmd.ExecuteReader()
            rdr.Read()
            Dim scalar As Object = rdr.Item(0)
            rdr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "create table ContenutoVolantini (ID counter primary key,CodiceOfferta text(255),Titolo text(255),Titolo1 text(255),Codice1 text(255),riga11 text(255),riga12 text(255),riga13 text(255),prezz1 double,Titolo2 text(255),Codice2 text(255),riga21 text(255),riga22 text(255),riga23 text(255),prezz2 double,Titolo3 text(255),Codice3 text(255),riga31 text(255),riga32 text(255),riga33 text(255),prezz3 double,img memo,noteO memo,Protocollo text(255))"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for VolantiniTot. It uses the same Protocollo field as ContenutoVolantini.
    ''' </summary>
    Private Sub TabVolantiniTot()
        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim sSQL As String
        Try

            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "SELECT count(*) FROM VolantiniTot"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim rdr As OleDbDataReader = cmd.ExecuteReader()
            rdr.Read()
            Dim scalar As Object = rdr.Item(0)
            rdr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "create table VolantiniTot (ID counter primary key, Protocollo text(255),nome text(255), codice text(255), Titolo text(255), Data1 date, Validità date ,noteO memo)"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for DBVolantini. ID is a plain int rather than a counter, so the row below is
    ''' given ID 1 explicitly.
    ''' </summary>
    Private Sub TabVolantini()
        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim sSQL As String
        Try

            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "SELECT count(*) FROM DBVolantini"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim rdr As OleDbDataReader = cmd.ExecuteReader()
            rdr.Read()
            Dim scalar As Object = rdr.Item(0)
            rdr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "create table DBVolantini (ID int primary key, DBV memo)"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            ' OleDb binds parameters by position to each "?", so the name "@DBV" plays no part.
            ' Adding more parameters requires matching the order of the placeholders.
            sSQL = "INSERT INTO DBVolantini (ID,DBV) VALUES (1,?)"
            Dim cmd2 As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            ' The row stores the database path as it was when the table was created. Later path
            ' changes do not update it.
            cmd2.Parameters.AddWithValue("@DBV", TextBox5.Text)
            Dim da2 As OleDbDataAdapter = cmd2.ExecuteScalar()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for OfferteVolantini. Unlike the other probes, the count is converted with
    ''' CInt, which succeeds for any count a Jet table returns.
    ''' </summary>
    Private Sub TabOfferteVolantini()
        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim sSQL As String
        Try

            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "SELECT count(*) FROM OfferteVolantini"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim rdr As OleDbDataReader = cmd.ExecuteReader()
            rdr.Read()
            Dim scalar As Integer = CInt(rdr.Item(0))
            rdr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "create table OfferteVolantini (ID counter primary key,CodiceOfferta text(255),Titolo text(255),Titolo1 text(255),Codice1 text(255),riga11 text(255),riga12 text(255),riga13 text(255),prezz1 double,Titolo2 text(255),Codice2 text(255),riga21 text(255),riga22 text(255),riga23 text(255),prezz2 double,Titolo3 text(255),Codice3 text(255),riga31 text(255),riga32 text(255),riga33 text(255),prezz3 double,imgO memo,noteO memo)"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for DateListini. Data is a text column, not a Date, so callers read and write
    ''' dates as strings.
    ''' </summary>
    Private Sub TabDateListini()
        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim sSQL As String
        Try

            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "SELECT count(*) FROM DateListini"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim rdr As OleDbDataReader = cmd.ExecuteReader()
            rdr.Read()
            Dim scalar As Object = rdr.Item(0)
            rdr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            sSQL = "create table DateListini (ID Counter primary key, Listino text(255),Data text(255),UserNameListino text(255),PasswordListino text(255))"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        End Try
    End Sub


#Region " creazione manualmente"


#End Region

End Class
