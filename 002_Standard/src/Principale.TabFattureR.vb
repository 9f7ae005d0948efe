' Brings an existing Jet database, whose file path is read from TextBox5, up to the table and
' column layout the rest of the form relies on, with one table or column per method. Each method
' opens its own OleDbConnection and runs a cheap probe query against the object it owns. Any
' exception from that probe is taken to mean the object is missing, and the Catch block then
' creates the table or adds the column and seeds or back-fills data. Once the object exists the
' probe succeeds, so a later call only reruns the probe. FattureR must exist before TabFattureR2
' adds NumeroR, and NumeroR must exist before TabFattureR3 copies it into NumeroRBis.
Imports System.Data.OleDb

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    Private Sub TabAllarme()
        ' Uses the Jet 4.0 provider on the file named in TextBox5. Every method builds this same
        ' string, so TextBox5 must hold the database path before any of them is called.
        Dim mydb As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim c As String

        Try
            ' A freshly constructed connection starts Closed, so the probe always opens it here.
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If
            ' Only whether this query throws matters, because Jet raises an error when Allarme
            ' does not exist and control moves to the Catch. The count is read and then discarded.
            c = "SELECT count(*) FROM Allarme"
            Dim mycomdcfgf As New OleDbCommand(c, mydb)
            Dim mydrdfg = mycomdcfgf.ExecuteReader
            mydrdfg.Read()
            Dim risultato = mydrdfg(0)


            mydrdfg.Close()

            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        Catch ex As Exception

            ' If the earlier Open failed, the state is still Closed and this retries it, and a
            ' second failure here goes up to the caller. If the probe failed after opening, the
            ' connection is already Open and is reused.
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If

            ' Ora1, Min1 and OK default to 0, so the seed INSERTs below only supply ID, Data1 and
            ' Descrizione.
            c = "create table Allarme (ID int primary key,Data1 Date ,Ora1 int default 0,Min1 int default 0,Descrizione MEMO, OK int default 0)"

            Dim mycomdc As New OleDbCommand(c, mydb)
            ' ExecuteScalar runs the DDL, and because CREATE TABLE returns no result set the
            ' variable receives Nothing and is not used again.
            Dim mydadfgp As OleDbDataAdapter = mycomdc.ExecuteScalar()
            Dim pok As String
            Dim pok1 As String
            Dim pok2 As String
            ' Day and month are zero-padded to two digits, so day 7 becomes "07" while day 12
            ' stays "12". Int turns the string back into a number for the comparison.
            pok1 = DateTime.Today.Day
            If Int(pok1) < 10 Then
                pok1 = "0" + pok1
            End If
            pok2 = DateTime.Today.Month
            If Int(pok2) < 10 Then
                pok2 = "0" + pok2
            End If
            pok = DateTime.Today.Year


            ' Builds the date as day/month/year text, so day 7 and month 3 give "07/03/" followed
            ' by the four-digit year. The text goes into the SQL quoted, and the Date column
            ' receives it as a string to convert.
            Dim datop As String = pok1 + "/" + pok2 + "/" + pok
            ' Five fixed rows with IDs 0 to 4 are seeded with the same date and placeholder text.
            ' ID is the primary key, so repeating these INSERTs would collide, and the probe keeps
            ' them from running a second time.
            c = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (0,'" + datop + "','Nessuna Nota')"
            Dim mycomdc0 As New OleDbCommand(c, mydb)
            Dim mydadfgp0 As OleDbDataAdapter = mycomdc0.ExecuteScalar()

            c = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (1,'" + datop + "','Nessuna Nota')"
            Dim mycomdc1 As New OleDbCommand(c, mydb)
            Dim mydadfgp1 As OleDbDataAdapter = mycomdc1.ExecuteScalar()

            c = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (2,'" + datop + "','Nessuna Nota')"
            Dim mycomdc2 As New OleDbCommand(c, mydb)
            Dim mydadfgp2 As OleDbDataAdapter = mycomdc2.ExecuteScalar()

            c = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (3,'" + datop + "','Nessuna Nota')"
            Dim mycomdc3 As New OleDbCommand(c, mydb)
            Dim mydadfgp3 As OleDbDataAdapter = mycomdc3.ExecuteScalar()

            c = "INSERT INTO Allarme (ID,Data1,Descrizione) VALUES (4,'" + datop + "','Nessuna Nota')"
            Dim mycomdc4 As New OleDbCommand(c, mydb)
            Dim mydadfgp4 As OleDbDataAdapter = mycomdc4.ExecuteScalar()
            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' This moves the stored update address from one fixed value to another. The Catch makes
    ''' it a silent no-op when TABAGG is absent or unreadable.
    ''' </summary>
    Private Sub TabAGGxyz()
        Dim mydb As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim c As String
        Try
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If
            ' Matches only rows whose URL is exactly the old address, compared as a whole string.
            c = "SELECT count(*) FROM TABAGG WHERE URL='http://www.vendor.example/software/ottica/AGG/CyraTro.exe'"

            Dim mycomdcfgf As New OleDbCommand(c, mydb)
            Dim mydrdfg = mycomdcfgf.ExecuteReader
            mydrdfg.Read()
            Dim risultato As Integer = mydrdfg(0)
            mydrdfg.Close()

            ' Exactly one match is required, so zero or several matches leave the table unchanged.
            ' The UPDATE has no WHERE clause and rewrites the URL of every row in TABAGG, which
            ' TabAGG seeds as a single row with ID 0.
            If risultato = 1 Then
                c = "UPDATE TABAGG SET URL='http://downloads.vendor.example/public/Software/CyraTro/CyraTro.exe'"
                Dim mycomdc As New OleDbCommand(c, mydb)
                Dim mydadfgp As OleDbDataAdapter = mycomdc.ExecuteScalar()
            End If


            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        Catch ex As Exception
            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        End Try
    End Sub
    Private Sub TabAGG()
        Dim mydb As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim c As String

        Try
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If
            ' Probes for the table itself; the count value is not used.
            c = "SELECT count(*) FROM TABAGG"
            Dim mycomdcfgf As New OleDbCommand(c, mydb)
            Dim mydrdfg = mycomdcfgf.ExecuteReader
            mydrdfg.Read()
            Dim risultato = mydrdfg(0)
            mydrdfg.Close()
            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        Catch ex As Exception

            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If

            ' TabAGGxyz reads this table, and its update can only apply after this method has
            ' created and seeded it.
            c = "create table TABAGG (ID int primary key ,URL MEMO, Nome text(255))"
            Dim mycomdc As New OleDbCommand(c, mydb)
            Dim mydadfgp As OleDbDataAdapter = mycomdc.ExecuteScalar()

            ' The seeded row holds the old address that TabAGGxyz looks for, so a fresh table is
            ' rewritten the next time TabAGGxyz runs.
            c = "INSERT INTO TABAGG (ID,URL ,Nome) VALUES (0,'http://www.vendor.example/software/ottica/AGG/CyraTro.exe','CyraTro')"
            Dim mycomdc0 As New OleDbCommand(c, mydb)
            Dim mydadfgp0 As OleDbDataAdapter = mycomdc0.ExecuteScalar()

            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        End Try
    End Sub
    Private Sub TabReteOnLine()
        Dim mydb As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim c As String
        Try
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If
            c = "SELECT count(*) FROM ReteOnLine"

            Dim mycomdcfgf As New OleDbCommand(c, mydb)
            Dim mydrdfg = mycomdcfgf.ExecuteReader
            mydrdfg.Read()
            Dim risultato = mydrdfg(0)


            mydrdfg.Close()
            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        Catch ex As Exception

            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If

            ' CODICE is a plain int, and only ID is a key.
            c = "create table ReteOnLine (ID int primary key ,CODICE int ,Nome text(255), PasswordX text(255), NomeLocale text(255))"

            Dim mycomdc As New OleDbCommand(c, mydb)
            Dim mydadfgp As OleDbDataAdapter = mycomdc.ExecuteScalar()

            ' One placeholder row with ID 0, CODICE 0 and empty strings gives a new table a single
            ' row to start from.
            c = "INSERT INTO ReteOnLine (ID,CODICE ,Nome, PasswordX,NomeLocale) VALUES (0,0,'','','')"
            Dim mycomdc0 As New OleDbCommand(c, mydb)
            Dim mydadfgp0 As OleDbDataAdapter = mycomdc0.ExecuteScalar()

            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        End Try
    End Sub

    Private Sub TabFattureR3()
        Dim mydb As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim c As String

        Try
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If

            ' Counting a named column throws when that column is missing, so this probes for
            ' NumeroRBis even though FattureR itself already exists.
            c = "SELECT count(NumeroRBis) FROM FattureR"

            Dim mycomdcfgf As New OleDbCommand(c, mydb)
            Dim mydrdfg = mycomdcfgf.ExecuteReader
            mydrdfg.Read()
            Dim risultato = mydrdfg(0)

            mydrdfg.Close()
            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        Catch ex As Exception
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If

            ' Adds the column as text, unlike the int NumeroR it is filled from.
            c = "alter table FattureR add column NumeroRBis text(255)"

            Dim mycomdc As New OleDbCommand(c, mydb)
            Dim mydadfgp As OleDbDataAdapter = mycomdc.ExecuteScalar()
            ' Copies each existing invoice's NumeroR into NumeroRBis, stored as text. This needs
            ' NumeroR to exist, and TabFattureR2 is the method that adds it.
            c = "UPDATE FattureR SET NumeroRBis=NumeroR"
            Dim mycomp As New OleDbCommand(c, mydb)
            Dim mydadp As OleDbDataAdapter = mycomp.ExecuteScalar()
            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        End Try

    End Sub

    Private Sub TabFattureR2()
        Dim mydb As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim c As String
        Try
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If
            ' Probes for the NumeroR column rather than for the table.
            c = "SELECT count(NumeroR) FROM FattureR"

            Dim mycomdcfgf As New OleDbCommand(c, mydb)
            Dim mydrdfg = mycomdcfgf.ExecuteReader
            mydrdfg.Read()
            Dim risultato = mydrdfg(0)

            mydrdfg.Close()
            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        Catch ex As Exception

            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If

            ' Rows inserted later without a NumeroR value get 0 from the default.
            c = "alter table FattureR add column NumeroR int default 0"
            Dim mycomdc As New OleDbCommand(c, mydb)
            Dim mydadfgp As OleDbDataAdapter = mycomdc.ExecuteScalar()

            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        End Try
    End Sub

    Private Sub TabRicFisc()
        Dim mydb As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim c As String
        Try
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If
            ' Only RicevuteFiscali is probed. If it exists, the other three receipt tables are not
            ' checked.
            c = "SELECT count(*) FROM RicevuteFiscali"

            Dim mycomdcfgf As New OleDbCommand(c, mydb)
            Dim mydrdfg = mycomdcfgf.ExecuteReader
            mydrdfg.Read()
            Dim risultato = mydrdfg(0)

            mydrdfg.Close()
            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        Catch ex As Exception

            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If

            ' Same layout as FattureR in TabFattureR. COUNTER makes ID an auto-numbered key, so
            ' inserts need not supply it.
            c = "create table RicevuteFiscali (ID COUNTER primary key ,Numero int, Giorno int,"
            c = c + " Mese int, Anno int, Pagamento text(255), ST int, SIN int,"
            c = c + " SIM int, ARTIVA text(50), Numerazione text(50))"

            Dim mycomdc As New OleDbCommand(c, mydb)
            Dim mydadfgp As OleDbDataAdapter = mycomdc.ExecuteScalar()

            ' Fattura is the primary key, which allows one customer record per receipt number.
            c = "create table ClienteRicevutaFiscale (Fattura int primary key ,RagSociale text(255),Cognome text(255),"
            c = c + "Nome text(255),Città text(255),Via text(255),N text(255),"
            c = c + "CAP text(255),Piva text(255),CF text(255),Stato text(255),Provincia text(255),Intestazione text(255))"

            Dim mycomdcc As New OleDbCommand(c, mydb)
            Dim mydadfgpc As OleDbDataAdapter = mycomdcc.ExecuteScalar()


            ' Has its own COUNTER key, so a single Fattura value can have many line rows.
            c = "create table ContenutoRicevutaFiscale (ID COUNTER primary key ,Fattura int,Descrizione text(255),"
            c = c + "Un text(255),Quantità int,PrezzoUni Currency,AliquotaIVA double,"
            c = c + "Sconto Currency,CODICE text(255))"
            Dim mycomdcr As New OleDbCommand(c, mydb)
            Dim mydadfgpr As OleDbDataAdapter = mycomdcr.ExecuteScalar()

            ' Has no primary key, so several header rows may share one Fattura value.
            c = "create table IntestazioneRicevutaFiscale (Fattura int,Nome text(255),"
            c = c + "Via text(255),N text(255),CAP text(255),Citta text(255),"
            c = c + "Stato text(255),Piva text(255),CF text(255),Reg text(255),Logo text(255))"
            Dim mycomdcr2 As New OleDbCommand(c, mydb)
            Dim mydadfgpr2 As OleDbDataAdapter = mycomdcr2.ExecuteScalar()

            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        End Try
    End Sub

    Private Sub TabFattureR()
        Dim mydb As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim c As String
        Try
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If
            ' Probes for the table only. A FattureR created here has neither NumeroR nor
            ' NumeroRBis, so a new database also needs TabFattureR2 and then TabFattureR3.
            c = "SELECT count(*) FROM FattureR"

            Dim mycomdcfgf As New OleDbCommand(c, mydb)
            Dim mydrdfg = mycomdcfgf.ExecuteReader
            mydrdfg.Read()
            Dim risultato = mydrdfg(0)

            mydrdfg.Close()
            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        Catch ex As Exception

            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If

            c = "create table FattureR (ID COUNTER primary key ,Numero int, Giorno int,"
            c = c + " Mese int, Anno int, Pagamento text(255), ST int, SIN int,"
            c = c + " SIM int, ARTIVA text(50), Numerazione text(50))"

            Dim mycomdc As New OleDbCommand(c, mydb)
            Dim mydadfgp As OleDbDataAdapter = mycomdc.ExecuteScalar()

            ' One customer row per invoice, joined to FattureR through the Fattura number.
            c = "create table ClienteFatturaR (Fattura int primary key ,RagSociale text(255),Cognome text(255),"
            c = c + "Nome text(255),Città text(255),Via text(255),N text(255),"
            c = c + "CAP text(255),Piva text(255),CF text(255),Stato text(255),Provincia text(255),Intestazione text(255))"

            Dim mycomdcc As New OleDbCommand(c, mydb)
            Dim mydadfgpc As OleDbDataAdapter = mycomdcc.ExecuteScalar()


            ' Line items carry their own COUNTER ID, so an invoice's Fattura value can repeat
            ' across many rows.
            c = "create table ContenutoFatturaR (ID COUNTER primary key ,Fattura int,Descrizione text(255),"
            c = c + "Un text(255),Quantità int,PrezzoUni Currency,AliquotaIVA double,"
            c = c + "Sconto Currency,CODICE text(255))"
            Dim mycomdcr As New OleDbCommand(c, mydb)
            Dim mydadfgpr As OleDbDataAdapter = mycomdcr.ExecuteScalar()

            c = "create table IntestazioneFatturaR (Fattura int,Nome text(255),"
            c = c + "Via text(255),N text(255),CAP text(255),Citta text(255),"
            c = c + "Stato text(255),Piva text(255),CF text(255),Reg text(255),Logo text(255))"
            Dim mycomdcr2 As New OleDbCommand(c, mydb)
            Dim mydadfgpr2 As OleDbDataAdapter = mycomdcr2.ExecuteScalar()

            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        End Try
    End Sub
    Private Sub TabOrdinazioni()
        Dim mydb As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim c As String
        Try
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If
            ' Probes for the Confermato column, so the Ordinazioni table must already exist for
            ' the Catch to succeed.
            c = "SELECT count(Confermato) FROM Ordinazioni"

            Dim mycomdcfgf As New OleDbCommand(c, mydb)
            Dim mydrdfg = mycomdcfgf.ExecuteReader
            mydrdfg.Read()
            Dim risultato = mydrdfg(0)

            mydrdfg.Close()
            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        Catch ex As Exception

            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If

            ' No UPDATE follows, unlike the Fornitori and Visite migrations, so existing orders
            ' keep whatever value the ALTER itself gives them.
            c = "alter table Ordinazioni add column Confermato text(255) default NO"

            Dim mycomdc As New OleDbCommand(c, mydb)
            Dim mydadfgp As OleDbDataAdapter = mycomdc.ExecuteScalar()

            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        End Try
    End Sub
    Private Sub TabFornitori()
        Dim mydb As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim c As String
        Try
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If
            ' Probes for NomeMerce, and the count is discarded.
            c = "SELECT count(NomeMerce) FROM Fornitori"

            Dim mycomdcfgf As New OleDbCommand(c, mydb)
            Dim mydrdfg = mycomdcfgf.ExecuteReader
            mydrdfg.Read()
            Dim risultato = mydrdfg(0)

            mydrdfg.Close()
            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        Catch ex As Exception

            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If

            c = "alter table Fornitori add column NomeMerce text(255)"
            Dim mycomdc As New OleDbCommand(c, mydb)
            Dim mydadfgp As OleDbDataAdapter = mycomdc.ExecuteScalar()


            ' Back-fills the new column from RagioneSociale, so existing suppliers start with
            ' their company name in NomeMerce.
            c = "UPDATE Fornitori SET NomeMerce=RagioneSociale"
            Dim mycomdcx As New OleDbCommand(c, mydb)

            mycomdcx.ExecuteScalar()

            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        End Try
    End Sub
    Private Sub TabVisiteTI()
        Dim mydb As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim c As String
        Try
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If
            ' This first count only proves that the Sistema column exists, and the variable is
            ' overwritten by the second query.
            c = "SELECT count(Sistema) FROM Visite"
            Dim mycomdcfgf As New OleDbCommand(c, mydb)
            Dim mydrdfg = mycomdcfgf.ExecuteReader
            mydrdfg.Read()

            Dim risultato = mydrdfg(0)
            mydrdfg.Close()


            Dim mycomdcfgf2 As OleDbCommand
            Dim mydrdfg2 As OleDbDataReader
            ' Counts visits whose Sistema is exactly an empty string. Rows holding a single space
            ' or NULL do not match.
            c = "SELECT count(Sistema) FROM Visite WHERE Sistema=''"
            mycomdcfgf2 = New OleDbCommand(c, mydb)
            mydrdfg2 = mycomdcfgf2.ExecuteReader
            mydrdfg2.Read()
            risultato = mydrdfg2(0)

            mydrdfg2.Close()

            ' Any empty-string row sets the flag to 0 and none sets it to 1, so 3 such rows give
            ' "0" and zero rows give "1". The Catch path leaves SistemaVisite as it was.
            If risultato > 0 Then
                SistemaVisite.Text = 0
            Else
                SistemaVisite.Text = 1
            End If

            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        Catch ex As Exception

            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If

            c = "alter table Visite add column Sistema text(255)"

            Dim mycomdc As New OleDbCommand(c, mydb)
            Dim mydadfgp As OleDbDataAdapter = mycomdc.ExecuteScalar()

            ' Fills the new column with a single space, not an empty string. On the next call
            ' these rows are not counted by the second query, so the flag becomes 1 unless other
            ' rows hold ''.
            c = "UPDATE Visite SET Sistema=' '"
            Dim mycomdcg As New OleDbCommand(c, mydb)
            Dim mydadfgpg = mycomdcg.ExecuteReader


            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        End Try

    End Sub
    Private Sub TabVisite()
        Dim mydb As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim c As String
        Try
            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If
            ' Probes for DataControllo, and the count value is unused.
            c = "SELECT count(DataControllo) FROM Visite"

            Dim mycomdcfgf As New OleDbCommand(c, mydb)
            Dim mydrdfg = mycomdcfgf.ExecuteReader
            mydrdfg.Read()
            Dim risultato = mydrdfg(0)

            mydrdfg.Close()
            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        Catch ex As Exception

            If mydb.State = ConnectionState.Closed Then
                mydb.Open()
            End If

            c = "alter table Visite add column DataControllo date"
            Dim mycomdc As New OleDbCommand(c, mydb)
            Dim mydadfgp As OleDbDataAdapter = mycomdc.ExecuteScalar()


            ' Each visit's DataControllo starts equal to its Data value, and after this the two
            ' columns are stored separately.
            c = "UPDATE Visite SET DataControllo=Data"
            Dim mycomdcx As New OleDbCommand(c, mydb)
            mycomdcx.ExecuteScalar()
            If mydb.State = ConnectionState.Open Then
                mydb.Close()
            End If
        End Try
    End Sub

End Class
