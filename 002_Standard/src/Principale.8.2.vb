' These routines bring an existing Jet 4.0 (Access) database, whose file path is read from
' TextBox5, up to the tables and columns the rest of the form expects. Each routine opens its own
' connection and runs a probe SELECT count on a table or on one column. Any exception from that
' probe is taken as a sign that the table or column is missing. The Catch branch then creates it
' with DDL and, in some routines, seeds rows or sets a starting value in existing rows. No state
' is shared besides TextBox5's text, and the column routines for MerceOrdinata need that table to
' exist already, because their ALTER TABLE would otherwise throw out of the Catch.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Math

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Modifiche programma"

    ''' <summary>
    ''' Creates the PrimaVolta table only when the probe fails. The count stored in esito is never
    ''' read, because the query serves only as an existence test.
    ''' </summary>
    Private Sub TabPrimaVolta()
        ' The path comes straight from TextBox5. If it is empty or invalid, Open throws inside the
        ' Try, and the retry of Open in the Catch throws again, out to the caller.
        Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim SQL As String

        ' Any exception in this block sends control to the Catch, not only a missing table, so a
        ' locked or unreadable table also triggers the CREATE below.
        Try
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()

            SQL = "SELECT count(*) FROM PrimaVolta"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
            DR.Read()
            Dim esito As Object = DR(0)
            DR.Close()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        Catch ex As Exception
            ' The probe can fail after Open has succeeded, so the connection may still be open
            ' here. The state check avoids opening it a second time.
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()
            ' Counter makes ID an autonumber, so later inserts into PrimaVolta need not supply it.
            SQL = "create table PrimaVolta (ID Counter primary key, IDver int, Testo text(255), Fatto int)"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()
            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Counting a named column throws when that column does not exist, which is how the missing
    ''' IDCOrdinazione column is detected. If the whole MerceOrdinata table is missing, the ALTER in
    ''' the Catch throws as well.
    ''' </summary>
    Private Sub TabMerceOrdinata3()
        Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim SQL As String

        Try
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()

            SQL = "SELECT count(IDCOrdinazione) FROM MerceOrdinata"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
            DR.Read()
            Dim esito As Object = DR(0)
            DR.Close()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        Catch ex As Exception
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()
            ' Rows that already exist get Null in the new column, because this routine, unlike
            ' several below, runs no UPDATE after its ALTER.
            SQL = "alter table MerceOrdinata add column IDCOrdinazione int"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()
            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same column-probe pattern for the Descrizione column of MerceOrdinata.
    ''' </summary>
    Private Sub TabMerceOrdinata2()
    Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
    Dim SQL As String

    Try
      If dbcn.State = ConnectionState.Closed Then dbcn.Open()

      SQL = "SELECT count(Descrizione) FROM MerceOrdinata"
      Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
      Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
      DR.Read()
      Dim esito As Object = DR(0)
      DR.Close()

      If dbcn.State = ConnectionState.Open Then dbcn.Close()
    Catch ex As Exception
      If dbcn.State = ConnectionState.Closed Then dbcn.Open()
      ' text(255) caps the value at 255 characters, as in the other text columns this routine
      ' family creates.
      SQL = "alter table MerceOrdinata add column Descrizione text(255)"
      Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
      Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()
      If dbcn.State = ConnectionState.Open Then dbcn.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Adds GiorniConsegna to Ordinazioni when counting that column fails.
  ''' </summary>
  Private Sub TabOrdinazioniGiorniConsegna()
    Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
    Dim SQL As String

    Try
      If dbcn.State = ConnectionState.Closed Then dbcn.Open()

      SQL = "SELECT count(GiorniConsegna) FROM Ordinazioni"
      Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
      Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
      DR.Read()
      Dim esito As Object = DR(0)
      DR.Close()

      If dbcn.State = ConnectionState.Open Then dbcn.Close()
        Catch ex As Exception
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()
            SQL = "alter table Ordinazioni add column GiorniConsegna int"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()

            ' Sets every existing order to 0 so that rows older than the column hold a number
            ' instead of Null. It runs on the same open connection, right after the ALTER that
            ' creates the column.
            SQL = "UPDATE Ordinazioni SET GiorniConsegna=0"
            Dim dbCmd1 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris1 As OleDbDataAdapter = dbCmd1.ExecuteScalar()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        End Try
  End Sub

  ''' <summary>
  ''' Creates StoricoListaVendite when the table cannot be counted.
  ''' </summary>
  Private Sub TabStoricoListaVendite()
    Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
    Dim SQL As String

    Try
      If dbcn.State = ConnectionState.Closed Then dbcn.Open()

      SQL = "SELECT count(*) FROM StoricoListaVendite"
      Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
      Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
      DR.Read()
      Dim esito As Object = DR(0)
      DR.Close()

      If dbcn.State = ConnectionState.Open Then dbcn.Close()
        Catch ex As Exception
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()
            ' CH and IVA are declared as text with no length, while Descrizione and CodiceInterno
            ' are given an explicit text(255).
            SQL = "create table StoricoListaVendite (ID Counter primary key, IDLista int,IDMerce int, Descrizione text(255), Qta int, PrezzoUnitario double, CodiceInterno text(255),CH text,IVA text,DataLista date)"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()
            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        End Try
  End Sub

  ''' <summary>
  ''' The probe checks only Ritirata, but the Catch adds both RitirataSINO and Ritirata. If
  ''' RitirataSINO already exists while Ritirata does not, the first ALTER throws and nothing else
  ''' in the branch runs.
  ''' </summary>
  Private Sub TabMercePrenotata2()
    Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
    Dim SQL As String

    Try
      If dbcn.State = ConnectionState.Closed Then dbcn.Open()

      SQL = "SELECT count(Ritirata) FROM MercePrenotata"
      Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
      Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
      DR.Read()
      Dim esito As Object = DR(0)
      DR.Close()

      If dbcn.State = ConnectionState.Open Then dbcn.Close()
        Catch ex As Exception
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()
            ' The default 'NO' covers rows inserted later; the UPDATE further down fills the rows
            ' that already exist.
            SQL = "alter table MercePrenotata add column RitirataSINO VarChar(2) default 'NO'"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()
            SQL = "alter table MercePrenotata add column Ritirata date"
            Dim dbCmd2 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris2 As OleDbDataAdapter = dbCmd2.ExecuteScalar()
            ' Runs after both ALTERs, so every existing reservation starts as 'NO' while its
            ' Ritirata date stays Null.
            SQL = "UPDATE MercePrenotata SET RitirataSINO='NO'"
            Dim dbCmd1 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris1 As OleDbDataAdapter = dbCmd1.ExecuteScalar()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        End Try
  End Sub

  ''' <summary>
  ''' Creates MercePrenotata. Here Consegnata is two-character text defaulting to 'NO', unlike the
  ''' integer Consegnata that TabOrdinazioniconsegna adds to Ordinazioni.
  ''' </summary>
  Private Sub TabMercePrenotata()
    Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
    Dim SQL As String

    Try
      If dbcn.State = ConnectionState.Closed Then dbcn.Open()

      SQL = "SELECT count(*) FROM MercePrenotata"
      Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
      Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
      DR.Read()
      Dim esito As Object = DR(0)
      DR.Close()

      If dbcn.State = ConnectionState.Open Then dbcn.Close()
    Catch ex As Exception
      If dbcn.State = ConnectionState.Closed Then dbcn.Open()
      SQL = "create table MercePrenotata (ID Counter primary key, IDMerce int, IDMerceOrdinata int, IDCliente int, QtaPrenotata int, Consegnata text(2) default 'NO',Acconto double)"
      Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
      Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()
      If dbcn.State = ConnectionState.Open Then dbcn.Close()
    End Try
  End Sub

  ''' <summary>
  ''' The probe tests only IDMerce, but the Catch adds both IDMerce and Caricata. The two columns
  ''' are therefore created together, or not at all if IDMerce is already present.
  ''' </summary>
  Private Sub TabContOrdinIDMerce()
    Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
    Dim SQL As String

        Try
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()

            SQL = "SELECT count(IDMerce) FROM ContenutoOrdinazione"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
            DR.Read()
            Dim esito As Object = DR(0)
            DR.Close()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        Catch ex As Exception
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()
            SQL = "alter table ContenutoOrdinazione add column IDMerce int"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()

            SQL = "alter table ContenutoOrdinazione add column Caricata int"
            Dim dbCmd1 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris1 As OleDbDataAdapter = dbCmd1.ExecuteScalar()

            ' Gives both new columns the value 0 in every existing row, so that no row is left
            ' Null.
            SQL = "UPDATE ContenutoOrdinazione SET IDMerce=0, Caricata=0"
            Dim dbCmd2 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris2 As OleDbDataAdapter = dbCmd2.ExecuteScalar()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        End Try
  End Sub

  ''' <summary>
  ''' Creates MerceOrdinata with only its base columns. IDCOrdinazione and Descrizione are added
  ''' separately by TabMerceOrdinata3 and TabMerceOrdinata2.
  ''' </summary>
  Private Sub TabMerceOrdinata()
    Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
    Dim SQL As String

    Try
      If dbcn.State = ConnectionState.Closed Then dbcn.Open()

      SQL = "SELECT count(*) FROM MerceOrdinata"
      Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
      Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
      DR.Read()
      Dim esito As Object = DR(0)
      DR.Close()

      If dbcn.State = ConnectionState.Open Then dbcn.Close()
    Catch ex As Exception
      If dbcn.State = ConnectionState.Closed Then dbcn.Open()
      ' IDPrenotazione defaults to 0 and Consegnata defaults to 'NO', so new rows get values even
      ' when an insert leaves these columns out.
      SQL = "create table MerceOrdinata (ID Counter primary key, IDOrdinazione int, IDPrenotazione int default 0, DataOrdinazione Date, DataConsegna Date, DataPrevista Date, IDMerce int, Qta int, Consegnata text(2) default 'NO')"
      Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
      Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()
      If dbcn.State = ConnectionState.Open Then dbcn.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Adds an integer Consegnata column to Ordinazioni when counting it fails.
  ''' </summary>
  Private Sub TabOrdinazioniconsegna()
    Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
    Dim SQL As String

        Try
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()

            SQL = "SELECT count(Consegnata) FROM Ordinazioni"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
            DR.Read()
            Dim esito As Object = DR(0)
            DR.Close()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        Catch ex As Exception
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()
            SQL = "alter table Ordinazioni add column Consegnata int"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()

            ' Sets Consegnata to 0 for every existing order. This UPDATE runs only in the branch
            ' that just created the column, so later runs leave the stored values alone.
            SQL = "UPDATE Ordinazioni SET Consegnata=0"
            Dim dbCmd1 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris1 As OleDbDataAdapter = dbCmd1.ExecuteScalar()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        End Try
  End Sub

  ''' <summary>
  ''' Creates ImmaginiCliente when the table cannot be counted.
  ''' </summary>
  Private Sub TabImmaginiCliente()
    Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
    Dim SQL As String

    Try
      If dbcn.State = ConnectionState.Closed Then dbcn.Open()

      SQL = "SELECT count(*) FROM ImmaginiCliente"
      Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
      Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
      DR.Read()
      Dim esito As Object = DR(0)
      DR.Close()

      If dbcn.State = ConnectionState.Open Then dbcn.Close()
        Catch ex As Exception
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()
            ' Percorso is MEMO rather than text(255), so it is not held to the 255-character limit
            ' of the other text columns.
            SQL = "create table ImmaginiCliente (ID Counter primary key, IDcliente int, Percorso MEMO, Descrizione text(255), Tipologia text(255))"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()
            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        End Try
  End Sub

  ''' <summary>
  ''' The probe tests only the Peso column of Movimenti, yet the Catch also changes columns in three
  ''' tables to double. Those type changes therefore run only once, in the same pass that finds Peso
  ''' missing.
  ''' </summary>
  Private Sub TabMercePeso()
    Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
    Dim SQL As String

        Try
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()

            SQL = "SELECT count(Peso) FROM Movimenti"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
            DR.Read()
            Dim esito As Object = DR(0)
            DR.Close()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        Catch ex As Exception
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()
            SQL = "alter table Movimenti add column Peso text(255)"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()

            ' Changes Quantita in Movimenti to double, so quantities are no longer limited to
            ' whole numbers.
            SQL = "alter table Movimenti alter Quantita double"
            Dim dbCmd1 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris1 As OleDbDataAdapter = dbCmd1.ExecuteScalar()

            ' Applies the same change to CampoN1 in Table20. If that table or column is absent,
            ' this statement throws and the StatCli change below is skipped.
            SQL = "alter table Table20 alter CampoN1 double"
            Dim dbCmd2 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris2 As OleDbDataAdapter = dbCmd2.ExecuteScalar()

            ' Changes Qta in StatCli to double.
            SQL = "alter table StatCli alter Qta double"
            Dim dbCmd3 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris3 As OleDbDataAdapter = dbCmd3.ExecuteScalar()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates SetPointFidelity and seeds it with four rows: GOLD 10, SILVER 1, IVORY 1 and STAR
    ''' 50.
    ''' </summary>
    Private Sub TabModPointFidelity()
        Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim SQL As String

        Try
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()

            SQL = "SELECT count(*) FROM SetPointFidelity"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
            DR.Read()
            Dim esito As Object = DR(0)
            DR.Close()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        Catch ex As Exception
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()
            SQL = "create table SetPointFidelity (ID Counter primary key, Tipo text(50), Valore double)"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()

            ' The inserts run only in the branch that created the table. An existing table
            ' therefore keeps its values, and the rows are not duplicated on later runs.
            SQL = "INSERT INTO SetPointFidelity (Tipo,Valore) VALUES ('GOLD','10')"
            Dim dbCmd1 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris1 As OleDbDataAdapter = dbCmd1.ExecuteScalar()

            ' Like the other seed rows, SILVER's Valore is given as a quoted literal, although the
            ' column is declared double.
            SQL = "INSERT INTO SetPointFidelity (Tipo,Valore) VALUES ('SILVER','1')"
            Dim dbCmd2 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris2 As OleDbDataAdapter = dbCmd2.ExecuteScalar()

            SQL = "INSERT INTO SetPointFidelity (Tipo,Valore) VALUES ('IVORY','1')"
            Dim dbCmd3 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris3 As OleDbDataAdapter = dbCmd3.ExecuteScalar()

            SQL = "INSERT INTO SetPointFidelity (Tipo,Valore) VALUES ('STAR','50')"
            Dim dbCmd4 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris4 As OleDbDataAdapter = dbCmd4.ExecuteScalar()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds MarchioCE to Fatture, defaulting to 'NO', when counting that column fails.
    ''' </summary>
    Private Sub TabFattureMarchioCE()
        Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim SQL As String

        Try
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()

            SQL = "SELECT count(MarchioCE) FROM Fatture"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
            DR.Read()
            Dim esito As Object = DR(0)
            DR.Close()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        Catch ex As Exception
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()
            SQL = "alter table Fatture add column MarchioCE text(255) DEFAULT 'NO'"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()

            ' The column default does not reach rows already in Fatture, so this UPDATE writes
            ' 'NO' into each of them. The command object from the ALTER is reused for it.
            SQL = "UPDATE Fatture SET MarchioCE='NO'"
            dbCmd = New OleDbCommand(SQL, dbcn)
            dbCmd.ExecuteScalar()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates PermessoListini and inserts its one row. The value stored in PassList depends on the
    ''' install date recorded in DatiSoftware.
    ''' </summary>
    Private Sub TabPermessoListini()
        Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim SQL As String

        Try
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()

            SQL = "SELECT count(*) FROM PermessoListini"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
            DR.Read()
            Dim esito As Object = DR(0)
            DR.Close()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        Catch ex As Exception
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()
            ' ID is a plain int primary key, not a Counter, so the INSERT below has to supply ID 1
            ' itself.
            SQL = "create table PermessoListini (ID int primary key, PassList text(10))"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()

            ' Counts the rows in DatiSoftware to decide whether there is an install date to read
            ' at all.
            SQL = "SELECT count(*) FROM DatiSoftware"
            Dim dbCmd1 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim DR As OleDbDataReader = dbCmd1.ExecuteReader()
            DR.Read()
            Dim esito As Object = DR(0)
            DR.Close()

            Dim VerDBDate As Date
            ' Today is used as the fallback. When DatiSoftware is empty, the date stays today, and
            ' as long as today is later than the cutoff, PassList is saved empty.
            VerDBDate = Date.Today

            ' esito is an Object holding the count, and this comparison relies on late binding to
            ' compare it with 0.
            If esito > 0 Then
                SQL = "SELECT DataInstall FROM DatiSoftware WHERE ID=0"
                Dim dbCmd3 As OleDbCommand = New OleDbCommand(SQL, dbcn)
                Dim DR3 As OleDbDataReader = dbCmd3.ExecuteReader()
                ' If the row with ID 0 is missing, Read returns False and reading column 0 throws.
                ' A Null or non-date DataInstall also throws when it is assigned to a Date. In
                ' each case the reader and connection are closed, and the exception is rethrown to
                ' the caller.
                Try
                    DR3.Read()
                    Dim VerDB As Date = DR3(0)
                    DR3.Close()
                    VerDBDate = VerDB
                Catch
                    DR3.Close()
                    dbcn.Close()
                    Throw
                End Try
            End If

            ' This is the fixed cutoff date the install date is compared against.
            Dim VerDate As Date = New Date(2013, 3, 20)
            ' The comparison is strict. An install date later than the cutoff gives an empty
            ' PassList, while a date equal to or earlier than the cutoff stores the other literal.
            If VerDBDate > VerDate Then
                SQL = "INSERT INTO PermessoListini (ID,PassList) values (1,'')"
            Else
                SQL = "INSERT INTO PermessoListini (ID,PassList) values (1,'<PASSWORD>')"
            End If
            Dim dbCmd2 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris2 As OleDbDataAdapter = dbCmd2.ExecuteScalar()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates ListiniV and inserts a single row with ID 1 and Numero 0.
    ''' </summary>
    Private Sub TabAGGxListini()
        Dim dbcn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")
        Dim SQL As String

        Try
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()

            SQL = "SELECT count(*) FROM ListiniV"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim DR As OleDbDataReader = dbCmd.ExecuteReader()
            DR.Read()
            Dim esito As Object = DR(0)
            DR.Close()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        Catch ex As Exception
            If dbcn.State = ConnectionState.Closed Then dbcn.Open()
            ' As in PermessoListini, ID is not a Counter, so the seed row gives ID 1 explicitly.
            ' Running the insert again against an existing row would break the primary key.
            SQL = "create table ListiniV (ID int primary key, Numero int)"
            Dim dbCmd As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris As OleDbDataAdapter = dbCmd.ExecuteScalar()

            ' The insert runs only in the branch that created the table, so an existing Numero
            ' value is never reset to 0.
            SQL = "INSERT INTO ListiniV (ID,Numero) values (1,0)"
            Dim dbCmd1 As OleDbCommand = New OleDbCommand(SQL, dbcn)
            Dim ris1 As OleDbDataAdapter = dbCmd1.ExecuteScalar()

            If dbcn.State = ConnectionState.Open Then dbcn.Close()
        End Try
    End Sub

        
#End Region

End Class
