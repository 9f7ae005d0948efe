' Makes sure the Access file whose path is in TextBox5 has the tables and columns the form needs,
' and upgrades an older file in place. Each routine opens its own connection and runs a count
' query as a probe. If the table or column is missing, the probe throws, and its Catch block
' creates the missing part, so a file that already has it is left unchanged. Some branches also
' move data: IvaFatture gets one rate row per invoice, duplicate Merce rows are pruned before
' MerceDistinct is added, and an empty Table03RF is rebuilt with Mod1.
Imports System.Data.OleDb

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "TABELLE"

    ''' <summary>
    ''' The count is only an existence test. Its value is never used, and any error from the probe,
    ''' not only a missing table, leads to the creation branch.
    ''' </summary>
    Private Sub TabIvaFatture()
        Dim MySql As String
        Dim Ocx As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If Ocx.State = ConnectionState.Closed Then Ocx.Open()
            MySql = "SELECT count(*) FROM IvaFatture"
            Dim cmd3 As New OleDbCommand(MySql, Ocx)
            Dim myReaderOcx As OleDbDataReader = cmd3.ExecuteReader()
            myReaderOcx.Read()
            Dim NumRec = myReaderOcx.Item(0)
            myReaderOcx.Close()
            If Ocx.State = ConnectionState.Open Then Ocx.Close()
        Catch ex As Exception
            ' OpzioniIva is created here with a single row, ID 0, holding 0, 4, 10 and 22, and
            ' then IvaFatture is created. These statements sit outside the inner Try, so if either
            ' table already exists, the create fails and the exception leaves the method.
            If Ocx.State = ConnectionState.Closed Then Ocx.Open()
            MySql = "create table OpzioniIva (ID int primary key,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim cmd8 As New OleDbCommand(MySql, Ocx)
            Dim consulta8 As OleDbDataAdapter = cmd8.ExecuteScalar
            'Inserisco parametri base Iva
            MySql = "INSERT INTO OpzioniIva (ID,IVA1,IVA2,IVA3,IVA4) VALUES (0,0,4,10,22)"
            Dim cmd1VV As New OleDbCommand(MySql, Ocx)
            Dim consulta1VV As OleDbDataAdapter = cmd1VV.ExecuteScalar
            MySql = "create table IvaFatture (ID Counter primary key, IDFattura int,IVA1 int,IVA2 int,IVA3 int,IVA4 int)"
            Dim cmd4 As New OleDbCommand(MySql, Ocx)
            Dim consulta4 As OleDbDataAdapter = cmd4.ExecuteScalar
            ' Only the backfill from Fatture is guarded. If it fails, both new tables are dropped
            ' and the error is rethrown, so the next run starts from the probe again.
            Try
            'Se gia esiste la tabella inserisco valori gia esistenti
            MySql = "SELECT count(*) FROM Fatture"
            Dim cmd2 As New OleDbCommand(MySql, Ocx)
            Dim myReaderX2 As OleDbDataReader = cmd2.ExecuteReader()
            myReaderX2.Read()
            Dim NumRec2 As Object = myReaderX2.Item(0)
            myReaderX2.Close()
            ' NumRec2 comes back as Object and is compared late-bound. With no invoices,
            ' IvaFatture stays empty but both tables remain, so the next probe succeeds.
            If NumRec2 > 0 Then
                MySql = "SELECT ID,Giorno,Mese,Anno FROM Fatture"
                Dim cmdF As New OleDbCommand(MySql, Ocx)
                Dim myReaderF As OleDbDataReader = cmdF.ExecuteReader()
                ' The number of Read calls comes from the earlier count, and the result of Read is
                ' not checked. The loop therefore assumes Fatture gains no rows between the two
                ' queries.
                For Ind As Integer = 0 To NumRec2 - 1
                    myReaderF.Read()
                    ' The Date is built from its day, month and year parts, so it does not depend
                    ' on the current culture. For example, Giorno 5, Mese 3, Anno 2012 gives
                    ' 5 March 2012, which falls between the two limits and gets 21.
                    Dim dta As Date = New Date(CInt(myReaderF.Item(3)), CInt(myReaderF.Item(2)), CInt(myReaderF.Item(1)))
                    ' Only IVA4 depends on the invoice date: 20 before the first limit, 21 before
                    ' the second, and 22 after that, which matches the default row in OpzioniIva.
                    ' Both comparisons are strict, so an invoice dated exactly on a limit gets the
                    ' higher value.
                    If dta < New Date(2011, 9, 17) Then
                        MySql = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,20)"
                    ElseIf dta < New Date(2013, 10, 1) Then
                        MySql = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,21)"
                    Else
                        MySql = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,0,4,10,22)"
                    End If
                    Dim cmdF4 As New OleDbCommand(MySql, Ocx)
                    ' OleDb binds parameters by position, so "@IDFattura" is only a label. The
                    ' value fills the single ? in the INSERT text.
                    cmdF4.Parameters.AddWithValue("@IDFattura", myReaderF.Item(0))
                    Dim consultaF4 As OleDbDataAdapter = cmdF4.ExecuteScalar
                Next
                myReaderF.Close()
            End If
            Catch ex2 As Exception
                ' A partly filled table is removed with its options, so the next run builds them again.
                Ocx.Close()
                ' Closing and reopening means the DROP statements run on a connection with no
                ' reader still pending from the failed loop.
                Ocx.Open()
                Dim cmd9 As New OleDbCommand("drop table IvaFatture", Ocx)
                cmd9.ExecuteNonQuery()
                cmd9 = New OleDbCommand("drop table OpzioniIva", Ocx)
                cmd9.ExecuteNonQuery()
                ' Throw passes ex2 up with its original stack. The Finally block still closes the
                ' connection before the exception leaves.
                Throw
            Finally
                If Ocx.State = ConnectionState.Open Then Ocx.Close()
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' count(IVAconsigliata) fails when the column does not exist, and that failure triggers the
    ''' ALTER. Existing Materiale rows get Null in the new text column.
    ''' </summary>
    Private Sub TabMaterialeIVAconsigliata()
        Dim MySql As String
        Dim Ocx As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If Ocx.State = ConnectionState.Closed Then Ocx.Open()
            MySql = "SELECT count(IVAconsigliata) FROM Materiale"
            Dim cmd3 As New OleDbCommand(MySql, Ocx)
            Dim myReaderOcx As OleDbDataReader = cmd3.ExecuteReader()
            myReaderOcx.Read()
            Dim NumRec = myReaderOcx.Item(0)
            myReaderOcx.Close()
            If Ocx.State = ConnectionState.Open Then Ocx.Close()
        Catch ex As Exception
            If Ocx.State = ConnectionState.Closed Then Ocx.Open()
            MySql = "alter table Materiale add column IVAconsigliata text"
            Dim cmd1 As New OleDbCommand(MySql, Ocx)
            Dim consulta1 As OleDbDataAdapter = cmd1.ExecuteScalar
            If Ocx.State = ConnectionState.Open Then Ocx.Close()
        End Try
    End Sub

    ''' <summary>
    ''' StatCli is created empty when the probe fails. Data and Ora are both Date columns, and the
    ''' ID is an autonumber Counter.
    ''' </summary>
    Private Sub TabStatCli()
        Dim MySql As String
        Dim Ocx As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If Ocx.State = ConnectionState.Closed Then Ocx.Open()
            MySql = "SELECT count(*) FROM StatCli"
            Dim cmd3 As New OleDbCommand(MySql, Ocx)
            Dim myReaderOcx As OleDbDataReader = cmd3.ExecuteReader()
            myReaderOcx.Read()
            Dim NumRec = myReaderOcx.Item(0)
            myReaderOcx.Close()
            If Ocx.State = ConnectionState.Open Then Ocx.Close()
        Catch ex As Exception
            If Ocx.State = ConnectionState.Closed Then Ocx.Open()
            MySql = "create table StatCli (ID Counter primary key, IDCliente int,CodBar text(255), Descrizione text(255), Prezzo double, Data Date, Ora Date, Qta int, CH text, PAG text, IDMerce int, NomeCli text(255), IDDipendente int, NomeDip text(255))"
            Dim cmd1 As New OleDbCommand(MySql, Ocx)
            Dim consulta1 As OleDbDataAdapter = cmd1.ExecuteScalar
            If Ocx.State = ConnectionState.Open Then Ocx.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The probe checks only TabCodaStampaCodBar, but the creation branch builds
    ''' TabCodaCaricoCodBar first and then TabCodaStampaCodBar. The print queue repeats the first
    ''' six columns and adds Pagina, Riga and Colonna.
    ''' </summary>
    Private Sub TabCodaStampaCodBar()
        Dim MySql As String
        Dim Ocx As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If Ocx.State = ConnectionState.Closed Then Ocx.Open()
            MySql = "SELECT count(*) FROM TabCodaStampaCodBar"
            Dim cmd3 As New OleDbCommand(MySql, Ocx)
            Dim myReaderOcx As OleDbDataReader = cmd3.ExecuteReader()
            myReaderOcx.Read()
            Dim NumRec = myReaderOcx.Item(0)
            myReaderOcx.Close()
            If Ocx.State = ConnectionState.Open Then Ocx.Close()
        Catch ex As Exception
            If Ocx.State = ConnectionState.Closed Then Ocx.Open()
            MySql = "create table TabCodaCaricoCodBar (ID Counter primary key, CODBAR text(255), Modello text(255), Colore text(255), Prezzo double, Linea text(255))"
            Dim cmd0 As New OleDbCommand(MySql, Ocx)
            Dim consulta0 As OleDbDataAdapter = cmd0.ExecuteScalar
            MySql = "create table TabCodaStampaCodBar (ID Counter primary key, CODBAR text(255), Modello text(255), Colore text(255), Prezzo double, Linea text(255),Pagina int, Riga int, Colonna int)"
            Dim cmd1 As New OleDbCommand(MySql, Ocx)
            Dim consulta1 As OleDbDataAdapter = cmd1.ExecuteScalar
            If Ocx.State = ConnectionState.Open Then Ocx.Close()
        End Try
    End Sub

    Private Sub TabMaterialeDistinct()
        Dim MySql As String
        Dim Ocx As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If Ocx.State = ConnectionState.Closed Then Ocx.Open()
            MySql = "SELECT count(MerceDistinct) FROM Materiale"
            Dim cmd3 As New OleDbCommand(MySql, Ocx)
            Dim myReaderOcx As OleDbDataReader = cmd3.ExecuteReader()
            myReaderOcx.Read()
            Dim NumRec = myReaderOcx.Item(0)
            myReaderOcx.Close()
            If Ocx.State = ConnectionState.Open Then Ocx.Close()
        Catch ex As Exception
            ' The subquery counts distinct Merce values, because Jet SQL has no COUNT(DISTINCT …).
            ' That count sets how many grouped rows the loop below reads.
            MySql = "SELECT count(*) FROM (SELECT Distinct(Merce) FROM Materiale)"
            Dim cmd1 As New OleDbCommand(MySql, Ocx)
            Dim myReaderOcx1 As OleDbDataReader = cmd1.ExecuteReader
            myReaderOcx1.Read()
            Dim NumRec = myReaderOcx1.Item(0)
            myReaderOcx1.Close()
            ' Rows whose Merce is Null form one group, but "Merce=?" never matches Null. All of
            ' those rows therefore survive the pruning.
            If NumRec > 0 Then
                ' One row for each Merce, with its highest ID. Each DELETE keeps that row and
                ' removes every other row with the same Merce. For example, if Merce 7 sits at IDs
                ' 3 and 9, row 9 is read and row 3 is removed.
                MySql = "SELECT Merce,Max(ID) FROM Materiale GROUP BY Merce ORDER BY Max(ID) DESC"
                Dim cmdX2 As New OleDbCommand(MySql, Ocx)
                Dim myReaderOc2 As OleDbDataReader = cmdX2.ExecuteReader
                ' The loop runs once for each distinct Merce value.
                For x As Integer = 0 To NumRec - 1
                    myReaderOc2.Read()
                    MySql = "DELETE FROM Materiale WHERE Merce=? AND ID<>?"
                    Dim cmd1x2 As New OleDbCommand(MySql, Ocx)
                    cmd1x2.Parameters.AddWithValue("@Merce", myReaderOc2.Item(0))
                    cmd1x2.Parameters.AddWithValue("@ID", myReaderOc2.Item(1))
                    Dim consulta1x2 As OleDbDataAdapter = cmd1x2.ExecuteScalar
                Next
                myReaderOc2.Close()
            End If
            If Ocx.State = ConnectionState.Open Then Ocx.Close()
            If Ocx.State = ConnectionState.Closed Then Ocx.Open()
            ' The column is added only after the pruning. On later runs the probe then succeeds,
            ' so no rows are deleted again. Existing rows get Null in MerceDistinct.
            MySql = "alter table Materiale add column MerceDistinct int"
            Dim cmd2 As New OleDbCommand(MySql, Ocx)
            Dim consulta2 As OleDbDataAdapter = cmd2.ExecuteScalar
            If Ocx.State = ConnectionState.Open Then Ocx.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The probe fails when Table03RF has no Mod1 column. The table is then rebuilt only if it is
    ''' empty. A table that still holds rows keeps its old layout, so the probe fails again on every
    ''' run.
    ''' </summary>
    Private Sub TabTab03RF2()
        Dim MySql As String
        Dim Ocx As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
            If Ocx.State = ConnectionState.Closed Then Ocx.Open()
            MySql = "SELECT count(Mod1) FROM Table03RF"
            Dim cmd3 As New OleDbCommand(MySql, Ocx)
            Dim myReaderOcx As OleDbDataReader = cmd3.ExecuteReader()
            myReaderOcx.Read()
            Dim NumRec = myReaderOcx.Item(0)
            myReaderOcx.Close()
            If Ocx.State = ConnectionState.Open Then Ocx.Close()
        Catch ex As Exception
            If Ocx.State = ConnectionState.Closed Then Ocx.Open()
            MySql = "SELECT count(*) FROM Table03RF"
            Dim cmd1 As New OleDbCommand(MySql, Ocx)
            Dim myReaderOc1 As OleDbDataReader = cmd1.ExecuteReader()
            myReaderOc1.Read()
            Dim NumRec = myReaderOc1.Item(0)
            myReaderOc1.Close()
            ' Only an empty table is dropped, so no rows are lost. It is recreated with CODICE,
            ' CampoA1, Note1 and Mod1, and after that the probe succeeds.
            If NumRec = 0 Then
                MySql = "DROP TABLE Table03RF"
                Dim cmd11 As New OleDbCommand(MySql, Ocx)
                Dim consulta11 As OleDbDataAdapter = cmd11.ExecuteScalar
                MySql = "create table Table03RF (ID Counter primary key, CODICE text(255), CampoA1 text(255), Note1 text(255),Mod1 int)"
                Dim cmd1x As New OleDbCommand(MySql, Ocx)
                Dim consultax As OleDbDataAdapter = cmd1x.ExecuteScalar
            End If
            If Ocx.State = ConnectionState.Open Then Ocx.Close()
        End Try
    End Sub

#End Region

End Class
