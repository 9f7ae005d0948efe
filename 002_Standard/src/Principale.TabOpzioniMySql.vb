' Applies the same schema checks to a MySQL database through MySql.Data, building each connection
' from the address, database, user and password text boxes. Each routine probes a table or column
' with a count query, treats any exception as absence, and in the Catch creates the table and
' inserts its starting rows, so repeated calls leave existing data alone. Option rows are found by
' a count filtered on Descrizione. iTabAGGxyz differs: it edits an existing row, swallows every
' error, and has no effect unless iTabAGG has already created TABAGG.
Imports System.Math
Imports System.Web
Imports System.Data
Imports System.Drawing.Printing
Imports systems.net
Imports system.windows.forms
Imports system.security.cryptography
Imports system.text
Imports system.web.mail

Imports MySql.Data
Imports MySql.Data.MySqlClient

Imports System.ServiceModel

Imports Word = Microsoft.Office.Interop.Word
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Net.Mail
Imports System.Threading.Thread
Imports IMAPI_CDBurner
Imports ZipStorer
Imports System.Drawing
Imports System.Drawing.Imaging
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports BarcodeLib.Barcode


Partial Public Class Principale
    Inherits System.Windows.Forms.Form


   
#Region " Declarations "

#End Region

#Region "F"

    ''' <summary>
    ''' Sets up the option table on MySQL. When the table is created, it asks the user whether the
    ''' birthday reminder should be on, stores the answer in the AvvisoCompleanni row, and then adds
    ''' AutoSaveDB. The second Try makes sure an AutoCodIntEst row exists. Only these three options
    ''' are seeded by this routine.
    ''' </summary>
    Private Sub iTORVALIOOpzioni()
        ' Connect Timeout=30 allows the open up to 30 seconds. The same string is rebuilt in every
        ' routine of this file, so a change to it must be repeated in each.
        Dim se As String = "Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;"
        Dim sqlConnection As New MySqlConnection(se)
        Dim q As String
        Try
            ' Each routine creates a fresh connection object, so this check always finds it Closed
            ' and opens it.
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            q = "SELECT count(*) FROM TORVALIOOpzioni"
            Dim cmd As MySqlCommand = New MySqlCommand(q, sqlConnection)
            Dim dr As MySqlDataReader = cmd.ExecuteReader()
            dr.Read()
            ' The value is read only to force the query; reaching this line means the table
            ' exists.
            Dim tot As Object = dr.Item(0)
            dr.Close()
            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        Catch ex0 As Exception
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If

            ' The AUTO_INCREMENT ID lets the INSERTs leave it out. double(19,4) stores four
            ' decimal places, and Note1 is TEXT for long notes.
            q = "create table TORVALIOOpzioni (ID INTEGER NOT NULL AUTO_INCREMENT primary key, Descrizione VARCHAR(255), Stato1 VARCHAR(255), Stato2 VARCHAR(255), Stato3 VARCHAR(255), Valore1 int, Valore2 int, Valore3 double(19,4), Valore4 double(19,4), Data1 Date , Data2 Date , Data3 Date , Note1 TEXT)"
            Dim cmdX As New MySqlCommand(q, sqlConnection)
            Dim test2 As MySqlDataAdapter
            test2 = cmdX.ExecuteScalar

            ' The question appears only on the run that creates the table, so the user is asked
            ' once. Yes stores Stato1 'SI' and No stores 'NO'; every other column takes the usual
            ' defaults.
            If MsgBox("Vuoi che TORVALIO Ottica, ad ogni suo avvio, ti avvisi dei compleanni dei tuoi clienti?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                q = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('AvvisoCompleanni','SI','','',0,0,'0','0','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "',' ')"
            Else
                ' Dates are written as yyyy-MM-dd with the invariant culture, so MySQL reads them
                ' the same way whatever the regional settings are. For day 5 of month 3, the MM-dd
                ' part is 03-05.
                q = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('AvvisoCompleanni','NO','','',0,0,'0','0','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "',' ')"
            End If
            Dim cmdX2 As New MySqlCommand(q, sqlConnection)
            Dim test2X2 As MySqlDataAdapter
            test2X2 = cmdX2.ExecuteScalar

            ' AutoSaveDB keeps its setting in Stato1 as 'Giorno', and is written on the same
            ' connection right after the reminder row.
            q = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('AutoSaveDB','Giorno','','',0,0,'0','0','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "',' ')"
            Dim cmdX3 As New MySqlCommand(q, sqlConnection)
            Dim test2X3 As MySqlDataAdapter
            test2X3 = cmdX3.ExecuteScalar

            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()

        End Try

        Try
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            q = "SELECT count(*) FROM TORVALIOOpzioni WHERE Descrizione='AutoCodIntEst'"
            Dim cmd As MySqlCommand = New MySqlCommand(q, sqlConnection)
            Dim dr As MySqlDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim tot As Object = dr.Item(0)
            dr.Close()
            ' count(*) comes back as a 64-bit value boxed in an Object, and CInt narrows it. Zero
            ' means no AutoCodIntEst row exists yet, so one is inserted with Stato1 'SI'. A count
            ' of one or more writes nothing.
            If CInt(tot) = 0 Then
                q = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('AutoCodIntEst','SI','','',0,0,'0','0','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "',' ')"
                Dim cmdX4 As New MySqlCommand(q, sqlConnection)
                cmdX4.ExecuteNonQuery()
            End If
            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        Catch ex0 As Exception
            ' Any failure in the block above leads here, including a lost connection or a failed
            ' INSERT, and the same INSERT is tried once more. A second failure propagates to the
            ' caller.
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            q = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('AutoCodIntEst','SI','','',0,0,'0','0','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "','" + Date.Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) + "',' ')"
            Dim cmdX3 As New MySqlCommand(q, sqlConnection)
            Dim test2X3 As MySqlDataAdapter
            test2X3 = cmdX3.ExecuteScalar
            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        End Try
    End Sub

#End Region

#Region "G"

    ''' <summary>
    ''' Adds a TEXT column named Clan to Table19 when count(Clan) fails because the column is
    ''' absent, then copies Note1 into it for every row. Once the column exists, later calls only
    ''' run the probe, so edited Clan values are kept.
    ''' </summary>
    Private Sub iTab19Client()
        Dim se As String = "Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;"
        Dim sqlConnection As New MySqlConnection(se)
        Dim q As String
        Try
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            q = "SELECT count(Clan) FROM Table19"
            Dim cmd As MySqlCommand = New MySqlCommand(q, sqlConnection)
            Dim dr As MySqlDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim tot As Object = dr.Item(0)
            dr.Close()
            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        Catch ex0 As Exception
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If

            q = "alter table Table19 add column Clan TEXT"
            Dim cmdX As New MySqlCommand(q, sqlConnection)
            Dim test2 As MySqlDataAdapter
            test2 = cmdX.ExecuteScalar

            q = "UPDATE Table19 SET Clan=Note1"
            Dim cmdX1 As New MySqlCommand(q, sqlConnection)
            Dim test2X1 As MySqlDataAdapter
            test2X1 = cmdX1.ExecuteScalar

            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()

        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Creates Table03RF, with an auto-increment ID and no rows, when the count probe fails; an
    ''' existing table is left as it is.
    ''' </summary>
    Private Sub iTabTab03RF()
        Dim se As String = "Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;"
        Dim sqlConnection As New MySqlConnection(se)
        Dim q As String
        Try
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            q = "SELECT count(*) FROM Table03RF"
            Dim cmd As MySqlCommand = New MySqlCommand(q, sqlConnection)
            Dim dr As MySqlDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim tot As Object = dr.Item(0)
            dr.Close()
            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        Catch ex0 As Exception
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            q = "create table Table03RF (ID INTEGER NOT NULL AUTO_INCREMENT primary key, CODICE VARCHAR(255), CampoA1 VARCHAR(255), Note1 VARCHAR(255),Mod1 int)"
            Dim cmdX As New MySqlCommand(q, sqlConnection)
            Dim test2 As MySqlDataAdapter
            test2 = cmdX.ExecuteScalar
            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Follows the same flow as the Access routine. While TabPrivacy is absent, every Utente
    ''' password is shifted character by character, and only then is TabPrivacy created and seeded.
    ''' Its presence therefore marks passwords that have already been shifted, and later calls skip
    ''' the rewrite.
    ''' </summary>
    Private Sub iTabPrivacy()
        Dim se As String = "Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;"
        Dim sqlConnection As New MySqlConnection(se)
        Dim q As String
        Try
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            q = "SELECT count(*) FROM TabPrivacy"
            Dim cmd As MySqlCommand = New MySqlCommand(q, sqlConnection)
            Dim dr As MySqlDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim tot As Object = dr.Item(0)
            dr.Close()
            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        Catch ex0 As Exception
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If

            'SE ESISTE Utente prendo le PasswordX
            q = "SELECT count(*) FROM Utente"
            Dim cmd0 As MySqlCommand = New MySqlCommand(q, sqlConnection)
            Dim dr0 As MySqlDataReader = cmd0.ExecuteReader()
            dr0.Read()
            Dim tot0 As Object = dr0.Item(0)
            dr0.Close()
            ' tot0 is the boxed count, and both this comparison and the loop bound below rely on
            ' late-bound conversion. With zero users, the rewrite is skipped.
            If tot0 > 0 Then
                q = "SELECT ID,password FROM Utente"
                Dim cmd1 As MySqlCommand = New MySqlCommand(q, sqlConnection)
                Dim dr1 As MySqlDataReader = cmd1.ExecuteReader()
                ' The UPDATEs run on a second connection because MySql.Data does not allow another
                ' command on a connection while a data reader is open on it, and dr1 stays open
                ' for the whole loop.
                Dim sqlConnectionAgg As New MySqlConnection(se)
                sqlConnectionAgg.Open()
                ' Issues one Read per counted user, so the loop assumes the number of rows has not
                ' changed since tot0 was read.
                For counter As Integer = 0 To tot0 - 1
                    dr1.Read()
                    Dim idUtente As Integer = dr1.Item(0)
                    Dim stngPW As String = dr1.Item(1).ToString
                    Dim RET_PASSWORD As String = ""
                    For II As Integer = 0 To stngPW.Length - 1
                        ' Mid is 1-based, hence II + 1. Asc returns the character's code in the
                        ' current ANSI code page; it is kept as a string and turned back into a
                        ' number by the late-bound additions.
                        Dim Chr_PASSWORD As Object = Asc((Mid(stngPW, II + 1, 1))).ToString
                        Dim CAR_PASSWORD As String = ""
                        Dim Spostamento As Integer = CInt(4)
                        ' Codes above 251 wrap: 253 + 4 = 257 exceeds 255, so 253 becomes -2, and
                        ' -2 + 4 = 2 gives Chr(2). 'A' (65) simply becomes 'E' (69).
                        If Chr_PASSWORD + Spostamento > 255 Then
                            Chr_PASSWORD = Chr_PASSWORD - 255
                        End If
                        CAR_PASSWORD = Chr(Chr_PASSWORD + Spostamento).ToString
                        RET_PASSWORD = RET_PASSWORD + CAR_PASSWORD
                    Next
                    ' The shifted password is passed as a parameter, so quotes or control
                    ' characters produced by the shift need no escaping. The numeric ID is
                    ' appended directly to the statement.
                    q = "UPDATE Utente SET `Password`=@Password WHERE ID = " + idUtente.ToString + ""
                    Dim cmdX0 As New MySqlCommand(q, sqlConnectionAgg)
                    cmdX0.Parameters.AddWithValue("@Password", RET_PASSWORD)
                    Dim test2X0 As MySqlDataAdapter
                    test2X0 = cmdX0.ExecuteScalar
                Next counter
                sqlConnectionAgg.Close()
                dr1.Close()
            End If

            ' Created only after the rewrite loop has finished, so its presence keeps the meaning
            ' described above.
            q = "create table TabPrivacy (ID int primary key, DPS text)"
            Dim cmdX As New MySqlCommand(q, sqlConnection)
            Dim test2 As MySqlDataAdapter
            test2 = cmdX.ExecuteScalar

            ' Seeds row ID 0 with the same fixed DPS string that the Access routine uses.
            q = "INSERT INTO TabPrivacy (ID,DPS ) VALUES (0,'" & "20111024" & "')"
            Dim cmdX1 As New MySqlCommand(q, sqlConnection)
            Dim test2X1 As MySqlDataAdapter
            test2X1 = cmdX1.ExecuteScalar

            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates TABNumeroV (ID, NumeroV) when the probe fails. No row is inserted, so the table
    ''' starts empty, and rows added later must supply their own ID.
    ''' </summary>
    Private Sub iTabNumeroV()
        Dim se As String = "Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;"
        Dim sqlConnection As New MySqlConnection(se)
        Dim q As String
        Try
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            q = "SELECT count(*) FROM TABNumeroV"
            Dim cmd As MySqlCommand = New MySqlCommand(q, sqlConnection)
            Dim dr As MySqlDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim tot As Object = dr.Item(0)
            dr.Close()
            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        Catch ex0 As Exception
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If

            q = "create table TABNumeroV (ID int primary key, NumeroV int)"
            Dim cmdX As New MySqlCommand(q, sqlConnection)
            Dim test2 As MySqlDataAdapter
            test2 = cmdX.ExecuteScalar

            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Creates the Allarme table and seeds five rows, with IDs 0 to 4. Each row is dated today,
    ''' described as 'Nessuna Nota', and takes the default 0 for Ora1, Min1 and OK.
    ''' </summary>
    Private Sub iTabAllarme()
        Dim se As String = "Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;"
        Dim sqlConnection As New MySqlConnection(se)
        Dim q As String
        Try
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            q = "SELECT count(*) FROM Allarme"
            Dim cmd As MySqlCommand = New MySqlCommand(q, sqlConnection)
            Dim dr As MySqlDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim tot As Object = dr.Item(0)
            dr.Close()
            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        Catch ex0 As Exception
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If

            q = "create table Allarme (ID int primary key,Data1 Date ,Ora1 int default 0,Min1 int default 0,Descrizione TEXT, OK int default 0)"
            Dim cmdX As New MySqlCommand(q, sqlConnection)
            Dim test2 As MySqlDataAdapter
            test2 = cmdX.ExecuteScalar

            ' The date is assembled by hand as yyyy-MM-dd. A day or month below 10 gets a leading
            ' zero, so day 7 of month 12 yields MM-dd 12-07. Int applied to the string converts it
            ' to a number for the comparison.
            Dim vG As String = (Date.Today.Day).ToString
            If Int(vG) < 10 Then
                vG = "0" + vG
            End If
            Dim vM As String = (Date.Today.Month).ToString
            If Int(vM) < 10 Then
                vM = "0" + vM
            End If
            Dim vA As String = (Date.Today.Year).ToString
            Dim vDAT As String = vA + "-" + vM + "-" + vG

            ' IDs are given explicitly because ID has no auto-increment. These five inserts run
            ' only right after the table is created, so each ID is new.
            q = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (0,'" & vDAT & "','Nessuna Nota')"
            Dim cmdX1 As New MySqlCommand(q, sqlConnection)
            Dim test2X1 As MySqlDataAdapter
            test2X1 = cmdX1.ExecuteScalar

            q = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (1,'" & vDAT & "','Nessuna Nota')"
            Dim cmdX2 As New MySqlCommand(q, sqlConnection)
            Dim test2X2 As MySqlDataAdapter
            test2X2 = cmdX2.ExecuteScalar

            q = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (2,'" & vDAT & "','Nessuna Nota')"
            Dim cmdX3 As New MySqlCommand(q, sqlConnection)
            Dim test2X3 As MySqlDataAdapter
            test2X3 = cmdX3.ExecuteScalar

            q = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (3,'" & vDAT & "','Nessuna Nota')"
            Dim cmdX4 As New MySqlCommand(q, sqlConnection)
            Dim test2X4 As MySqlDataAdapter
            test2X4 = cmdX4.ExecuteScalar

            q = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (4,'" & vDAT & "','Nessuna Nota')"
            Dim cmdX5 As New MySqlCommand(q, sqlConnection)
            Dim test2X5 As MySqlDataAdapter
            test2X5 = cmdX5.ExecuteScalar

            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the stored TABAGG URL when exactly one row carries the URL that iTabAGG seeds. The
    ''' UPDATE has no WHERE clause, so it rewrites the URL of every row in TABAGG. Every exception
    ''' is swallowed, so a missing table or an unreachable server leaves the data unchanged and
    ''' shows no message.
    ''' </summary>
    Private Sub iTabAGGxyz()
        Dim se As String = "Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;"
        Dim sqlConnection As New MySqlConnection(se)
        Dim q As String
        Try
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            q = "SELECT count(*) FROM TABAGG WHERE URL='http://www.updates.example/software/ottica/AGG/Ottica.exe'"
            Dim cmd As MySqlCommand = New MySqlCommand(q, sqlConnection)
            Dim dr As MySqlDataReader = cmd.ExecuteReader()
            dr.Read()
            ' The count arrives as a 64-bit value and is narrowed to Integer. Only a count of
            ' exactly 1 triggers the update; zero or several matches leave TABAGG as it is.
            Dim tot As Integer = dr.Item(0)
            dr.Close()
            If tot = 1 Then
                q = "UPDATE TABAGG SET URL='http://www.downloads.example/public/Software/Ottica/Ottica.exe'"
                Dim cmdX As New MySqlCommand(q, sqlConnection)
                Dim test2 As MySqlDataAdapter
                test2 = cmdX.ExecuteScalar
            End If
            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        Catch ex0 As Exception

        End Try
    End Sub

#Region "G"

    ''' <summary>
    ''' Creates TABAGG with the columns ID, URL and Nome, and seeds one row with ID 0 when the probe
    ''' fails. This is the row that iTabAGGxyz later checks and rewrites.
    ''' </summary>
    Private Sub iTabAGG()
        Dim se As String = "Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;"
        Dim sqlConnection As New MySqlConnection(se)
        Dim q As String
        Try
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            q = "SELECT count(*) FROM TABAGG"
            Dim cmd As MySqlCommand = New MySqlCommand(q, sqlConnection)
            Dim dr As MySqlDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim tot As Object = dr.Item(0)
            dr.Close()
            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        Catch ex0 As Exception
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            q = "create table TABAGG (ID int primary key ,URL TEXT, Nome VARCHAR(255))"
            Dim cmdX As New MySqlCommand(q, sqlConnection)
            Dim test2 As MySqlDataAdapter
            test2 = cmdX.ExecuteScalar

            ' Because this seeded URL is the one iTabAGGxyz looks for, calling iTabAGG first on a
            ' new database lets iTabAGGxyz replace it in the same session.
            q = "INSERT INTO TABAGG (ID,URL ,Nome) VALUES (0,'http://www.updates.example/software/ottica/AGG/Ottica.exe','CyraTro')"
            Dim cmdX4 As New MySqlCommand(q, sqlConnection)
            Dim test24 As MySqlDataAdapter
            test24 = cmdX4.ExecuteScalar

            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        End Try
    End Sub

#End Region


#Region "G"

    ''' <summary>
    ''' Creates ReteOnLine and seeds one placeholder row: ID 0 with CODICE 0 and empty Nome,
    ''' PasswordX and NomeLocale, so a row with ID 0 exists from the start.
    ''' </summary>
    Private Sub iTabReteOnLine()
        Dim se As String = "Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;"
        Dim sqlConnection As New MySqlConnection(se)
        Dim q As String
        Try
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If
            q = "SELECT count(*) FROM ReteOnLine"
            Dim cmd As MySqlCommand = New MySqlCommand(q, sqlConnection)
            Dim dr As MySqlDataReader = cmd.ExecuteReader()
            dr.Read()
            Dim tot As Object = dr.Item(0)
            dr.Close()
            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        Catch ex0 As Exception
            If sqlConnection.State = ConnectionState.Closed Then
                sqlConnection.Open()
            End If

            ' ID is a plain int primary key, so every row inserted later must supply its own ID,
            ' as the seed row below does.
            q = "create table ReteOnLine (ID int primary key ,CODICE int ,Nome VARCHAR(255), PasswordX VARCHAR(255), NomeLocale VARCHAR(255))"
            Dim cmdX As New MySqlCommand(q, sqlConnection)
            Dim test2 As MySqlDataAdapter
            test2 = cmdX.ExecuteScalar

            q = "INSERT INTO ReteOnLine (ID,CODICE ,Nome, PasswordX,NomeLocale) VALUES (0,0,'','','')"
            Dim cmdX1 As New MySqlCommand(q, sqlConnection)
            Dim test2X1 As MySqlDataAdapter
            test2X1 = cmdX1.ExecuteScalar

            If sqlConnection.State = ConnectionState.Open Then sqlConnection.Close()
        End Try
    End Sub

#End Region


End Class
