' Checks the MySQL database named in the form's four connection text boxes for a set of tables,
' one column and some settings rows, and creates whatever is missing. Every routine follows the
' same probe pattern: open a fresh connection, run a count query against the object, and treat any
' exception from it as a sign that the object is absent, so the Catch block builds it and seeds
' default rows. The routines share no state apart from those text boxes, and each opens and closes
' its own connection. Order still matters in two places: iTabAGGxyz only rewrites rows that
' iTabAGG has seeded, and iTabPrivacy's upgrade reads the Utente table, which must already exist.
Imports MySql.Data.MySqlClient

Partial Public Class Principale
    Inherits System.Windows.Forms.Form
#Region " iTORVALIOOpzioni"
    ''' <summary>
    ''' Creates the options table with its two starting rows on first run, and separately makes sure
    ''' an AutoCodIntEst row exists even in databases created before that option was added.
    ''' </summary>
    Private Sub iTORVALIOOpzioni()
        Dim MyConn1 As MySqlConnection
        Dim Sql As String
        Dim myCmd1 As MySqlCommand
        Dim myRd1 As MySqlDataReader
        Dim MyA As Object
        ' The connection string is built from the text boxes on every call, so whatever the user
        ' has typed there at that moment decides which server and database are touched.
        MyConn1 = New MySqlConnection("Data Source=" & Me.TextBoxiIndirizzo.Text & ";Database=" & Me.TextBoxiDatabase.Text & ";User=" & Me.TextBoxiUser.Text & ";Password=" & Me.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            ' The count value is never used. The query only serves as an existence test, since
            ' selecting from a missing table throws and sends control to the Catch block.
            Sql = "SELECT count(*) FROM TORVALIOOpzioni"
            myCmd1 = New MySqlCommand(Sql, MyConn1)
            myRd1 = myCmd1.ExecuteReader
            myRd1.Read()
            MyA = myRd1.Item(0)
            myRd1.Close()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        Catch MyEx1 As Exception
            ' If the Open in the Try block was what failed, this Open throws again and the
            ' exception leaves the method after Finally runs, so nothing is created on an
            ' unreachable server.
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Dim MyCmd2 As MySqlCommand
            Dim MyRis1 As MySqlDataAdapter
            ' The column layout is generic: each option is one row keyed by Descrizione, with free
            ' Stato, Valore, Data and Note slots that the rows below fill with placeholders.
            Sql = "create table TORVALIOOpzioni (ID INTEGER NOT NULL AUTO_INCREMENT primary key, Descrizione VARCHAR(255), Stato1 VARCHAR(255), Stato2 VARCHAR(255), Stato3 VARCHAR(255), Valore1 int, Valore2 int, Valore3 double(19,4), Valore4 double(19,4), Data1 Date , Data2 Date , Data3 Date , Note1 TEXT)"
            MyCmd2 = New MySqlCommand(Sql, MyConn1)
            MyRis1 = MyCmd2.ExecuteScalar()
            ' The user is asked only once, when the table is first created. The answer is stored
            ' as SI or NO in Stato1 of the AvvisoCompleanni row and is not asked again on later
            ' starts because the probe then succeeds.
            If MsgBox("Vuoi che TORVALIO Ottica, ad ogni suo avvio, ti avvisi dei compleanni dei tuoi clienti?", vbYesNo) = vbYes Then
                ' The three date columns take today's date as text in the current culture's
                ' format, so what the server receives depends on the machine's regional settings.
                Sql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('AvvisoCompleanni','SI','','',0,0,'0','0','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "',' ')"
            Else
                Sql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('AvvisoCompleanni','NO','','',0,0,'0','0','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "',' ')"
            End If
            MyCmd2 = New MySqlCommand(Sql, MyConn1)
            MyRis1 = MyCmd2.ExecuteScalar()
            ' AutoSaveDB is seeded with Stato1 set to Giorno on every fresh table, with no prompt.
            Sql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('AutoSaveDB','Giorno','','',0,0,'0','0','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "',' ')"
            MyCmd2 = New MySqlCommand(Sql, MyConn1)
            MyRis1 = MyCmd2.ExecuteScalar()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        Finally
            ' Finally closes the connection on every path out of the first block, including when
            ' the creation statements themselves throw.
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        End Try

        ' This second block runs even when the table already existed. It adds the AutoCodIntEst
        ' option row to older databases that lack it.
        Try
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Sql = "SELECT count(*) FROM TORVALIOOpzioni WHERE Descrizione='AutoCodIntEst'"
            myCmd1 = New MySqlCommand(Sql, MyConn1)
            myRd1 = myCmd1.ExecuteReader
            myRd1.Read()
            MyA = myRd1.Item(0)
            myRd1.Close()
            ' A count of zero is turned into an exception on purpose, so the missing row and any
            ' query failure both reach the same insert code in the Catch block.
            If Convert.ToInt64(MyA) = 0 Then
                Throw New Exception()
            End If
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        Catch MyEx1 As Exception
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Dim MyCmd2 As MySqlCommand
            Dim MyRis1 As MySqlDataAdapter
            ' The row is inserted with Stato1 set to SI. If the insert itself throws, there is no
            ' outer handler or Finally here, so the exception propagates and the connection is
            ' left as it is.
            Sql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3,Valore1,Valore2,Valore3,Valore4,Data1,Data2,Data3,Note1) VALUES ('AutoCodIntEst','SI','','',0,0,'0','0','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "','" & System.DateTime.Today.Date.ToString & "',' ')"
            MyCmd2 = New MySqlCommand(Sql, MyConn1)
            MyRis1 = MyCmd2.ExecuteScalar()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        End Try
    End Sub
#End Region
#Region " iTab19Client"
    ''' <summary>
    ''' Upgrades Table19 by adding a Clan column when it is missing, and fills that column from the
    ''' existing Note1 values.
    ''' </summary>
    Private Sub iTab19Client()
        Dim MyConn1 As MySqlConnection
        Dim Sql As String
        Dim myCmd1 As MySqlCommand
        Dim myRd1 As MySqlDataReader
        Dim MyA As Object
        MyConn1 = New MySqlConnection("Data Source=" & Me.TextBoxiIndirizzo.Text & ";Database=" & Me.TextBoxiDatabase.Text & ";User=" & Me.TextBoxiUser.Text & ";Password=" & Me.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            ' Counting the Clan column fails only when the column, or the table itself, does not
            ' exist. That failure is what triggers the upgrade below.
            Sql = "SELECT count(Clan) FROM Table19"
            myCmd1 = New MySqlCommand(Sql, MyConn1)
            myRd1 = myCmd1.ExecuteReader
            myRd1.Read()
            MyA = myRd1.Item(0)
            myRd1.Close()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        Catch MyEx1 As Exception
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Dim MyCmd2 As MySqlCommand
            Dim MyRis1 As MySqlDataAdapter
            Sql = "alter table Table19 add column Clan TEXT"
            MyCmd2 = New MySqlCommand(Sql, MyConn1)
            MyRis1 = MyCmd2.ExecuteScalar()
            ' Runs only right after the column is added and has no WHERE clause, so every existing
            ' row starts with Clan equal to its Note1. Later runs skip this because the probe then
            ' succeeds.
            Sql = "UPDATE Table19 SET Clan=Note1"
            MyCmd2 = New MySqlCommand(Sql, MyConn1)
            MyRis1 = MyCmd2.ExecuteScalar()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        End Try
    End Sub
#End Region
#Region " iTabTab03RF"
    ''' <summary>
    ''' Creates the empty Table03RF table when it does not exist. No rows are seeded.
    ''' </summary>
    Private Sub iTabTab03RF()
        Dim MyConn1 As MySqlConnection
        Dim Sql As String
        Dim myCmd1 As MySqlCommand
        Dim myRd1 As MySqlDataReader
        Dim MyA As Object
        MyConn1 = New MySqlConnection("Data Source=" & Me.TextBoxiIndirizzo.Text & ";Database=" & Me.TextBoxiDatabase.Text & ";User=" & Me.TextBoxiUser.Text & ";Password=" & Me.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Sql = "SELECT count(*) FROM Table03RF"
            myCmd1 = New MySqlCommand(Sql, MyConn1)
            myRd1 = myCmd1.ExecuteReader
            myRd1.Read()
            MyA = myRd1.Item(0)
            myRd1.Close()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        Catch MyEx1 As Exception
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Dim MyCmd2 As MySqlCommand
            Dim MyRis1 As MySqlDataAdapter
            Sql = "create table Table03RF (ID INTEGER NOT NULL AUTO_INCREMENT primary key, CODICE VARCHAR(255), CampoA1 VARCHAR(255), Note1 VARCHAR(255),Mod1 int)"
            MyCmd2 = New MySqlCommand(Sql, MyConn1)
            MyRis1 = MyCmd2.ExecuteScalar()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        End Try
    End Sub
#End Region
#Region " iTabPrivacy"
    ''' <summary>
    ''' Creates TabPrivacy on first run. Before that, it rewrites every stored password in Utente
    ''' with a per-character shift, so the rewrite happens exactly once per database, tied to the
    ''' creation of this table.
    ''' </summary>
    Private Sub iTabPrivacy()
        Dim MyConn1 As MySqlConnection
        Dim Sql As String
        Dim myCmd1 As MySqlCommand
        Dim myRd1 As MySqlDataReader
        Dim MyA As Object
        MyConn1 = New MySqlConnection("Data Source=" & Me.TextBoxiIndirizzo.Text & ";Database=" & Me.TextBoxiDatabase.Text & ";User=" & Me.TextBoxiUser.Text & ";Password=" & Me.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Sql = "SELECT count(*) FROM TabPrivacy"
            myCmd1 = New MySqlCommand(Sql, MyConn1)
            myRd1 = myCmd1.ExecuteReader
            myRd1.Read()
            MyA = myRd1.Item(0)
            myRd1.Close()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        Catch MyEx1 As Exception
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            ' The row count taken here drives the loop below, which calls Read exactly that many
            ' times. The count and the later SELECT must therefore see the same rows.
            Sql = "SELECT count(*) FROM Utente"
            Dim myCmdA As MySqlCommand
            Dim myRdA As MySqlDataReader
            myCmdA = New MySqlCommand(Sql, MyConn1)
            myRdA = myCmdA.ExecuteReader
            myRdA.Read()
            Dim CC As Object
            CC = myRdA.Item(0)
            myRdA.Close()
            ' CC is an Object holding the server's count, and the comparison relies on Visual
            ' Basic late-bound conversion. With zero users the password rewrite is skipped, but
            ' the table is still created.
            If CC > 0 Then
                Sql = "SELECT ID,password FROM Utente"
                Dim myCmd00 As MySqlCommand
                Dim myRd00 As MySqlDataReader
                myCmd00 = New MySqlCommand(Sql, MyConn1)
                myRd00 = myCmd00.ExecuteReader
                Dim T1 As String
                Dim conta As Integer
                Dim IDD As Integer
                conta = 0
                ' A second connection is needed because the data reader keeps the first one busy
                ' until it is closed, and the UPDATE commands cannot run on it in the meantime.
                Dim MyConn2 As MySqlConnection
                MyConn2 = New MySqlConnection("Data Source=" & Me.TextBoxiIndirizzo.Text & ";Database=" & Me.TextBoxiDatabase.Text & ";User=" & Me.TextBoxiUser.Text & ";Password=" & Me.TextBoxiPassword.Text & ";Connect Timeout=30;")
                MyConn2.Open()
                ' The loop stops once conta exceeds CC - 1, so it runs CC times. For example, with
                ' CC = 3 it runs for conta = 0, 1 and 2.
                Do Until conta > CC - 1
                    myRd00.Read()
                    IDD = myRd00.Item(0)
                    Dim aa As String
                    aa = myRd00.Item(1).ToString
                    Dim i As Integer
                    Dim ii As Integer
                    Dim c As Object
                    Dim d As String
                    T1 = ""
                    ' Each character's code is raised by 4. 'A' (65) becomes 69 ('E'). When code
                    ' plus 4 would exceed 255, 255 is subtracted first, so code 254 becomes -1 and
                    ' then 3.
                    For i = 0 To aa.Length - 1
                        c = Asc(aa.Substring(i, 1)).ToString
                        d = ""
                        ii = 4
                        If c + ii > 255 Then
                            c = c - 255
                        End If
                        d = Chr(c + ii).ToString
                        T1 = T1 + d
                    Next
                    ' The row ID is concatenated into the SQL text, while the new password value
                    ' is passed as the @Password parameter.
                    Sql = "UPDATE Utente SET [Password]=@Password WHERE ID = " & IDD
                    Dim myCmd01 As MySqlCommand
                    Dim myRd01 As MySqlDataAdapter
                    myCmd01 = New MySqlCommand(Sql, MyConn2)
                    myCmd01.Parameters.AddWithValue("@Password", T1)
                    myRd01 = myCmd01.ExecuteScalar()
                    conta = conta + 1
                Loop
                MyConn2.Close()
                myRd00.Close()
            End If
            Dim MyCmd3 As MySqlCommand
            Dim MyCmd2 As MySqlCommand
            Dim MyRis1 As MySqlDataAdapter
            Dim MyRis2 As MySqlDataAdapter
            ' The table is created only after the password loop finishes. If the loop throws,
            ' TabPrivacy does not exist, and the next start tries the whole upgrade again.
            Sql = "create table TabPrivacy (ID int primary key, DPS text)"
            MyCmd3 = New MySqlCommand(Sql, MyConn1)
            MyRis1 = MyCmd3.ExecuteScalar()
            ' A single row with ID 0 is seeded, and it carries a fixed DPS text value.
            Sql = "INSERT INTO TabPrivacy (ID,DPS ) VALUES (0,'20111024')"
            MyCmd2 = New MySqlCommand(Sql, MyConn1)
            MyRis2 = MyCmd2.ExecuteScalar()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        End Try
    End Sub
#End Region
#Region " iTabNumeroV"
    ''' <summary>
    ''' Creates the TABNumeroV table when it does not exist. It has an int primary key and a NumeroV
    ''' column, and no rows are seeded.
    ''' </summary>
    Private Sub iTabNumeroV()
        Dim MyConn1 As MySqlConnection
        Dim Sql As String
        Dim myCmd1 As MySqlCommand
        Dim myRd1 As MySqlDataReader
        Dim MyA As Object
        MyConn1 = New MySqlConnection("Data Source=" & Me.TextBoxiIndirizzo.Text & ";Database=" & Me.TextBoxiDatabase.Text & ";User=" & Me.TextBoxiUser.Text & ";Password=" & Me.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Sql = "SELECT count(*) FROM TABNumeroV"
            myCmd1 = New MySqlCommand(Sql, MyConn1)
            myRd1 = myCmd1.ExecuteReader
            myRd1.Read()
            MyA = myRd1.Item(0)
            myRd1.Close()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        Catch MyEx1 As Exception
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Dim MyCmd2 As MySqlCommand
            Dim MyRis1 As MySqlDataAdapter
            Sql = "create table TABNumeroV (ID int primary key, NumeroV int)"
            MyCmd2 = New MySqlCommand(Sql, MyConn1)
            MyRis1 = MyCmd2.ExecuteScalar()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        End Try
    End Sub
#End Region
#Region " iTabAllarme"
    ''' <summary>
    ''' Creates the Allarme table on first run and seeds five placeholder rows, IDs 0 to 4, each
    ''' dated today and described as Nessuna Nota.
    ''' </summary>
    Private Sub iTabAllarme()
        Dim MyConn1 As MySqlConnection
        Dim Sql As String
        Dim myCmd1 As MySqlCommand
        Dim myRd1 As MySqlDataReader
        Dim MyA As Object
        MyConn1 = New MySqlConnection("Data Source=" & Me.TextBoxiIndirizzo.Text & ";Database=" & Me.TextBoxiDatabase.Text & ";User=" & Me.TextBoxiUser.Text & ";Password=" & Me.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Sql = "SELECT count(*) FROM Allarme"
            myCmd1 = New MySqlCommand(Sql, MyConn1)
            myRd1 = myCmd1.ExecuteReader
            myRd1.Read()
            MyA = myRd1.Item(0)
            myRd1.Close()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        Catch MyEx1 As Exception
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Dim MyCmd2 As MySqlCommand
            Dim MyRis1 As MySqlDataAdapter
            Dim MyCmd12 As MySqlCommand
            Dim MyRis11 As MySqlDataAdapter
            Dim MyCmd22 As MySqlCommand
            Dim MyRis22 As MySqlDataAdapter
            Dim MyCmd32 As MySqlCommand
            Dim MyRis32 As MySqlDataAdapter
            Dim MyCmd42 As MySqlCommand
            Dim MyRis42 As MySqlDataAdapter
            Dim MyCmd52 As MySqlCommand
            Dim MyRis52 As MySqlDataAdapter
            ' ID is a plain primary key without auto-increment, so the inserts below must supply
            ' distinct IDs themselves. Ora1, Min1 and OK default to 0 in the seeded rows.
            Sql = "create table Allarme (ID int primary key,Data1 Date ,Ora1 int default 0,Min1 int default 0,Descrizione TEXT, OK int default 0)"
            MyCmd2 = New MySqlCommand(Sql, MyConn1)
            MyRis1 = MyCmd2.ExecuteScalar()
            Dim DataA As String
            Dim DataG As String
            Dim DataDiOggi As String
            Dim DataM As String
            ' Day and month are padded to two digits, so a day of 5 becomes 05 and a month of 11
            ' stays 11. The year is appended as is, giving day/month/year text.
            DataG = System.DateTime.Today.Day
            If Int(DataG) < 10 Then
                DataG = "0" & DataG
            End If
            DataM = System.DateTime.Today.Month
            If Int(DataM) < 10 Then
                DataM = "0" & DataM
            End If
            DataA = System.DateTime.Today.Year
            DataDiOggi = DataG & "/" & DataM & "/" & DataA
            ' The date is sent as a day/month/year string into a Date column, so how it is stored
            ' depends on how the server interprets that text.
            Sql = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (0,'" & DataDiOggi & "','Nessuna Nota')"
            MyCmd12 = New MySqlCommand(Sql, MyConn1)
            MyRis11 = MyCmd12.ExecuteScalar()
            Sql = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (1,'" & DataDiOggi & "','Nessuna Nota')"
            MyCmd22 = New MySqlCommand(Sql, MyConn1)
            MyRis22 = MyCmd22.ExecuteScalar()
            Sql = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (2,'" & DataDiOggi & "','Nessuna Nota')"
            MyCmd32 = New MySqlCommand(Sql, MyConn1)
            MyRis32 = MyCmd32.ExecuteScalar()
            Sql = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (3,'" & DataDiOggi & "','Nessuna Nota')"
            MyCmd42 = New MySqlCommand(Sql, MyConn1)
            MyRis42 = MyCmd42.ExecuteScalar()
            Sql = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (4,'" & DataDiOggi & "','Nessuna Nota')"
            MyCmd52 = New MySqlCommand(Sql, MyConn1)
            MyRis52 = MyCmd52.ExecuteScalar()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        End Try
    End Sub
#End Region
#Region " iTabAGGxyz"
    ''' <summary>
    ''' Replaces the first download address stored in TABAGG with the second one, but only when
    ''' exactly one row still holds the first address.
    ''' </summary>
    Private Sub iTabAGGxyz()
        Dim MyConn1 As MySqlConnection
        Dim Sql As String
        Dim myCmd1 As MySqlCommand
        Dim myRd1 As MySqlDataReader
        Dim MyA As Integer
        MyConn1 = New MySqlConnection("Data Source=" & Me.TextBoxiIndirizzo.Text & ";Database=" & Me.TextBoxiDatabase.Text & ";User=" & Me.TextBoxiUser.Text & ";Password=" & Me.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            ' Unlike the other routines, a failure here creates nothing. The Catch block only
            ' closes the connection, so a missing TABAGG table is silently ignored.
            Sql = "SELECT count(*) FROM TABAGG WHERE URL='http://www.update-primary.example/software/ottica/AGG/CyraTro.exe'"
            myCmd1 = New MySqlCommand(Sql, MyConn1)
            myRd1 = myCmd1.ExecuteReader
            myRd1.Read()
            MyA = myRd1.Item(0)
            myRd1.Close()
            ' A count of 0 means the address was already replaced or was never seeded. A count
            ' above 1 also skips the update.
            If MyA = 1 Then
                ' The UPDATE has no WHERE clause, so every row in TABAGG receives the new address,
                ' not only the matching one.
                Sql = "UPDATE TABAGG SET URL='http://www.update-mirror.example/public/Software/CyraTro/CyraTro.exe'"
                Dim myCmd12 As MySqlCommand
                Dim myRd12 As MySqlDataAdapter
                myCmd12 = New MySqlCommand(Sql, MyConn1)
                myRd12 = myCmd12.ExecuteScalar()
            End If
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        Catch MyEx1 As Exception
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        End Try
    End Sub
#End Region
#Region " iTabAGG"
    ''' <summary>
    ''' Creates the TABAGG table when it does not exist and seeds one row with ID 0, the first
    ''' download address and the name CyraTro. iTabAGGxyz later looks for that same address.
    ''' </summary>
    Private Sub iTabAGG()
        Dim MyConn1 As MySqlConnection
        Dim Sql As String
        Dim myCmd1 As MySqlCommand
        Dim myRd1 As MySqlDataReader
        Dim MyA As Object
        MyConn1 = New MySqlConnection("Data Source=" & Me.TextBoxiIndirizzo.Text & ";Database=" & Me.TextBoxiDatabase.Text & ";User=" & Me.TextBoxiUser.Text & ";Password=" & Me.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Sql = "SELECT count(*) FROM TABAGG"
            myCmd1 = New MySqlCommand(Sql, MyConn1)
            myRd1 = myCmd1.ExecuteReader
            myRd1.Read()
            MyA = myRd1.Item(0)
            myRd1.Close()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        Catch MyEx1 As Exception
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Dim MyCmd2 As MySqlCommand
            Dim MyRis1 As MySqlDataAdapter
            Dim MyCmd22 As MySqlCommand
            Dim MyRis22 As MySqlDataAdapter
            Sql = "create table TABAGG (ID int primary key ,URL TEXT, Nome VARCHAR(255))"
            MyCmd2 = New MySqlCommand(Sql, MyConn1)
            MyRis1 = MyCmd2.ExecuteScalar()
            Sql = "INSERT INTO TABAGG (ID,URL ,Nome) VALUES (0,'http://www.update-primary.example/software/ottica/AGG/CyraTro.exe','CyraTro')"
            MyCmd22 = New MySqlCommand(Sql, MyConn1)
            MyRis22 = MyCmd22.ExecuteScalar()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        End Try
    End Sub
#End Region
#Region " iTabReteOnLine"
    ''' <summary>
    ''' Creates the ReteOnLine table when it does not exist and seeds one row with ID 0, CODICE 0
    ''' and empty Nome, PasswordX and NomeLocale values.
    ''' </summary>
    Private Sub iTabReteOnLine()
        Dim MyConn1 As MySqlConnection
        Dim Sql As String
        Dim myCmd1 As MySqlCommand
        Dim myRd1 As MySqlDataReader
        Dim MyA As Object
        MyConn1 = New MySqlConnection("Data Source=" & Me.TextBoxiIndirizzo.Text & ";Database=" & Me.TextBoxiDatabase.Text & ";User=" & Me.TextBoxiUser.Text & ";Password=" & Me.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Sql = "SELECT count(*) FROM ReteOnLine"
            myCmd1 = New MySqlCommand(Sql, MyConn1)
            myRd1 = myCmd1.ExecuteReader
            myRd1.Read()
            MyA = myRd1.Item(0)
            myRd1.Close()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        Catch MyEx1 As Exception
            If MyConn1.State = ConnectionState.Closed Then
                MyConn1.Open()
            End If
            Dim MyCmd2 As MySqlCommand
            Dim MyRis1 As MySqlDataAdapter
            Dim MyCmd22 As MySqlCommand
            Dim MyRis22 As MySqlDataAdapter
            Sql = "create table ReteOnLine (ID int primary key ,CODICE int ,Nome VARCHAR(255), PasswordX VARCHAR(255), NomeLocale VARCHAR(255))"
            MyCmd2 = New MySqlCommand(Sql, MyConn1)
            MyRis1 = MyCmd2.ExecuteScalar()
            ' The seeded row gives later code an ID 0 record to read or update even before any
            ' network settings are entered.
            Sql = "INSERT INTO ReteOnLine (ID,CODICE ,Nome, PasswordX,NomeLocale) VALUES (0,0,'','','')"
            MyCmd22 = New MySqlCommand(Sql, MyConn1)
            MyRis22 = MyCmd22.ExecuteScalar()
            If MyConn1.State = ConnectionState.Open Then
                MyConn1.Close()
            End If
        End Try
    End Sub
#End Region
End Class
