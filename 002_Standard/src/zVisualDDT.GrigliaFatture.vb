' Loads delivery-document (DDT) data from MySQL into this form's grids and text boxes.
' riempiGRIGLIAfatture lists DDT records, optionally filtered by the year in ComboBox10, into
' DataGridView4 with a customer name for each. A left click on a listed row copies its year and
' number into ComboBox1 and ComboBox7, which triggers caricadatifattura. riempirighefattura and
' riempicampicliente both find the DDT ID from ComboBox7 (number) and ComboBox1 (year). They then
' fill the line grid with its per-rate totals, and the customer text boxes. The methods share
' objConnection, opening it when it is closed and closing it before they return; on errors they
' show a message and append a line to Error.log in the startup folder.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Security.Cryptography
Imports excel_1 = Microsoft.Office.Interop.Excel
Imports System.Web.Mail
Imports Microsoft.Office.Interop

Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Second connection built from Principale's connection text boxes. riempiGRIGLIAfatture keeps
    ''' its outer DDT reader open on it while the per-row ClienteDDT queries run on objConnection,
    ''' since one MySQL connection can serve only one open reader at a time.
    ''' </summary>
    Private objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' Listing grid: cells 0 to 3 take DDT columns 4, 3, 2 and 1, and cell 4 takes the customer
    ''' name.
    ''' </summary>
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Writes one DataGridView1 row per ContenutoDDT row of the selected DDT and adds each line's
    ''' amounts into DataGridView2, one row per VAT rate, and into DataGridView3 row 0. Rows are
    ''' written from index 0, so DataGridView1 should be empty on entry. DataGridView2 needs at
    ''' least four rows, and the totals add onto whatever those grids already hold.
    ''' </summary>
    Private Sub riempirighefattura()
        ' Any runtime error jumps to ERRORE, which reports it, logs it and closes objConnection.
        On Error GoTo ERRORE
        Dim myConnectionCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myConnectionCommand.Connection = objConnection
        Dim Stringa As String
        Dim fatt, prezzo As Integer

        Dim numerorighe As Integer
        Dim inc As Double
        Stringa = "SELECT ID FROM DDT WHERE (Numero=@numero AND Anno=@anno)"
        Dim myConnectionCommandfattura As New MySqlCommand(Stringa, objConnection)
        myConnectionCommandfattura.Parameters.AddWithValue("@numero", ComboBox7.Text)
        myConnectionCommandfattura.Parameters.AddWithValue("@anno", ComboBox1.Text)
        Dim myreaderfattura As MySqlDataReader
        myreaderfattura = myConnectionCommandfattura.ExecuteReader()
        ' With no DDT for that number and year, Read finds no row and reading item 0 raises, which
        ' ends in ERRORE.
        myreaderfattura.Read()
        fatt = myreaderfattura(0)
        myreaderfattura.Close()
        ' The DDT ID is the Fattura key that links content rows to their document.
        Stringa = "SELECT count(*) FROM ContenutoDDT WHERE Fattura=" & fatt & ""
        Dim myConnectionCommand1bis As New MySqlCommand(Stringa, objConnection)
        Dim myreader1bis As MySqlDataReader
        myreader1bis = myConnectionCommand1bis.ExecuteReader()
        myreader1bis.Read()
        numerorighe = myreader1bis(0)
        myreader1bis.Close()
        ' The rows are counted first so they can be added in one call; Rows.Add with a count of 0
        ' throws, hence the guard.
        If numerorighe > 0 Then
            DataGridView1.Rows.Add(numerorighe)
        End If

        Stringa = "SELECT * FROM ContenutoDDT WHERE Fattura=" & fatt & ""
        Dim myConnectionCommand1 As New MySqlCommand(Stringa, objConnection)
        Dim myreader1 As MySqlDataReader
        myreader1 = myConnectionCommand1.ExecuteReader()

        ' The loop trusts that the SELECT returns as many rows as the earlier count.
        For u As Integer = 0 To numerorighe - 1
            myreader1.Read()
            ' Cell 1 is the quantity (item 4) and cell 4 the unit price (item 5). Cell 6 holds the
            ' VAT rate, which item 6 stores as a fraction. Cell 7 is the discount amount (item 7).
            DataGridView1.Rows(u).Cells(0).Value = myreader1.Item(3).ToString
            DataGridView1.Rows(u).Cells(1).Value = myreader1.Item(4).ToString
            DataGridView1.Rows(u).Cells(2).Value = myreader1.Item(8).ToString
            DataGridView1.Rows(u).Cells(3).Value = myreader1.Item(2).ToString
            inc = CDbl(myreader1.Item(5).ToString)
            DataGridView1.Rows(u).Cells(4).Value = Math.Round(inc, 2, MidpointRounding.AwayFromZero)
            inc = myreader1.Item(4) * myreader1.Item(5)
            ' Amounts round half away from zero to two decimals, for example 2.5 × 3 = 7.5 becomes
            ' 7.50.
            DataGridView1.Rows(u).Cells(5).Value = Math.Round(inc, 2, MidpointRounding.AwayFromZero)
            ' Item 6 holds the rate as a fraction, so it is multiplied by 100 for display; a zero
            ' rate is written as the string "0".
            If myreader1.Item(6) = 0 Then
                DataGridView1.Rows(u).Cells(6).Value = "0"
            Else
                DataGridView1.Rows(u).Cells(6).Value = myreader1.Item(6) * 100
            End If
            DataGridView1.Rows(u).Cells(7).Value = myreader1.Item(7)
            inc = myreader1.Item(4) * myreader1.Item(5) - myreader1.Item(7) + (myreader1.Item(4) * myreader1.Item(5) - myreader1.Item(7)) * myreader1.Item(6)

            ' A line with a discount gets its total from the unit price, the discount and the
            ' quantity together; otherwise the second branch rounds a per-unit total and
            ' multiplies it by the quantity.
            If CDbl(DataGridView1.Rows(u).Cells(7).Value) <> 0 Then


                Dim prezzounit, sconto, totrigapiscont, somma As Double
                Dim IVA As Integer

                Dim value As Double
                prezzounit = CDbl(DataGridView1.Rows(u).Cells(4).Value)


                sconto = CDbl(DataGridView1.Rows(u).Cells(7).Value)
                value = CDbl(DataGridView1.Rows(u).Cells(1).Value)


                ' Rates other than 0, 4, 10 and 20 leave IVA at its default of 0.
                Select Case DataGridView1.Rows(u).Cells(6).Value
                    Case 0
                        IVA = 0
                    Case 4
                        IVA = 4
                    Case 10
                        IVA = 10
                    Case 20
                        IVA = 20
                End Select



                totrigapiscont = Math.Round(prezzounit * value - sconto, 2, MidpointRounding.AwayFromZero)
                somma = Math.Round((totrigapiscont * IVA) / 100, 2, MidpointRounding.AwayFromZero)


                ' Worked case: price 10, quantity 2, discount 4, rate 20 gives (10 + (10 − 4/2) ×
                ' 20/100) × 2 − 4 = (10 + 1.6) × 2 − 4 = 19.20.
                Dim totriga As Object = Math.Round((prezzounit + (prezzounit - (sconto / value)) * IVA / 100) * value - sconto, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(u).Cells(8).Value = totriga


            Else
                Dim IVA As Integer = 0
                ' A zero rate is stored as "0" in cell 6, which matches none of these cases. IVA
                ' then stays at the 0 that each line starts with, as for any rate not listed.
                Select Case DataGridView1.Rows(u).Cells(6).Value.ToString
                    Case "Esente"
                        IVA = 0
                    Case "4"
                        IVA = 4
                    Case "10"
                        IVA = 10
                    Case "20"
                        IVA = 20

                End Select
                ' Rounding happens per unit before the quantity is applied: price 10, rate 10, no
                ' discount, quantity 3 gives round(10 + 1 − 0) × 3 = 33.
                DataGridView1.Rows(u).Cells(8).Value = Math.Round(DataGridView1.Rows(u).Cells(4).Value + (DataGridView1.Rows(u).Cells(4).Value * (IVA / 100)) - DataGridView1.Rows(u).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(u).Cells(1).Value
            End If

            ' i picks the DataGridView2 row for the line's rate. "4", "10" and "20" map to rows 1,
            ' 2 and 3; "Esente", "0" and any other text fall to row 0.
            Dim i As Integer = 0
            Select Case DataGridView1.Rows(u).Cells(6).Value.ToString
                Case "Esente"
                    i = 0
                    prezzo = 0
                Case "4"
                    i = 1
                    prezzo = 4
                Case "10"
                    i = 2
                    prezzo = 10
                Case "20"
                    i = 3
                    prezzo = 20
                Case Else

            End Select


            ' The rate's row accumulates the undiscounted amount (cell 0), the discount (cell 2)
            ' and the line total (cell 3).
            DataGridView2.Rows(i).Cells(0).Value = (DataGridView2.Rows(i).Cells(0).Value + DataGridView1.Rows(u).Cells(5).Value) * 1
            DataGridView2.Rows(i).Cells(2).Value = DataGridView2.Rows(i).Cells(2).Value + (DataGridView1.Rows(u).Cells(7).Value * 1)
            DataGridView2.Rows(i).Cells(3).Value = (DataGridView2.Rows(i).Cells(3).Value + DataGridView1.Rows(u).Cells(8).Value) * 1

            ' DataGridView3 row 0 holds the discount and line-total sums across all rates.
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(u).Cells(7).Value * 1)
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(u).Cells(8).Value * 1)

        Next
        myreader1.Close()


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
' The log line records day/month/year, hour:minute, the error number and description, and the form
' name.
ERRORE:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            Dim stringError As String = Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            File.AppendAllText(FILE_NAME, stringError)
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' Fills seven customer text boxes from the first ClienteDDT row of the selected DDT. TextBox3
    ''' to TextBox7 take columns 4 to 7, TextBox8 and TextBox9 take 8 and 9, and TextBox18 takes 10.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo ERRORE
        Dim myConnectionCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myConnectionCommand.Connection = objConnection
        Dim Stringa As String
        Dim fatt, totfatture As Integer

        Stringa = "SELECT ID FROM DDT WHERE (Numero=@numero AND Anno=@anno)"
        Dim myConnectionCommandfattura As New MySqlCommand(Stringa, objConnection)
        myConnectionCommandfattura.Parameters.AddWithValue("@numero", ComboBox7.Text)
        myConnectionCommandfattura.Parameters.AddWithValue("@anno", ComboBox1.Text)
        Dim myreaderfattura As MySqlDataReader
        myreaderfattura = myConnectionCommandfattura.ExecuteReader()
        myreaderfattura.Read()
        fatt = myreaderfattura(0)
        myreaderfattura.Close()


        Stringa = "SELECT count(*) FROM ClienteDDT WHERE Fattura=" & fatt & ""
        Dim myConnectionCommand1bis As New MySqlCommand(Stringa, objConnection)
        Dim myreader1bis As MySqlDataReader
        myreader1bis = myConnectionCommand1bis.ExecuteReader()
        myreader1bis.Read()
        totfatture = myreader1bis(0)
        myreader1bis.Close()
        ' Counting first keeps Read from running on an empty result; with no customer row the text
        ' boxes keep their previous contents.
        If totfatture > 0 Then
            Stringa = "SELECT * FROM ClienteDDT WHERE Fattura=" & fatt & ""
            Dim myConnectionCommand1 As New MySqlCommand(Stringa, objConnection)
            Dim myreader1 As MySqlDataReader
            myreader1 = myConnectionCommand1.ExecuteReader()
            myreader1.Read()
            TextBox3.Text = myreader1.Item(4).ToString
            TextBox4.Text = myreader1.Item(5).ToString
            TextBox5.Text = myreader1.Item(6).ToString
            TextBox7.Text = myreader1.Item(7).ToString
            TextBox18.Text = myreader1.Item(10).ToString
            TextBox8.Text = myreader1.Item(8).ToString
            TextBox9.Text = myreader1.Item(9).ToString

            myreader1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
ERRORE:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            Dim stringError As String = Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            File.AppendAllText(FILE_NAME, stringError)
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' Choosing an entry enables Button3 and reloads client data. Button6 is enabled only when the
    ''' line grid has rows and ComboBox4 is not empty.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()

        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView4 from scratch with the DDT records, newest year and number first.
    ''' </summary>
    Public Sub riempiGRIGLIAfatture()
        On Error GoTo ERRORE

        DataGridView4.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Year filter, dropped when no year is chosen; the @anno parameter is then added only when
        ' the filter text is present.
        Dim cinque As String = " WHERE ANNO=@anno "
        Dim totfatture, totclienti As Integer
        Dim stringaSQL As Object
        ' With no selection, SelectedItem is Nothing, and VB treats Nothing = "" as True, so the
        ' filter is dropped in that case too.
        If ComboBox10.SelectedItem = "" Then
            cinque = ""
        End If
        stringaSQL = "SELECT Count(*) FROM DDT" + cinque
        Dim myConnectionCommandO As New MySqlCommand(stringaSQL, objConnection)
        If cinque <> "" Then
            myConnectionCommandO.Parameters.AddWithValue("@anno", ComboBox10.SelectedItem)
        End If
        Dim myreaderO As MySqlDataReader
        myreaderO = myConnectionCommandO.ExecuteReader()
        myreaderO.Read()
        totfatture = myreaderO(0)
        myreaderO.Close()
        If totfatture <> 0 Then

            ' All rows are added up front from the count, then filled by index.
            DataGridView4.Rows.Add(totfatture)

            If objConnectionbis.State = ConnectionState.Closed Then
                objConnectionbis.Open()
            End If
            ' The filter ends in a space and "DDT " ends in one too, so ORDER BY is separated in
            ' both cases.
            stringaSQL = "SELECT * FROM DDT " + cinque + "ORDER BY Anno DESC,Numero DESC"
            Dim myConnectionCommand As New MySqlCommand(stringaSQL, objConnectionbis)
            If cinque <> "" Then
                myConnectionCommand.Parameters.AddWithValue("@anno", ComboBox10.SelectedItem)
            End If
            Dim myreader As MySqlDataReader
            myreader = myConnectionCommand.ExecuteReader()

            ' The loop assumes the SELECT returns exactly the counted number of DDT rows.
            For a As Integer = 0 To totfatture - 1
                myreader.Read()
                DataGridView4.Rows(a).Cells(0).Value = myreader.Item(4).ToString
                DataGridView4.Rows(a).Cells(1).Value = myreader.Item(3).ToString
                DataGridView4.Rows(a).Cells(2).Value = myreader.Item(2).ToString
                DataGridView4.Rows(a).Cells(3).Value = myreader.Item(1).ToString

                ' Item 0 of the DDT row is its ID, used to find its customer on objConnection
                ' while myreader stays open on objConnectionbis.
                stringaSQL = "SELECT count(*) FROM ClienteDDT WHERE Fattura = " & myreader.Item(0) & ""
                Dim myConnectionCommand1 As New MySqlCommand(stringaSQL, objConnection)
                Dim myreader1 As MySqlDataReader
                myreader1 = myConnectionCommand1.ExecuteReader()
                myreader1.Read()
                totclienti = myreader1(0)
                myreader1.Close()

                If totclienti > 0 Then
                    stringaSQL = "SELECT * FROM ClienteDDT WHERE Fattura = " & myreader(0) & ""
                    Dim myConnectionCommand3 As New MySqlCommand(stringaSQL, objConnection)
                    Dim myreader3 As MySqlDataReader
                    myreader3 = myConnectionCommand3.ExecuteReader()
                    myreader3.Read()
                    ' Column 1 is shown when column 12 is "R" or when columns 2 and 3 are both
                    ' empty; otherwise columns 2 and 3 are joined with a space, so "A" and "B"
                    ' give "A B".
                    If myreader3.Item(12).ToString = "R" Or (myreader3.Item(2).ToString = "" And myreader3.Item(3).ToString = "") Then
                        DataGridView4.Rows(a).Cells(4).Value = myreader3.Item(1).ToString
                    Else
                        DataGridView4.Rows(a).Cells(4).Value = myreader3.Item(2).ToString + " " + myreader3.Item(3).ToString
                    End If


                    myreader3.Close()
                End If
            Next
            myreader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If
        End If

        ' Also closes objConnection on the path where no DDT matched the filter.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
ERRORE:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            Dim stringError As String = Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            File.AppendAllText(FILE_NAME, stringError)
        Else

        End If
    End Sub
    ''' <summary>
    ''' A left click on a filled grid loads the current row's document. Cells 0, 1 and 3 go into the
    ''' year, ComboBox9 and number boxes.
    ''' </summary>
    Private Sub DataGridView4_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo ERRORE
        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value
            ' Setting ComboBox7's text raises TextChanged when it differs, which already runs
            ' caricadatifattura once before the explicit call below.
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value

            caricadatifattura()


            ' Button2 stays hidden until a document has been picked from the list.
            Button2.Visible = True
        End If


        Exit Sub
ERRORE:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            Dim stringError As String = Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            File.AppendAllText(FILE_NAME, stringError)
        Else

        End If
    End Sub

    Private Sub DataGridView4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseDown

    End Sub

    ''' <summary>
    ''' Every change to the document number, typed or set in code, reloads the document data.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged
        caricadatifattura()
    End Sub
    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    ''' <summary>
    ''' Button2, shown after a document is picked from the list, hands off to DaDDTaFattura.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DaDDTaFattura()
    End Sub

End Class
