' Fills the supplier fields of the form from the first row of DatiFatture. If that table is empty,
' it warns the user and closes the form. The MySQL connection objConnection supplies the company
' data. A second, OleDb connection, objConnectionFTPA, is opened only to turn the stored country
' name into a two-letter code for ComboBox2 and ComboBox3, and is closed again afterwards.
' emettifatturaNORMALE later copies these fields into IntestazioneFattura.
Imports System.IO
Imports System.Net
Imports System.Net.WebClient
Imports System.Xml
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports MySql.Data.MySqlClient
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Math
Imports System.Data.OleDb
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form
#Region "Dichiarazione Variabili"
#End Region
#Region "DatiGenerali"
#Region "IDTrasmittente"
#End Region
#Region "DatiGeneraliDocumento"

#End Region
#End Region
#Region "Funzioni MELE-MAIUSCOLE"
#End Region



    Private Sub CaricaDatiIntestazioneDatiSocietari()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSql As String
        Dim intDatiFatture As Integer
        strSql = "SELECT count(*) FROM DatiFatture"
        Dim stmSelezionaDatiFatture As New MySqlCommand(strSql, objConnection)
        Dim objDataReaderDatiFatture As MySqlDataReader = stmSelezionaDatiFatture.ExecuteReader
        objDataReaderDatiFatture.Read()
        intDatiFatture = objDataReaderDatiFatture(0)
        ' The count reader must be closed before the next command, because a MySQL connection
        ' allows only one open reader at a time.
        objDataReaderDatiFatture.Close()
        If intDatiFatture > 0 Then
            strSql = "SELECT * FROM DatiFatture"
            Dim strInsert As New MySqlCommand(strSql, objConnection)
            Dim objDataReaderDatiFattureTrova As MySqlDataReader = strInsert.ExecuteReader
            objDataReaderDatiFattureTrova.Read()
            ' GROUPBOX CEDENTE/PRESTATORE (o Fornitore)
            ' DatiAnagrafici
            TextBox12.Text = (objDataReaderDatiFattureTrova(8)).ToString 'PartitaIVA
            ' When column 7 holds no tax code, the VAT number from column 8 is used in its place.
            If (objDataReaderDatiFattureTrova(7)).ToString <> "" Then 'CodiceFiscale
                TextBox11.Text = (objDataReaderDatiFattureTrova(7)).ToString
            Else
                TextBox11.Text = (objDataReaderDatiFattureTrova(8)).ToString 'PartitaIVA
            End If
            ' Codice EORI 
            TextBox13.Text = (objDataReaderDatiFattureTrova(1)).ToString 'Codice EORI
            ' Sede
            TextBox23.Text = (objDataReaderDatiFattureTrova(2)).ToString 'Indirizzo
            TextBox24.Text = (objDataReaderDatiFattureTrova(3)).ToString 'NumeroCivico
            TextBox25.Text = (objDataReaderDatiFattureTrova(4)).ToString 'CAP
            ' Column 5 holds the city with the province in brackets, so "Roma (RM)" gives "Roma "
            ' here and "(RM)" below. Without a "(", LastIndexOf returns -1 and Substring throws,
            ' so the whole value becomes the city.
            Try
                TextBox26.Text = (objDataReaderDatiFattureTrova(5)).ToString.Substring(0, (objDataReaderDatiFattureTrova(5)).ToString.LastIndexOf("("))
            Catch ex As Exception
                TextBox26.Text = (objDataReaderDatiFattureTrova(5)).ToString
            End Try
            ' Four characters from the last "(" are taken. A missing bracket, or fewer than four
            ' characters left, throws and leaves the field empty.
            Try
                TextBox27.Text = (objDataReaderDatiFattureTrova(5)).ToString.Substring((objDataReaderDatiFattureTrova(5)).ToString.LastIndexOf("("), 4)
            Catch ex As Exception
                TextBox27.Text = ""
            End Try
            If objConnectionFTPA.State = ConnectionState.Closed Then objConnectionFTPA.Open()
            Try
                ' Apostrophes in the country name are doubled so they stay inside the SQL string
                ' literal.
                strSql = "SELECT codice FROM ISO31661ALPHA2 WHERE stato='" & (objDataReaderDatiFattureTrova(6)).ToString.Replace("'", "''") & "'"
                Dim cmd As New OleDbCommand(strSql, objConnectionFTPA)
                Dim daReader As OleDbDataReader = cmd.ExecuteReader
                ' If no row matches, Read returns False and reading daReader(0) throws, so the
                ' catch falls back to "IT".
                daReader.Read()
                ComboBox2.SelectedItem = daReader(0).ToString 'Nazione
                ComboBox3.SelectedItem = daReader(0).ToString
                daReader.Close()
            Catch ex As Exception
                ComboBox2.SelectedItem = "IT" 'Nazione
                ComboBox3.SelectedItem = "IT"
            End Try
            If objConnectionFTPA.State = ConnectionState.Open Then objConnectionFTPA.Close()
            objDataReaderDatiFattureTrova.Close()
        Else
            ' The form cannot continue without company data, so it is closed.
            MsgBox("Inserire i dati societari per poter continuare.", MsgBoxStyle.Critical)
            Me.Close()
            Exit Sub
        End If
    End Sub

End Class
