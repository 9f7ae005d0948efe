' Loads one saved invoice into the form, picked by the number, year and numbering series in
' ComboBox7, ComboBox1 and ComboBox11, then fills the header fields, customer, VAT rates, line
' items and totals. caricadatifattura calls riempifattura, which reads the header and customer and
' calls RiempicomboIVA for the rate labels and riempirighefattura for the lines.
' riempirighefattura adds per-rate totals into DataGridView2 and grand totals into DataGridView3,
' calling sistemadecimaliLOAD after each line to pad amounts to two comma decimals. All queries
' share objConnection, which is opened on demand and closed by both loaders. Failures show a
' message and are appended to Error.log.
Imports System
Imports System.IO
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Partial Public Class VisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by riempifattura from the Giorno column of the loaded invoice's Fatture row.
    ''' </summary>
    Private GIORNO As Integer
    ''' <summary>
    ''' FIVA1 to FIVA4 have two roles: they are the rates RiempicomboIVA shows when reading
    ''' IvaFatture fails, and they are the Case keys in riempirighefattura that map a line's rate to
    ''' DataGridView2 rows 0 to 3 (FIVA1 to row 0, FIVA4 to row 3).
    ''' </summary>
    Private FIVA1 As Integer
    Private FIVA4 As Integer
    Private FIVA3 As Integer
    Private FIVA2 As Integer

    ''' <summary>
    ''' TextBox15, TextBox16 and TextBox17 receive the ST, SIN and SIM columns of the invoice.
    ''' </summary>
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Loads the invoice, then derives the line and page counts from how many rows
    ''' riempirighefattura put into DataGridView1.
    ''' </summary>
    Private Sub caricadatifattura()

        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages of 20 lines rounded up: 20 rows give Int(1 + 0.99) = 1, 21 rows give Int(1 + 1.05
        ' - 0.01) = 2, 40 give 2, and 0 rows give Int(0.99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub
    ''' <summary>
    ''' Shows the invoice's four VAT rates as "%" text in column 1 of DataGridView2 and passes the
    ''' same four values, without "%", to riempiiva. It leaves the connection open for the caller.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim rs As OleDbDataReader = Nothing
        Try
            Dim strsql As String
            Dim StrCommand As OleDbCommand
            strsql = "SELECT iva1,iva2,iva3,iva4 FROM IvaFatture WHERE IDfattura=" & IDF & ""
            StrCommand = New OleDbCommand(strsql, objConnection)
            rs = StrCommand.ExecuteReader()
            ' When the invoice has no IvaFatture row, Read returns False and the following Item
            ' call throws, so control moves to the Catch block and the FIVA fields are used
            ' instead.
            rs.Read()
            DataGridView2.Rows(0).Cells(1).Value = rs.Item(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = rs.Item(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = rs.Item(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = rs.Item(3) & "%"
            riempiiva(rs.Item(0), rs.Item(1), rs.Item(2), rs.Item(3))
            rs.Close()

        Catch ex As Exception
            ' The failure may come after ExecuteReader succeeded, so the reader is closed here to
            ' leave none open on the shared connection.
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the invoice header, VAT rates, optional Table03 extra, customer, lines and Table01
    ''' note in that order, each looked up through the invoice ID İDF.
    ''' </summary>
    Private Sub riempifattura()
        ' Any failure, such as non-numeric combo text making CLng throw or no invoice matching,
        ' jumps to Err_ and skips every remaining step. Errors inside riempirighefattura are
        ' handled there, so this method goes on after them.
        On Error GoTo Err_
        cancellafattura()
        Dim StrCommand As OleDbCommand
        Dim strsql As String
        Dim rs As OleDbDataReader
        Dim rs1 As OleDbCommand
        Dim rs2, rs4, rs5, rs6 As OleDbDataReader
        Dim rs3 As OleDbCommand
        Dim rs7 As OleDbDataReader
        Dim annula As Integer
        Dim İDF As Integer
        Dim imponibile As Object
        Dim strSQL1p As OleDbCommand
        Dim sqlok As OleDbCommand = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        sqlok.Connection = objConnection
        ' OleDb binds "?" placeholders by position and ignores the parameter names, so the
        ' AddWithValue calls must stay in Numero, Anno, Numerazione order. The same holds for the
        ' later queries on the same keys.
        strsql = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,IPC,MarchioCE FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione =?)"
        rs3 = New OleDbCommand(strsql, objConnection)
        rs3.Parameters.AddWithValue("@Numero", CLng(ComboBox7.Text))
        rs3.Parameters.AddWithValue("@Anno", CLng(ComboBox1.Text))
        rs3.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
        rs6 = rs3.ExecuteReader()
        ' If no invoice matches, Read returns False and Item(0) throws, which ends the load
        ' through Err_.
        rs6.Read()
        ComboBox4.Text = rs6.Item(0)
        TextBox15.Text = rs6.Item(1)
        TextBox16.Text = rs6.Item(2)
        TextBox17.Text = rs6.Item(3)
        ' ARTIVA is kept as text. DBNull.ToString gives an empty string, so a null ARTIVA and an
        ' empty one both skip the Table03 lookup below.
        imponibile = rs6.Item(4).ToString
        ' IPC ticks CheckBox4 only when it equals 1, and MarchioCE ticks CheckBox5 only when it is
        ' exactly "SI".
        If rs6.Item(5) = 1 Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False

        End If
        If rs6.Item(6).ToString = "SI" Then
            CheckBox5.Checked = True
        Else
            CheckBox5.Checked = False

        End If
        rs6.Close()
        strsql = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione =?)"
        rs3 = New OleDbCommand(strsql, objConnection)
        rs3.Parameters.AddWithValue("@Numero", CLng(ComboBox7.Text))
        rs3.Parameters.AddWithValue("@Anno", CLng(ComboBox1.Text))
        rs3.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
        rs4 = rs3.ExecuteReader()
        rs4.Read()
        İDF = rs4.Item(0)
        rs4.Close()
        ' The rate labels are written before riempirighefattura accumulates line totals into the
        ' same DataGridView2 rows.
        RiempicomboIVA(İDF)
        If imponibile <> "" Then
            ' Table03.Codice and Table01.CampoA1 are compared as text, which is why İDF is quoted
            ' here and below.
            strsql = "SELECT CampoA1,Note1 FROM Table03 WHERE Codice='" & İDF & "'"
            rs1 = New OleDbCommand(strsql, objConnection)
            rs2 = rs1.ExecuteReader()
            ' ComboBox6 and TextBox13 become visible only when a matching Table03 row exists.
            If rs2.Read() Then
                ComboBox6.Visible = True
                TextBox13.Visible = True
                TextBox13.Text = rs2.Item(1).ToString
                ComboBox6.Text = rs2.Item(0).ToString
            End If
            rs2.Close()


        End If


        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        strsql = "SELECT Giorno FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione =?)"
        rs3 = New OleDbCommand(strsql, objConnection)
        rs3.Parameters.AddWithValue("@Numero", CLng(ComboBox7.Text))
        rs3.Parameters.AddWithValue("@Anno", CLng(ComboBox1.Text))
        rs3.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
        rs7 = rs3.ExecuteReader()
        rs7.Read()
        GIORNO = rs7.Item(0)
        rs7.Close()


        annula = 0
        strsql = "SELECT RagSociale,Cognome,Nome FROM ClienteFattura WHERE Fattura=" & İDF & ""
        strSQL1p = New OleDbCommand(strsql, objConnection)
        rs = strSQL1p.ExecuteReader()
        rs.Read()
        ' Builds the customer entry to select. For example, RagSociale "X", Cognome "Y" and Nome
        ' "Z" give "X (Y Z)". With no RagSociale it gives "Y Z". Otherwise RagSociale alone is
        ' used, and that is an empty string when both names are empty.
        If rs.Item(0).ToString <> "" And rs.Item(1).ToString <> "" Then
            ComboBox8.SelectedItem = rs.Item(0).ToString & " (" & rs.Item(1).ToString & " " & rs.Item(2).ToString & ")"
        Else

            If rs.Item(0).ToString = "" And rs.Item(1).ToString <> "" Then
                ComboBox8.SelectedItem = rs.Item(1).ToString & " " & rs.Item(2).ToString

            Else
                ComboBox8.SelectedItem = rs.Item(0).ToString
            End If

        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' A second reader on the same rows fills the address fields while rs is still open; rs is
        ' closed only after rs5.
        strsql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=" & İDF & ""
        StrCommand = New OleDbCommand(strsql, objConnection)
        rs5 = StrCommand.ExecuteReader()
        rs5.Read()
        TextBox20.Text = rs5.Item(0).ToString
        TextBox19.Text = rs5.Item(1).ToString
        TextBox21.Text = rs5.Item(2).ToString
        ' The text boxes are not filled in column order: CAP goes to TextBox3, N to TextBox4 and
        ' Via to TextBox5.
        TextBox3.Text = rs5.Item(5).ToString
        TextBox4.Text = rs5.Item(4).ToString
        TextBox5.Text = rs5.Item(3).ToString
        TextBox7.Text = rs5.Item(6).ToString
        TextBox18.Text = rs5.Item(7).ToString
        TextBox8.Text = rs5.Item(8).ToString
        TextBox9.Text = rs5.Item(9).ToString
        TextBox22.Text = rs5.Item(10).ToString

        rs5.Close()
        ' annula is set only after both customer reads succeed; any earlier failure has already
        ' jumped to Err_, so riempicampicliente always runs after the customer fields are filled.
        annula = 1
        rs.Close()
        If annula = 1 Then
            riempicampicliente()
        End If
        ' riempirighefattura closes the connection on both its normal and error exits, which is
        ' why the State check before the Table01 query is needed.
        riempirighefattura()

        Dim rs10 As OleDbDataReader
        Dim strsql4 As OleDbCommand
        Dim numc4 As Integer

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Counting first means CampoA2 is read only when at least one row exists. With several
        ' rows, TextBox23 gets the first one the reader returns.
        strsql = "SELECT count(CampoA2) FROM Table01 WHERE CampoA1='" & İDF & "'"

        rs3 = New OleDbCommand(strsql, objConnection)
        rs10 = rs3.ExecuteReader()
        rs10.Read()
        numc4 = rs10.Item(0)
        rs10.Close()
        If numc4 > 0 Then
            strsql = "SELECT CampoA2 FROM Table01 WHERE CampoA1='" & İDF & "'"
            strsql4 = New OleDbCommand(strsql, objConnection)
            rs10 = strsql4.ExecuteReader()
            rs10.Read()
            TextBox23.Text = rs10.Item(0).ToString
            rs10.Close()

        End If
        ' On success execution falls through to Err_, where Err.Number is 0, so nothing more
        ' happens.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


Err_:
        If Err.Number <> 0 Then
            ' Closing the connection also closes any reader still open on it.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            ' Shows the error number and form name, then appends one line to Error.log in the
            ' application folder. Day, month, hour and minute are not zero-padded, so 9 hours 7
            ' minutes is written as "Ora:9:7".
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim fileError As String
            fileError = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileError, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else
        End If
    End Sub
    ''' <summary>
    ''' Fills DataGridView1 with the invoice's ContenutoFattura lines and adds each line into the
    ''' DataGridView2 row for its VAT rate and into the DataGridView3 grand totals. It looks up the
    ''' invoice ID again from the same three combo values.
    ''' </summary>
    Private Sub riempirighefattura()

        Dim StrCommand As OleDbCommand
        Dim strsql As String
        Dim rs As OleDbDataReader
        Dim rs1 As OleDbDataReader
        Dim num As Integer
        Dim iva As Double = 0
        On Error GoTo Err_
        Dim numc As Integer
        Dim sqlok As OleDbCommand = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        sqlok.Connection = objConnection

        strsql = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        StrCommand = New OleDbCommand(strsql, objConnection)
        StrCommand.Parameters.AddWithValue("@Numero", CLng(ComboBox7.Text))
        StrCommand.Parameters.AddWithValue("@Anno", CLng(ComboBox1.Text))
        StrCommand.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
        rs1 = StrCommand.ExecuteReader()
        rs1.Read()
        num = rs1.Item(0)
        rs1.Close()
        ' The count fixes how many grid rows are added and how many times the loop below calls
        ' Read.
        strsql = "SELECT count(*) FROM ContenutoFattura WHERE Fattura=" & num & ""
        Dim strSQL1p As OleDbCommand
        Dim strSQLRighe As OleDbCommand
        strSQL1p = New OleDbCommand(strsql, objConnection)
        rs = strSQL1p.ExecuteReader()

        rs.Read()
        numc = rs.Item(0)
        rs.Close()
        Dim i1 As Integer, ivas As Double
        Dim MiaIva As Integer
        Dim ivanormale, prezzoL, prezzoN As Double
        If numc > 0 Then
            ' The new rows are written from index 0, so the grid has to be empty when they are
            ' appended.
            DataGridView1.Rows.Add(numc)
            ' SELECT * is read by column position (2 to 9), so the loop depends on the table's
            ' column order.
            strsql = "SELECT * FROM ContenutoFattura WHERE Fattura=" & num & ""
            strSQLRighe = New OleDbCommand(strsql, objConnection)
            rs = strSQLRighe.ExecuteReader()

            For i1 = 0 To numc - 1
                rs.Read()
                DataGridView1.Rows(i1).Cells(0).Value = rs.Item(3).ToString()
                ' Item(4) is the quantity; it is used as qta1 and as the multiplier of the unit
                ' price in Item(9).
                DataGridView1.Rows(i1).Cells(1).Value = rs.Item(4).ToString()
                DataGridView1.Rows(i1).Cells(2).Value = rs.Item(8).ToString()
                DataGridView1.Rows(i1).Cells(3).Value = rs.Item(2).ToString()
                prezzoL = CDbl(rs.Item(9).ToString)
                prezzoN = CDbl(rs.Item(9).ToString)
                DataGridView1.Rows(i1).Cells(4).Value = Math.Round(prezzoL, 2, MidpointRounding.AwayFromZero)
                ' Cells(5) holds the line's taxable amount, quantity times unit price: 2 × 10 =
                ' 20.
                ivanormale = CDbl(rs.Item(4) * rs.Item(9))

                DataGridView1.Rows(i1).Cells(5).Value = Math.Round(ivanormale, 2, MidpointRounding.AwayFromZero)

                ' Item(6) is the rate as a fraction, so 0.22 is shown as 22 while iva keeps 0.22.
                If rs.Item(6) = 0 Then
                    DataGridView1.Rows(i1).Cells(6).Value = "0"
                    iva = 0
                Else
                    DataGridView1.Rows(i1).Cells(6).Value = (rs.Item(6) * 100)
                    iva = CDbl(rs.Item(6))
                End If
                DataGridView1.Rows(i1).Cells(7).Value = rs.Item(7)
                ivanormale = CDbl(rs.Item(4) * rs.Item(5) - (rs.Item(7)) _
                 + ((rs.Item(4) * rs.Item(5) - (rs.Item(7))) * rs.Item(6)))

                ' Cells(7) is an amount subtracted from the line before VAT; this branch applies
                ' the rate to the reduced unit price.
                If CDbl(DataGridView1.Rows(i1).Cells(7).Value) <> 0 Then
                    Dim imponibile1, qta1, val As Double
                    Dim valua As Integer

                    imponibile1 = prezzoN
                    val = DataGridView1.Rows(i1).Cells(7).Value
                    qta1 = DataGridView1.Rows(i1).Cells(1).Value
                    ' Assigning to an Integer rounds to a whole percent, so any fraction of a
                    ' percent is lost.
                    valua = iva * 100
                    Dim stima2 As Double
                    Dim stima3 As Double
                    Dim stima4 As Double
                    stima2 = Math.Round((imponibile1 * qta1) - val, 2, MidpointRounding.AwayFromZero)
                    stima3 = Math.Round((stima2 * valua) / 100, 2, MidpointRounding.AwayFromZero)
                    ' Example: price 10, quantity 2, Cells(7) 4 and rate 22 give 10 − 4/2 = 8,
                    ' then 8 × 22/100 = 1.76, then (10 + 1.76) × 2 − 4 = 19.52, which equals 16
                    ' taxable plus 3.52 VAT.
                    stima4 = Math.Round(((imponibile1 + ((imponibile1 - val / qta1) * valua) / 100) * qta1) - val, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(i1).Cells(8).Value = stima4
                Else
                    Dim valua As Integer
                    valua = (iva * 100)
                    ' Rounds the gross unit price before multiplying by quantity. For example,
                    ' price 10 at 22% gives 12.2, and 3 units give 36.6.
                    DataGridView1.Rows(i1).Cells(8).Value = Math.Round((((prezzoN) + (prezzoN * (valua / 100))) - DataGridView1.Rows(i1).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i1).Cells(1).Value
                End If
                MiaIva = 0
                ' The text rate is compared with the Integer FIVA values numerically, so "22"
                ' matches 22. A rate that matches none of them leaves MiaIva at 0, and that line
                ' adds into DataGridView2 row 0.
                Select Case DataGridView1.Rows(i1).Cells(6).Value.ToString
                    Case FIVA1
                        MiaIva = 0
                        ivas = FIVA1
                    Case FIVA2
                        MiaIva = 1
                        ivas = FIVA2
                    Case FIVA3
                        MiaIva = 2
                        ivas = FIVA3
                    Case FIVA4
                        MiaIva = 3
                        ivas = FIVA4
                End Select
                ' By now sistemadecimaliLOAD has turned earlier totals into comma text such as
                ' "20,00". The + and the * 1 make VB convert those cells back to numbers instead
                ' of joining them as strings.
                DataGridView2.Rows(MiaIva).Cells(0).Value = (DataGridView2.Rows(MiaIva).Cells(0).Value + DataGridView1.Rows(i1).Cells(5).Value) * 1
                DataGridView2.Rows(MiaIva).Cells(2).Value = DataGridView2.Rows(MiaIva).Cells(2).Value + DataGridView1.Rows(i1).Cells(7).Value * 1
                DataGridView2.Rows(MiaIva).Cells(3).Value = (DataGridView2.Rows(MiaIva).Cells(3).Value + DataGridView1.Rows(i1).Cells(8).Value) * 1

                ' DataGridView3 keeps two grand totals: the Cells(7) amounts and the gross line
                ' totals.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(i1).Cells(7).Value * 1
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(i1).Cells(8).Value * 1

                ' Pads this line's amounts and re-pads every total. A value that already has two
                ' decimals gets nothing appended, so repeated calls do not change it.
                sistemadecimaliLOAD(i1)
            Next

            rs.Close()

        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
' The same handler as in riempifattura. Because the error is handled here, the caller continues
' with its Table01 step.
Err_:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim fileError As String
            fileError = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileError, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else
        End If
    End Sub
    ''' <summary>
    ''' Turns numeric cells into text with exactly two comma decimals where they had one or none. It
    ''' does this for DataGridView1 row riga (cells 4, 5, 7, 8), DataGridView2 cells 0, 2 and 3 of
    ''' all four rows, and DataGridView3 row 0.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim campo As String
        Dim qualcosa As Object = ""
        ' A Double stored into a String is converted with the current culture, and the padding
        ' only works when that culture writes decimals with a comma.
        campo = DataGridView1.Rows(riga).Cells(4).Value
        ' One comma: "12,5" gets "0", "12," gets "00", and "12,50" is left unchanged.
        If UBound(Split(campo, ",")) = 1 Then
            If campo.LastIndexOf(",") = campo.Length - 2 Then
                qualcosa = "0"
            ElseIf campo.LastIndexOf(",") = campo.Length - 1 Then
                qualcosa = "00"
            Else
                qualcosa = ""
            End If
        Else
            ' No comma: "12" becomes "12,00". Text with more than one comma also gets ",00".
            qualcosa = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = campo & qualcosa

        campo = DataGridView1.Rows(riga).Cells(5).Value
        qualcosa = ""
        If UBound(Split(campo, ",")) = 1 Then
            If campo.LastIndexOf(",") = campo.Length - 2 Then
                qualcosa = "0"
            ElseIf campo.LastIndexOf(",") = campo.Length - 1 Then

                qualcosa = "00"
            Else
                qualcosa = ""
            End If

        Else
            qualcosa = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = campo & qualcosa

        campo = DataGridView1.Rows(riga).Cells(7).Value
        qualcosa = ""
        If UBound(Split(campo, ",")) = 1 Then
            If campo.LastIndexOf(",") = campo.Length - 2 Then
                qualcosa = "0"
            ElseIf campo.LastIndexOf(",") = campo.Length - 1 Then

                qualcosa = "00"
            Else
                qualcosa = ""
            End If

        Else
            qualcosa = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = campo & qualcosa

        campo = DataGridView1.Rows(riga).Cells(8).Value
        qualcosa = ""
        If UBound(Split(campo, ",")) = 1 Then
            If campo.LastIndexOf(",") = campo.Length - 2 Then
                qualcosa = "0"
            ElseIf campo.LastIndexOf(",") = campo.Length - 1 Then

                qualcosa = "00"
            Else
                qualcosa = ""
            End If
        Else
            qualcosa = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = campo & qualcosa

        Dim f, f1 As Integer
        Dim campo1 As String
        campo1 = ""
        For f = 0 To 3
            For f1 = 0 To 3
                ' Column 1 is skipped because it holds the "%" rate label set by RiempicomboIVA.
                If f1 <> 1 Then
                    campo1 = DataGridView2.Rows(f).Cells(f1).Value
                    qualcosa = ""
                    If UBound(Split(campo1, ",")) = 1 Then
                        If campo1.LastIndexOf(",") = campo1.Length - 2 Then
                            qualcosa = "0"
                        ElseIf campo1.LastIndexOf(",") = campo1.Length - 1 Then

                            qualcosa = "00"
                        Else
                            qualcosa = ""
                        End If
                    Else
                        qualcosa = ",00"
                    End If
                    DataGridView2.Rows(f).Cells(f1).Value = campo1 & qualcosa

                End If
            Next
        Next
        campo1 = ""
        ' Pads the two grand totals in DataGridView3 row 0 the same way.
        For f1 = 0 To 1

            campo1 = DataGridView3.Rows(0).Cells(f1).Value
            qualcosa = ""
            If UBound(Split(campo1, ",")) = 1 Then
                If campo1.LastIndexOf(",") = campo1.Length - 2 Then
                    qualcosa = "0"
                ElseIf campo1.LastIndexOf(",") = campo1.Length - 1 Then

                    qualcosa = "00"
                Else
                    qualcosa = ""
                End If
            Else
                qualcosa = ",00"

            End If
            DataGridView3.Rows(0).Cells(f1).Value = campo1 & qualcosa

        Next


    End Sub

End Class
