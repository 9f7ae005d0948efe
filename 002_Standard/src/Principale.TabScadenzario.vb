' Brings the Access database at the path in TextBox5, and the MySQL database named by the TextBoxi
' fields, up to the current schema; it also holds two form helpers, one that picks the form
' background and one that formats a number with two decimals. Each upgrade step first runs a
' SELECT count(...) probe on a column or table. When that query raises, the catch branch treats
' the column or table as absent and runs the ALTER TABLE or CREATE TABLE, followed where needed by
' an UPDATE that fills the new column in rows that already exist. Access steps reuse one
' OleDbConnection per method, opening and closing it around each block, while the MySQL steps
' build a fresh MySqlConnection for every probe or statement. AggiornaDBINTERNET runs the MySQL
' steps in a fixed order, because later steps alter tables or columns that earlier ones create,
' and a probe that succeeds leaves the schema untouched on every later run.
Imports System.IO.Ports
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.IO

Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Threading
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient

Partial Public Class Principale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds the LAC, VISITA and Buste integer columns to the Access table Scadenzario, one
    ''' probe-and-repair block per column.
    ''' </summary>
    Private Sub TabScadenzario()

        ' One connection object serves all three blocks. Each block opens it only when it is
        ' closed and closes it at the end, so the next block starts again from a closed
        ' connection.
        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        'INSERISCO LA COLONNA LAC

        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            ' The count is only a probe: the value in conta is never used, only whether Jet
            ' accepts the column name. On a database without LAC, ExecuteReader raises and control
            ' moves to the catch branch.
            sql = "SELECT count(LAC) FROM Scadenzario"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            ' The probe may have failed before or after Open, so the state is checked here. If
            ' Open itself failed, this second Open raises again, and the exception leaves
            ' TabScadenzario without running the VISITA and Buste blocks.
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "alter table Scadenzario add column LAC int DEFAULT 0"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim ris As OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDbDataAdapter)
            ' The ALTER must come before this UPDATE. The UPDATE writes 0 into every row already
            ' in Scadenzario, so old rows start from the same value as the column's default.
            sql = "UPDATE Scadenzario SET LAC=0"
            cmd = New OleDbCommand(sql, Conn)
            cmd.ExecuteScalar()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try

        'INSERISCO LA COLONNA VISITA

        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            ' Each column is probed on its own, so a database that already has LAC but lacks
            ' VISITA gets only VISITA added.
            sql = "SELECT count(VISITA) FROM Scadenzario"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "alter table Scadenzario add column VISITA int DEFAULT 0"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim ris As OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDbDataAdapter)
            sql = "UPDATE Scadenzario SET VISITA=0"
            cmd = New OleDbCommand(sql, Conn)
            cmd.ExecuteScalar()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try

        'INSERISCO LA COLONNA Buste

        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            ' Buste follows the same rule. After this block succeeds, each of the three columns
            ' holds 0 in every row that existed before.
            sql = "SELECT count(Buste) FROM Scadenzario"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "alter table Scadenzario add column Buste int DEFAULT 0"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim ris As OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDbDataAdapter)
            sql = "UPDATE Scadenzario SET Buste=0"
            cmd = New OleDbCommand(sql, Conn)
            cmd.ExecuteScalar()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Adds the Numerazione text column to the Access table Fatture when the probe on it fails.
    ''' </summary>
    Private Sub TabFatture()
        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "SELECT count(Numerazione) FROM Fatture"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "alter table Fatture add column Numerazione text(50) DEFAULT ' '"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim ris As OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDbDataAdapter)
            ' Existing invoices get a single space, the same value as the column default, so old
            ' and new rows match.
            sql = "UPDATE Fatture SET Numerazione=' '"
            cmd = New OleDbCommand(sql, Conn)
            cmd.ExecuteScalar()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Gives each of ContenutoFattura, ContenutoFatturaR, ContenutoRicevutaFiscale,
    ''' ContenutoOrdinazione and ContenutoPreventivo a Prez3 double column. The tables are probed
    ''' and repaired one at a time, in that order, on the shared connection.
    ''' </summary>
    Private Sub TabFattPrez3()
        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "SELECT count(Prez3) FROM ContenutoFattura"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "alter table ContenutoFattura add column Prez3 double"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim ris As OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDbDataAdapter)
            ' Prez3 starts as a copy of PrezzoUni: a row with PrezzoUni 12.5 gets Prez3 12.5. The
            ' ALTER has to run first, or the column would not yet exist for the UPDATE.
            sql = "UPDATE ContenutoFattura SET Prez3=PrezzoUni"
            cmd = New OleDbCommand(sql, Conn)
            cmd.ExecuteScalar()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try

        ' An exception that escapes a catch branch above ends the method before reaching this
        ' block, so the remaining tables wait for the next run.
        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "SELECT count(Prez3) FROM ContenutoFatturaR"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "alter table ContenutoFatturaR add column Prez3 double"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim ris As OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDbDataAdapter)
            sql = "UPDATE ContenutoFatturaR SET Prez3=PrezzoUni"
            cmd = New OleDbCommand(sql, Conn)
            cmd.ExecuteScalar()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try

        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "SELECT count(Prez3) FROM ContenutoRicevutaFiscale"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "alter table ContenutoRicevutaFiscale add column Prez3 double"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim ris As OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDbDataAdapter)
            sql = "UPDATE ContenutoRicevutaFiscale SET Prez3=PrezzoUni"
            cmd = New OleDbCommand(sql, Conn)
            cmd.ExecuteScalar()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try

        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "SELECT count(Prez3) FROM ContenutoOrdinazione"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "alter table ContenutoOrdinazione add column Prez3 double"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim ris As OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDbDataAdapter)
            sql = "UPDATE ContenutoOrdinazione SET Prez3=PrezzoUni"
            cmd = New OleDbCommand(sql, Conn)
            cmd.ExecuteScalar()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try

        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "SELECT count(Prez3) FROM ContenutoPreventivo"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "alter table ContenutoPreventivo add column Prez3 double"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim ris As OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDbDataAdapter)
            sql = "UPDATE ContenutoPreventivo SET Prez3=PrezzoUni"
            cmd = New OleDbCommand(sql, Conn)
            cmd.ExecuteScalar()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Only MaterialeD is probed, yet the repair adds both MaterialeD and MaterialeS, so the
    ''' presence of MaterialeD stands for the pair. No UPDATE follows these two ALTERs.
    ''' </summary>
    Private Sub TabLentineScheda()
        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "SELECT count(MaterialeD) FROM LentineScheda"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "alter table LentineScheda add column MaterialeD text(255) DEFAULT ' '"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim ris As OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDbDataAdapter)
            sql = "alter table LentineScheda add column MaterialeS text(255) DEFAULT ' '"
            cmd = New OleDbCommand(sql, Conn)
            cmd.ExecuteScalar()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Probes the Scheda21Punti table with count(*). When the table is missing, it is created with
    ''' a COUNTER key (Jet's auto-number) and 27 text fields, CampoA1 to CampoA27.
    ''' </summary>
    Private Sub Tab21Punti()
        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "SELECT count(*) FROM Scheda21Punti"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            ' The statement is assembled in pieces. Each piece starts with a space after the
            ' previous trailing comma, so column names never run together.
            sql = "create table Scheda21Punti (ID COUNTER primary key ,CampoA1 text(50), CampoA2 text(50),"
            sql = sql & " CampoA3 text(50), CampoA4 text(50), CampoA5 text(50), CampoA6 text(50), CampoA7 text(50),"
            sql = sql & " CampoA8 text(50), CampoA9 text(50), CampoA10 text(50), CampoA11 text(50), CampoA12 text(50),"
            sql = sql & " CampoA13 text(50), CampoA14 text(50), CampoA15 text(50), CampoA16 text(50), CampoA17 text(50),"
            sql = sql & " CampoA18 text(50), CampoA19 text(50), CampoA20 text(50), CampoA21 text(50), CampoA22 text(50),"
            sql = sql & " CampoA23 text(50), CampoA24 text(50), CampoA25 text(50), CampoA26 text(50), CampoA27 text(50))"

            Dim cmd As New OleDbCommand(sql, Conn)

            Dim ris As OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDbDataAdapter)

            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates TessereFidelity when the count(*) probe fails. The table holds a card code, a client
    ''' id, an entry date, ten point counters starting at 0 and four notes.
    ''' </summary>
    Private Sub TabFidelity()
        Dim Conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "SELECT count(*) FROM TessereFidelity"
            Dim cmd As New OleDbCommand(sql, Conn)
            Dim reader As OleDbDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "create table TessereFidelity (ID COUNTER primary key ,Codice text(50), IDCliente text(50),"
            ' The later pieces begin directly after a comma, which Jet accepts without a
            ' separating space.
            sql = sql & "DataIN date,PuntiA1 int DEFAULT 0,PuntiA2 int DEFAULT 0,PuntiA3 int DEFAULT 0,PuntiA4 int DEFAULT 0,PuntiA5 int DEFAULT 0,"
            sql = sql & "PuntiA6 int DEFAULT 0,PuntiA7 int DEFAULT 0,PuntiA8 int DEFAULT 0,PuntiA9 int DEFAULT 0,PuntiA10 int DEFAULT 0,"
            sql = sql & "Note1 text(255),Note2 text(255),Note3 text(255),Note4 text(255))"

            Dim cmd As New OleDbCommand(sql, Conn)

            Dim ris As OleDbDataAdapter = CType(cmd.ExecuteScalar(), OleDbDataAdapter)

            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets the form background from the Sfondo entry in Table19, read through the shared
    ''' objConnection. With no entry, with CampoA1 equal to SfondoBase, or with the file missing,
    ''' the built-in image in ArcImg.PictureBox8 is used; otherwise the file Sfondo plus the stored
    ''' extension is loaded from the startup folder.
    ''' </summary>
    Private Sub ControlloSfondo()

        ' A runtime error anywhere below jumps to the label at the end. On a normal run control
        ' also falls through to that label, where an Err.Number of 0 skips the handler.
        On Error GoTo err_ControlloSfondo

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String
        sql = "SELECT count(*) FROM Table19 WHERE CODICE='Sfondo'"
        Dim cmd As New OleDbCommand(sql, objConnection)
        Dim reader As OleDbDataReader = cmd.ExecuteReader()
        reader.Read()
        Dim conta = reader(0)
        reader.Close()
        ' conta holds the count as an Object, so the comparison with 0 is resolved at run time.
        If conta > 0 Then
            sql = "SELECT CampoA1,CampoA2 FROM Table19 WHERE CODICE='Sfondo'"
            Dim cmdTime As New OleDbCommand(sql, objConnection)
            Dim readerTime As OleDbDataReader = cmdTime.ExecuteReader()
            readerTime.Read()
            ' CampoA1 names the background and CampoA2 holds the file extension. A null in either
            ' makes CStr raise, which sends control to the error handler.
            Dim sfondo As String = CStr(readerTime(0))
            Dim ext As String = CStr(readerTime(1))
            readerTime.Close()

            If sfondo = "SfondoBase" Then
                Me.BackgroundImage = ArcImg.PictureBox8.Image
            Else
                ' Example: with CampoA2 equal to jpg, the file checked is Sfondo.jpg beside the
                ' executable. It is loaded into PictureBox9, and the form then takes that
                ' control's Image.
                If File.Exists(Application.StartupPath & "\Sfondo." & ext) Then
                    ArcImg.PictureBox9.Load(Path.Combine(Application.StartupPath, "Sfondo." & ext))
                    Me.BackgroundImage = ArcImg.PictureBox9.Image
                Else
                    Me.BackgroundImage = ArcImg.PictureBox8.Image
                End If
            End If

        Else
            Me.BackgroundImage = ArcImg.PictureBox8.Image
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

err_ControlloSfondo:

        ' The handler closes objConnection so that later users of the shared connection find it
        ' closed. It then shows the error number in a message box and appends one line to
        ' Error.log in the startup folder.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            ' Day, month, hour and minute are written without zero padding, so minute 7 appears as
            ' 7, not 07.
            Dim skatole() As String = {Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine}
            File.AppendAllText(path, String.Concat(skatole))
        Else
        End If

    End Sub
    ''' <summary>
    ''' Turns a number into text with a comma as decimal separator and at least two decimals. For
    ''' example, 12.5 becomes 12,50, 7 becomes 7,00, 3.14 stays 3,14, and 1.234 stays 1,234, because
    ''' only a single trailing decimal is padded. A Nothing argument raises NullReferenceException
    ''' on ToString.
    ''' </summary>
    Public Function ControlloDecimali(ByVal Cifra As Object) As String
        ' ToString follows the current culture, so the text may already contain a comma. The
        ' Replace makes the dot form and the comma form end up the same.
        Dim xStringa As String = Cifra.ToString().Replace(".", ",")
        If xStringa.Contains(",") Then
            ' Looks at the second-to-last character. When it is the comma, exactly one digit
            ' follows it, so a single zero is appended.
            If xStringa(xStringa.Length - 2) = "," Then
                xStringa = xStringa & "0"
            End If
        Else
            ' No separator at all means a whole number, which gets ,00.
            xStringa = xStringa & ",00"
        End If
        Return xStringa
    End Function

    ''' <summary>
    ''' Runs the MySQL upgrade steps one after another; each step opens its own connections from the
    ''' TextBoxi fields. The order carries dependencies. iTabFattureR creates FattureR before
    ''' iTabFattureR2 adds NumeroR and iTabFattureR3 copies NumeroR into NumeroRBis. iTabFattureR
    ''' and iTabRicFisc create ContenutoFatturaR and ContenutoRicevutaFiscale before iTabFattPrez3
    ''' alters them. MerceOrdinata and MercePrenotata are created before their extra columns are
    ''' added.
    ''' </summary>
    Public Sub AggiornaDBINTERNET()


        ' No Try surrounds these calls, so an exception raised by one step stops every step after
        ' it.
        iTabFidelity()
        iTab21Punti()
        iTabLentineScheda()
        iTabFatture()
        iTabScadenzario()
        iTabVisite()
        iTabFornitori()
        iTabOrdinazioni()
        iTabFattureR()
        iTabFattureR2()
        iTabFattureR3()
        iTabRicFisc()
        iTabReteOnLine()
        iTabAGG()
        iTabAllarme()
        iTabNumeroV()
        iTabPrivacy()
        iTabVisiteTI()
        iTabFattPrez3()
        iTabTab03RF()
        iTab19Client()
        iTORVALIOOpzioni()
        iTabTab03RF2()
        iTabMaterialeDistinct()
        iTabCodaStampaCodBar()
        iTabStatCli()
        iTabMaterialeIVAconsigliata()
        iTabIvaFatture()
        iTabIvaFattureR()
        iTabIvaRicFisc()
        iTabIvaOrdinazioni()
        iTabIvaPreventivi()
        iTab19ModuloMOD2()
        iTabFatturaIvaPerCassa()

        iTabAGGxAGG()
        iTabAGGxListini()
        iTabPermessoListini()
        iTabFattureMarchioCE()
        iTabModPointFidelity()

        iTabMercePeso()
        iTabOrdinazioniconsegna()
        iTabMerceOrdinata()
        iTabMerceOrdinata2()
        iTabMerceOrdinata3()
        iTabContOrdinIDMerce()
        iTabMercePrenotata()
        iTabMercePrenotata2()
        iTabStoricoListaVendite()

        iTabOrdinazioniGiorniConsegna()

        iTabPrimaVolta()
        iTabAGGxyz()

        iTabFtPa()

        iTabDateListini()

        iTabBAdvisor()
        iTabManuale()
    End Sub
    ''' <summary>
    ''' Creates the BAdvisor table with nine text columns when count(*) on it fails, then stores one
    ''' fixed row in it.
    ''' </summary>
    Private Sub iTabBAdvisor()
        Dim Conn As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "SELECT count(*) FROM BAdvisor"
            Dim cmd As New MySqlCommand(sql, Conn)
            Dim reader As MySqlDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "create table BAdvisor (ID int NOT NULL AUTO_INCREMENT primary key,Bsso text(255),BTot text(255),Bica text(255),Bino text(255),Boni text(255),Bita text(255),Brio text(255),Bunt text(255),Bnet text(255))"
            Dim cmd As New MySqlCommand(sql, Conn)
            Dim ris As MySqlDataAdapter = CType(cmd.ExecuteScalar, MySqlDataAdapter)

            ' The seed row is inserted only in the branch that has just created the table. Later
            ' runs pass the probe, so a second copy is never added.
            sql = "INSERT INTO  BAdvisor (Bsso,BTot,Bica,Bino,Boni,Bita,Brio,Bunt,Bnet) VALUES ('002','091','268','343','433','945','609','687','843')"
            cmd = New MySqlCommand(sql, Conn)
            Dim ris2 As MySqlDataAdapter = CType(cmd.ExecuteScalar, MySqlDataAdapter)

            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Finally
            ' Finally disposes the connection on every path, including when an exception leaves
            ' the catch branch.
            Conn.Dispose()
        End Try
    End Sub
#Region "AGGIORNAMENTI DI ARCHIVIO MySQL"

    ''' <summary>
    ''' MySQL copies of the Access upgrade steps in AggiornaDB001, run by AggiornaDBINTERNET on the
    ''' server in TextBoxiIndirizzo/iDatabase. Same probe-and-create pattern as iTabBAdvisor.
    ''' </summary>
    Private Sub iTabFidelity()
        ' Uses the same columns as the Access table, with VARCHAR in place of text and
        ' AUTO_INCREMENT in place of COUNTER. No rows are seeded.
        iCreaTabellaSeManca("TessereFidelity", "create table TessereFidelity (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Codice VARCHAR(50), IDCliente VARCHAR(50),DataIN date,PuntiA1 int DEFAULT 0,PuntiA2 int DEFAULT 0,PuntiA3 int DEFAULT 0,PuntiA4 int DEFAULT 0,PuntiA5 int DEFAULT 0,PuntiA6 int DEFAULT 0,PuntiA7 int DEFAULT 0,PuntiA8 int DEFAULT 0,PuntiA9 int DEFAULT 0,PuntiA10 int DEFAULT 0,Note1 VARCHAR(255),Note2 VARCHAR(255),Note3 VARCHAR(255),Note4 VARCHAR(255))")
    End Sub

    Private Sub iTab21Punti()
        ' The loop appends one column per pass: after i = 1 the text ends in ", CampoA1
        ' VARCHAR(50)", and after i = 27 it ends in ", CampoA27 VARCHAR(50)". The closing
        ' parenthesis is added in the call.
        Dim sql As String = "create table Scheda21Punti (ID INTEGER NOT NULL AUTO_INCREMENT primary key"
        For i As Integer = 1 To 27
            sql &= ", CampoA" & i & " VARCHAR(50)"
        Next
        iCreaTabellaSeManca("Scheda21Punti", sql & ")")
    End Sub

    Private Sub iTabLentineScheda()
        ' MaterialeD is the probe for both columns, so the two ALTERs run together or not at all.
        iAggiungiColonneSeMancano("LentineScheda", "MaterialeD", "alter table LentineScheda add column MaterialeD VARCHAR(255) DEFAULT ''", "alter table LentineScheda add column MaterialeS VARCHAR(255) DEFAULT ''")
    End Sub

    Private Sub iTabFatture()
        iAggiungiColonneSeMancano("Fatture", "Numerazione", "alter table Fatture add column Numerazione VARCHAR(50) DEFAULT ''")
    End Sub

    Private Sub iTabScadenzario()
        ' Three separate calls, each with its own probe and connection, so each of LAC, VISITA and
        ' Buste is added only if that column itself is missing. No UPDATE follows; the DEFAULT 0
        ' in each ALTER is all these columns get.
        iAggiungiColonneSeMancano("Scadenzario", "LAC", "alter table Scadenzario add column LAC int DEFAULT 0")
        iAggiungiColonneSeMancano("Scadenzario", "VISITA", "alter table Scadenzario add column VISITA int DEFAULT 0")
        iAggiungiColonneSeMancano("Scadenzario", "Buste", "alter table Scadenzario add column Buste int DEFAULT 0")
    End Sub

    Private Sub iTabVisite()
        ' The new DataControllo takes each row's Data value, so existing visits start with a
        ' control date equal to the visit date.
        iAggiungiColonneSeMancano("Visite", "DataControllo", "alter table Visite add column DataControllo date", "UPDATE Visite SET DataControllo=Data")
    End Sub

    Private Sub iTabFornitori()
        ' NomeMerce starts as a copy of RagioneSociale for every existing supplier.
        iAggiungiColonneSeMancano("Fornitori", "NomeMerce", "alter table Fornitori add column NomeMerce VARCHAR(255)", "UPDATE Fornitori SET NomeMerce=RagioneSociale")
    End Sub

    Private Sub iTabOrdinazioni()
        ' Confermato is added with default NO, and no UPDATE follows.
        iAggiungiColonneSeMancano("Ordinazioni", "Confermato", "alter table Ordinazioni add column Confermato VARCHAR(255) default 'NO'")
    End Sub

    Private Sub iTabFattureR()
        ' The client, content and header tables are created only when FattureR itself was just
        ' created; if FattureR already exists, these three are not checked. iEsegui has no catch,
        ' so a companion table that already exists makes this step raise.
        If iCreaTabellaSeManca("FattureR", "create table FattureR (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Numero int, Giorno int, Mese int, Anno int, Pagamento VARCHAR(255), ST int, SIN int, SIM int, ARTIVA VARCHAR(50), Numerazione VARCHAR(50))") Then
            iEsegui("create table ClienteFatturaR (Fattura int primary key ,RagSociale VARCHAR(255),Cognome VARCHAR(255),Nome VARCHAR(255),Città VARCHAR(255),Via VARCHAR(255),N VARCHAR(255),CAP VARCHAR(255),Piva VARCHAR(255),CF VARCHAR(255),Stato VARCHAR(255),Provincia VARCHAR(255),Intestazione VARCHAR(255))")
            iEsegui("create table ContenutoFatturaR (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Fattura int,Descrizione VARCHAR(255),Un VARCHAR(255),Quantità int,PrezzoUni Double(19,2),AliquotaIVA double(19,4),Sconto Double(19,2),CODICE VARCHAR(255))")
            iEsegui("create table IntestazioneFatturaR (Fattura int,Nome VARCHAR(255),Via VARCHAR(255),N VARCHAR(255),CAP VARCHAR(255),Citta VARCHAR(255),Stato VARCHAR(255),Piva VARCHAR(255),CF VARCHAR(255),Reg VARCHAR(255),Logo VARCHAR(255))")
        End If
    End Sub

    Private Sub iTabFattureR2()
        ' Needs FattureR to exist, which is why iTabFattureR runs first.
        iAggiungiColonneSeMancano("FattureR", "NumeroR", "alter table FattureR add column NumeroR int default 0")
    End Sub

    Private Sub iTabFattureR3()
        ' The UPDATE copies the integer NumeroR into the text column NumeroRBis, so this step
        ' depends on iTabFattureR2 having added NumeroR.
        iAggiungiColonneSeMancano("FattureR", "NumeroRBis", "alter table FattureR add column NumeroRBis VARCHAR(255)", "UPDATE FattureR SET NumeroRBis=NumeroR")
    End Sub

    Private Sub iTabRicFisc()
        ' Works like iTabFattureR for the receipt tables: the three companion tables are created
        ' only together with RicevuteFiscali.
        If iCreaTabellaSeManca("RicevuteFiscali", "create table RicevuteFiscali (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Numero int, Giorno int, Mese int, Anno int, Pagamento VARCHAR(255), ST int, SIN int, SIM int, ARTIVA VARCHAR(50), Numerazione VARCHAR(50))") Then
            iEsegui("create table ClienteRicevutaFiscale (Fattura int primary key ,RagSociale VARCHAR(255),Cognome VARCHAR(255),Nome VARCHAR(255),Città VARCHAR(255),Via VARCHAR(255),N VARCHAR(255),CAP VARCHAR(255),Piva VARCHAR(255),CF VARCHAR(255),Stato VARCHAR(255),Provincia VARCHAR(255),Intestazione VARCHAR(255))")
            iEsegui("create table ContenutoRicevutaFiscale (ID INTEGER NOT NULL AUTO_INCREMENT primary key ,Fattura int,Descrizione VARCHAR(255),Un VARCHAR(255),Quantità int,PrezzoUni double(19,2),AliquotaIVA double(19,4),Sconto double(19,2),CODICE VARCHAR(255))")
            iEsegui("create table IntestazioneRicevutaFiscale (Fattura int,Nome VARCHAR(255),Via VARCHAR(255),N VARCHAR(255),CAP VARCHAR(255),Citta VARCHAR(255),Stato VARCHAR(255),Piva VARCHAR(255),CF VARCHAR(255),Reg VARCHAR(255),Logo VARCHAR(255))")
        End If
    End Sub

    ''' <summary>
    ''' As TabVisiteTI: SistemaVisite becomes 0 when some visit has an empty Sistema, else 1.
    ''' </summary>
    Private Sub iTabVisiteTI()
        ' The first count only proves that Visite has a Sistema column. Its result is overwritten
        ' by the second count.
        Dim Conn As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim sql As String
            sql = "SELECT count(Sistema) FROM Visite"
            Dim cmd As New MySqlCommand(sql, Conn)
            Dim reader As MySqlDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            sql = "SELECT count(Sistema) FROM Visite WHERE Sistema=''"
            cmd = New MySqlCommand(sql, Conn)
            reader = cmd.ExecuteReader()
            reader.Read()
            conta = reader(0)
            reader.Close()
            ' Example: two visits with an empty Sistema give conta 2, so SistemaVisite.Text
            ' becomes 0; none gives 1. The integers are converted to the strings 0 and 1 on
            ' assignment.
            If conta > 0 Then
                SistemaVisite.Text = 0
            Else
                SistemaVisite.Text = 1
            End If
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            ' When the column is missing, it is added and every row is set to a single space.
            ' SistemaVisite keeps its previous text in this run.
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim cmd As New MySqlCommand("alter table Visite add column Sistema VARCHAR(255)", Conn)
            cmd.ExecuteScalar()
            cmd = New MySqlCommand("UPDATE Visite SET Sistema=' '", Conn)
            cmd.ExecuteScalar()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        End Try
    End Sub

    Private Sub iTabFattPrez3()
        For Each Tabella As String In New String() {"ContenutoFattura", "ContenutoFatturaR", "ContenutoRicevutaFiscale", "ContenutoOrdinazione", "ContenutoPreventivo"}
            ' Example for Tabella equal to ContenutoOrdinazione: the probe is count(Prez3) on that
            ' table, and the repair adds Prez3 double(19,4), then copies PrezzoUni into it. Each
            ' table is probed on its own, so a missing column in one table does not affect the
            ' others.
            iAggiungiColonneSeMancano(Tabella, "Prez3", "alter table " & Tabella & " add column Prez3 double(19,4)", "UPDATE " & Tabella & " SET Prez3=PrezzoUni")
        Next
    End Sub

    Private Sub iTabFattureMarchioCE()
        ' MarchioCE gets DEFAULT NO, and the UPDATE also writes NO into every existing invoice.
        iAggiungiColonneSeMancano("Fatture", "MarchioCE", "alter table Fatture add column MarchioCE VARCHAR(255) DEFAULT 'NO'", "UPDATE Fatture SET MarchioCE='NO'")
    End Sub

    Private Sub iTabModPointFidelity()
        ' The GOLD, SILVER, IVORY and STAR rows are inserted only when the table was just created,
        ' so a rerun never duplicates them. An existing table keeps whatever rows it has.
        If iCreaTabellaSeManca("SetPointFidelity", "create table SetPointFidelity (ID INTEGER NOT NULL AUTO_INCREMENT primary key, Tipo VARCHAR(50), Valore double(19,4))") Then
            iEsegui("INSERT INTO SetPointFidelity (Tipo,Valore) VALUES ('GOLD','10')")
            iEsegui("INSERT INTO SetPointFidelity (Tipo,Valore) VALUES ('SILVER','1')")
            iEsegui("INSERT INTO SetPointFidelity (Tipo,Valore) VALUES ('IVORY','1')")
            iEsegui("INSERT INTO SetPointFidelity (Tipo,Valore) VALUES ('STAR','50')")
        End If
    End Sub

    Private Sub iTabMercePeso()
        ' Peso is the probe, and its absence also triggers the three MODIFY statements that turn
        ' Movimenti.Quantita, Table20.CampoN1 and StatCli.Qta into double(19,4). Once Peso exists,
        ' none of the four statements runs again.
        iAggiungiColonneSeMancano("Movimenti", "Peso", "alter table Movimenti add column Peso VARCHAR(255)", "alter table Movimenti modify Quantita double(19,4)", "alter table Table20 modify CampoN1 double(19,4)", "alter table StatCli modify Qta double(19,4)")
    End Sub

    Private Sub iTabOrdinazioniconsegna()
        ' Consegnata is added with DEFAULT 0 and no UPDATE.
        iAggiungiColonneSeMancano("Ordinazioni", "Consegnata", "alter table Ordinazioni add column Consegnata int DEFAULT 0")
    End Sub

    Private Sub iTabMerceOrdinata()
        ' New rows default to IDPrenotazione 0 and Consegnata NO. The Descrizione and
        ' IDCOrdinazione columns come from the two steps that follow, not from this CREATE.
        iCreaTabellaSeManca("MerceOrdinata", "create table MerceOrdinata (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDOrdinazione int, IDPrenotazione int default 0, DataOrdinazione Date, DataConsegna Date, DataPrevista Date, IDMerce int, Qta int, Consegnata VARCHAR(2) default 'NO')")
    End Sub

    Private Sub iTabMerceOrdinata2()
        ' Runs after iTabMerceOrdinata, so the table is already there; only Descrizione is added.
        iAggiungiColonneSeMancano("MerceOrdinata", "Descrizione", "alter table MerceOrdinata add column Descrizione VARCHAR(255)")
    End Sub

    Private Sub iTabMerceOrdinata3()
        ' Adds IDCOrdinazione on its own probe, independent of Descrizione.
        iAggiungiColonneSeMancano("MerceOrdinata", "IDCOrdinazione", "alter table MerceOrdinata add column IDCOrdinazione int")
    End Sub

    Private Sub iTabContOrdinIDMerce()
        ' IDMerce is probed and stands for both IDMerce and Caricata. The two are added in that
        ' order, each starting at 0.
        iAggiungiColonneSeMancano("ContenutoOrdinazione", "IDMerce", "alter table ContenutoOrdinazione add column IDMerce int DEFAULT 0", "alter table ContenutoOrdinazione add column Caricata int DEFAULT 0")
    End Sub

    Private Sub iTabMercePrenotata()
        ' Creates the reservations table; Consegnata defaults to NO and Acconto holds an amount
        ' with four decimals.
        iCreaTabellaSeManca("MercePrenotata", "create table MercePrenotata (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDMerce int, IDMerceOrdinata int, IDCliente int, QtaPrenotata int, Consegnata VARCHAR(2) default 'NO', Acconto double(19,4))")
    End Sub

    Private Sub iTabMercePrenotata2()
        ' The probe names Ritirata, the second column added, while RitirataSINO is added first.
        ' The existence of Ritirata is what marks this step as done.
        iAggiungiColonneSeMancano("MercePrenotata", "Ritirata", "alter table MercePrenotata add column RitirataSINO VARCHAR(2) default 'NO'", "alter table MercePrenotata add column Ritirata date")
    End Sub

    Private Sub iTabStoricoListaVendite()
        ' Creates the sales history table; CH and IVA are TEXT columns, not numbers.
        iCreaTabellaSeManca("StoricoListaVendite", "create table StoricoListaVendite (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDLista int, IDMerce int, Descrizione VARCHAR(255), Qta int, PrezzoUnitario double(19,4), CodiceInterno VARCHAR(255), CH TEXT, IVA TEXT, DataLista date)")
    End Sub

    Private Sub iTabOrdinazioniGiorniConsegna()
        ' GiorniConsegna is added with DEFAULT 0 and no UPDATE.
        iAggiungiColonneSeMancano("Ordinazioni", "GiorniConsegna", "alter table Ordinazioni add column GiorniConsegna int DEFAULT 0")
    End Sub

    Private Sub iTabPrimaVolta()
        ' Creates PrimaVolta only if it is missing; no rows are inserted here.
        iCreaTabellaSeManca("PrimaVolta", "create table PrimaVolta (ID INTEGER NOT NULL AUTO_INCREMENT primary key, IDver int, Testo VARCHAR(255), Fatto int)")
    End Sub

    ''' <summary>
    ''' Counts the rows of Tabella on the MySQL server and, when that fails, runs Creazione. True
    ''' when the table was created.
    ''' </summary>
    Private Function iCreaTabellaSeManca(ByVal Tabella As String, ByVal Creazione As String) As Boolean
        ' Tabella is concatenated into the query text, so it has to be a plain table name; every
        ' caller here passes a literal.
        Dim Conn As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim cmd As New MySqlCommand("SELECT count(*) FROM " & Tabella, Conn)
            Dim reader As MySqlDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
            ' Returning False inside Try still passes through Finally, which disposes the
            ' connection.
            Return False
        Catch ex As Exception
            ' Any failure of the probe is read as a missing table. If Open itself failed, the
            ' second Open raises, and the exception leaves the function after Finally has run.
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            Dim cmd As New MySqlCommand(Creazione, Conn)
            Dim ris As MySqlDataAdapter = CType(cmd.ExecuteScalar, MySqlDataAdapter)
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
            ' True tells callers such as iTabFattureR, iTabRicFisc and iTabModPointFidelity to run
            ' their follow-up statements.
            Return True
        Finally
            Conn.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Probes Colonna in Tabella on the MySQL server and, when that fails, runs the Istruzioni in
    ''' order (the ALTERs, then the UPDATE of the existing rows).
    ''' </summary>
    Private Sub iAggiungiColonneSeMancano(ByVal Tabella As String, ByVal Colonna As String, ByVal ParamArray Istruzioni() As String)
        Dim Conn As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            ' Counting Colonna raises when the column is missing; the value in conta itself is
            ' never used.
            Dim cmd As New MySqlCommand("SELECT count(" & Colonna & ") FROM " & Tabella, Conn)
            Dim reader As MySqlDataReader = cmd.ExecuteReader()
            reader.Read()
            Dim conta = reader(0)
            reader.Close()
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Catch ex As Exception
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If
            ' Statements run in the order given, each as its own command with no transaction
            ' around them, so a failure midway leaves the earlier statements applied and raises
            ' out to the caller. An empty Istruzioni list runs nothing.
            For Each sql As String In Istruzioni
                Dim cmd As New MySqlCommand(sql, Conn)
                Dim ris As MySqlDataAdapter = CType(cmd.ExecuteScalar, MySqlDataAdapter)
            Next
            If Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
        Finally
            Conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs one statement on the MySQL server (the tables and rows that go with a created table).
    ''' </summary>
    Private Sub iEsegui(ByVal sql As String)
        Dim Conn As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        ' Opens a fresh connection for this one statement. With no Try here, any error goes
        ' straight to the caller.
        Conn.Open()
        Dim cmd As New MySqlCommand(sql, Conn)
        Dim ris As MySqlDataAdapter = CType(cmd.ExecuteScalar, MySqlDataAdapter)
        Conn.Close()
    End Sub
#End Region

End Class
