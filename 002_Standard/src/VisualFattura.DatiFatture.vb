' Reads the issuer's own details from the DatiFatture table and builds a date string from form
' controls, for electronic invoicing. Each lookup opens the shared objConnection if it is closed,
' runs the same select, reads the first row, takes one column by its position, closes the reader
' and leaves the connection open. Every lookup therefore depends on the column order of
' DatiFatture, not on column names. The functions declare no return type, so callers receive
' Object values.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Web.Mail
Imports System.Web

Partial Public Class VisualFattura
    Inherits System.Windows.Forms.Form

#Region "FATTURAZIONE ELETTRONICA"

    ''' <summary>
    ''' Builds a year-month-day string from ComboBox1 (year), ComboBox9 (month) and column 2 of the
    ''' selected DataGridView4 row (day). A month or day below 10 gets a leading "0", so month 3 and
    ''' day 7 give "-03-07". The month and day must be numeric for Int to succeed, and a row must be
    ''' selected.
    ''' </summary>
    Public Function DataFtPr()
        Dim Giorno As String
        Dim Mese As String = ""
        Giorno = ""
        If Int(ComboBox9.Text) < 10 Then
            Mese = "0"
        End If
        If Int(DataGridView4.Item(2, DataGridView4.CurrentRow.Index).Value) < 10 Then
            Giorno = "0"
        End If
        DataFtPr = ComboBox1.Text & "-" & Mese & ComboBox9.Text & "-" & Giorno & DataGridView4.Item(2, DataGridView4.CurrentRow.Index).Value
    End Function
    Public Function MioCF()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim MioCodFis As String
        Dim C As OleDbCommand
        Dim R As OleDbDataReader
        Dim SQL As String = "Select * FROM DatiFatture"
        C = New OleDbCommand(SQL, objConnection)
        R = C.ExecuteReader()
        ' The Finally closes the reader even if reading the row or column 8 throws.
        Try
            ' Read's result is not checked, so on an empty table the following Item call throws
            ' instead of returning an empty value.
            R.Read()
            ' Column 8 is upper-cased; the other lookups return their column text unchanged.
            MioCodFis = R.Item(8).ToString.ToUpper
        Finally
            R.Close()
        End Try
        MioCF = MioCodFis
    End Function

    Public Function MioPiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim MiaPiva As String
        Dim C As OleDbCommand
        Dim R As OleDbDataReader
        Dim SQL As String = "Select * FROM DatiFatture"
        C = New OleDbCommand(SQL, objConnection)
        R = C.ExecuteReader()
        R.Read()
        MiaPiva = R.Item(7).ToString
        R.Close()
        MioPiva = MiaPiva
    End Function

    Public Function MioVia()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim MiaVia As String
        Dim C As OleDbCommand
        Dim R As OleDbDataReader
        Dim SQL As String = "Select * FROM DatiFatture"
        C = New OleDbCommand(SQL, objConnection)
        R = C.ExecuteReader()
        R.Read()
        MiaVia = R.Item(2).ToString
        R.Close()
        MioVia = MiaVia
    End Function

    Public Function MioNciv()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim MioNumCiv As String
        Dim C As OleDbCommand
        Dim R As OleDbDataReader
        Dim SQL As String = "Select * FROM DatiFatture"
        C = New OleDbCommand(SQL, objConnection)
        R = C.ExecuteReader()
        R.Read()
        MioNumCiv = R.Item(3).ToString
        R.Close()
        MioNciv = MioNumCiv
    End Function

    Public Function MioComune()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim MiaCitta As String
        Dim C As OleDbCommand
        Dim R As OleDbDataReader
        Dim SQL As String = "Select * FROM DatiFatture"
        C = New OleDbCommand(SQL, objConnection)
        R = C.ExecuteReader()
        R.Read()
        MiaCitta = R.Item(5).ToString
        ' A non-empty column 13 takes priority. Otherwise column 5 is used, cut before the first
        ' "(" only when it contains both parentheses. For example, "Town (XY)" becomes "Town "
        ' with the trailing space kept, because Substring stops just before the "(".
        If R.Item(13).ToString = "" Then
            If R.Item(5).ToString.Contains("(") And R.Item(5).ToString.Contains(")") Then
                MiaCitta = R.Item(5).ToString.Substring(0, R.Item(5).ToString.IndexOf("("))
            Else
                MiaCitta = R.Item(5).ToString
            End If
        Else
            MiaCitta = R.Item(13).ToString
        End If
        R.Close()
        MioComune = MiaCitta
    End Function

    Public Function MioProvincia()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim MiaProv As String
        Dim C As OleDbCommand
        Dim R As OleDbDataReader
        Dim SQL As String = "Select * FROM DatiFatture"
        C = New OleDbCommand(SQL, objConnection)
        R = C.ExecuteReader()
        R.Read()
        MiaProv = R.Item(12).ToString
        R.Close()
        MioProvincia = MiaProv
    End Function

    Public Function MioCAP()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim MiaCapPostale As String
        Dim C As OleDbCommand
        Dim R As OleDbDataReader
        Dim SQL As String = "Select * FROM DatiFatture"
        C = New OleDbCommand(SQL, objConnection)
        R = C.ExecuteReader()
        R.Read()
        ' The value is read as text, so leading zeros in the postal code are kept.
        MiaCapPostale = R.Item(4).ToString
        R.Close()
        MioCAP = MiaCapPostale
    End Function

    Public Function MioDenominazione()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim C As OleDbCommand
        Dim R As OleDbDataReader
        Dim SQL As String = "Select * FROM DatiFatture"
        C = New OleDbCommand(SQL, objConnection)
        R = C.ExecuteReader()
        R.Read()
        ' The result is assigned straight to the function name before the reader is closed, so no
        ' local variable is needed.
        MioDenominazione = R.Item(1).ToString
        R.Close()
    End Function
#End Region


End Class
