' Makes sure two tables exist in the Jet database whose file path is typed in TextBox5, and
' creates each one when it is absent. Each method probes its table with a count query. Any
' exception during that probe sends control to the catch block, which runs a CREATE TABLE
' statement instead. Each method opens and disposes its own connection, so they share no state and
' can run in either order.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Net.Mail
Imports Microsoft.Office.Interop
Partial Public Class Principale
    Inherits System.Windows.Forms.Form


    Private Sub TabParitiaDoppia()
        Dim Connessione As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Dim sSQL As String
        Try

            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' The count only matters as a probe: if PartitaDoppia is missing, executing this
            ' throws and the catch block creates the table.
            sSQL = "SELECT count(*) FROM PartitaDoppia"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim rdr As OleDbDataReader = cmd.ExecuteReader()
            rdr.Read()
            Dim scalar As Object = rdr.Item(0)
            rdr.Close()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Catch ex As Exception
            ' The probe may have failed before or after opening, so the connection is reopened
            ' only when it is still closed.
            If Connessione.State = ConnectionState.Closed Then Connessione.Open()
            ' ID is an auto-incrementing Jet COUNTER key, and Nota is a Memo so notes can exceed
            ' 255 characters.
            sSQL = "create table PartitaDoppia (ID COUNTER primary key, IDContoPD int, Descrizione text(255), Movimento text(255), Modalita text(255), Imponibile Double, IVA Double, DataReg Date, Provenienza text(255), IDProvenienza int, Nota Memo)"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()
            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Finally
            ' Runs on both paths, releasing the connection whether the table was found or created.
            Connessione.Dispose()
        End Try
    End Sub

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
            ' Same probe-then-create pattern as the PartitaDoppia check, applied here to the
            ' Manuale table.
            sSQL = "create table Manuale (ID counter primary key,Argomento text(255),Testo memo,Img1 memo,Img2 memo,Audio memo)"
            Dim cmd As OleDbCommand = New OleDbCommand(sSQL, Connessione)
            Dim da As OleDbDataAdapter = cmd.ExecuteScalar()

            If Connessione.State = ConnectionState.Open Then Connessione.Close()
        Finally
            Connessione.Dispose()
        End Try
    End Sub









#Region " creazione manualmente"


#End Region

End Class
