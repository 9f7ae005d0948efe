' Lets the user build item lines on this form: it fills the measure and payment lists from a Jet
' database, limits the quantity, price and amount boxes to digits and commas, and enables Button5
' only when every input is filled and the amount does not exceed price times quantity. Button5
' writes a line into DataGridView1 through inserisciriga. Only when a row really appears does
' aggiornatotali add that row's figures to the per-rate totals in DataGridView2 and the grand
' totals in DataGridView3. ARTIVA is state shared by inserisciriga and the ComboBox3 handler, and
' objConnection is shared by both list loaders, which open it on demand and close it when they
' succeed.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Data.Common
Imports System.String

Partial Public Class DelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Shared by riempiMisura and riempiPagamento; the database path is read from
    ''' Principale.TextBox5 when this form instance is constructed, so later edits to that box do
    ''' not reach this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Untyped; inserisciriga sets it to 1 after adding an "Esente" line, and
    ''' ComboBox3_SelectedIndexChanged hides the exemption controls only while it still compares
    ''' equal to 0.
    ''' </summary>
    Private ARTIVA


    ''' <summary>
    ''' Discarding every key means the user can only pick a rate from the list, not type one.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same key blocking for the measure list.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same blocking handler, but with no Handles clause it runs only if it is attached elsewhere.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub


    ''' <summary>
    ''' Has no Handles clause. It reloads customer data, then enables Button6 only when
    ''' DataGridView1 already holds lines and a payment is chosen in ComboBox4.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Button3.Enabled = True

        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False

        End If

    End Sub


    ''' <summary>
    ''' Toggling the checkbox reloads the customer data through riempidaticlienti.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        riempidaticlienti()
    End Sub
    ''' <summary>
    ''' Reloads ComboBox2 from the Nome column of Misura. It counts the rows first, then reads
    ''' exactly that many names from a second query, so an empty table leaves the list empty without
    ''' opening the second reader. On any error it shows a message and logs the failure.
    ''' </summary>
    Private Sub riempiMisura()

        On Error GoTo myerror


        ' Cleared first so repeated calls do not duplicate entries.
        ComboBox2.Items.Clear()


        ' Opened on demand; the routine closes it again below, so the connection is held only
        ' while the list loads.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim A As String = "SELECT count(*) FROM Misura "
        Dim Cmd As New OleDbCommand(A, objConnection)
        Dim dr As OleDbDataReader = Cmd.ExecuteReader()
        dr.Read()
        ' k drives the loop below; for example, three rows give three Read calls.
        Dim k As Integer = dr.Item(0)
        dr.Close()
        If k > 0 Then
            A = "SELECT Nome FROM Misura "
            Dim Cmd1 As New OleDbCommand(A, objConnection)
            Dim dr1 As OleDbDataReader = Cmd1.ExecuteReader
            For i As Integer = 0 To k - 1
                dr1.Read()
                ComboBox2.Items.Add(dr1.Item(0))
            Next
            dr1.Close()
        End If

      
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        Exit Sub


myerror:

        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim mypatherror = Application.StartupPath & "\Error.log"

        ' Appends rather than overwrites, so Error.log in the startup folder gains one entry per
        ' failure with day/month/year, hour:minute, error number and description.
        System.IO.File.AppendAllText(mypatherror, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString _
        & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


    End Sub
    ''' <summary>
    ''' Uses the same count-then-read pattern as riempiMisura, filling ComboBox4 from Pagamento; a
    ''' non-empty ComboBox4 is one of the conditions for enabling Button6.
    ''' </summary>
    Private Sub riempiPagamento()

        On Error GoTo myerror

        ComboBox4.Items.Clear()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim A As String = "SELECT count(*) FROM Pagamento "
        Dim Cmd As New OleDbCommand(A, objConnection)
        Dim dr As OleDbDataReader = Cmd.ExecuteReader()
        dr.Read()
        Dim k As Integer = dr.Item(0)
        dr.Close()
        If k > 0 Then
            A = "SELECT Nome FROM Pagamento "
            Dim Cmd1 As New OleDbCommand(A, objConnection)
            Dim dr1 As OleDbDataReader = Cmd1.ExecuteReader
            For i As Integer = 0 To k - 1
                dr1.Read()
                ComboBox4.Items.Add(dr1.Item(0))
            Next
            dr1.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        Exit Sub


myerror:

        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim mypatherror = Application.StartupPath & "\Error.log"

        System.IO.File.AppendAllText(mypatherror, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString _
        & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

    End Sub

    ''' <summary>
    ''' Discards keys other than digits, backspace (8) and comma (44), so a comma is the only
    ''' decimal separator the user can type; pasted text does not pass through KeyPress.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        ' consente l'inserimento solo delle cifre e delle virgole

        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Two or more commas make Split return three or more parts. For example, "1,2,3" gives UBound
    ''' 2, so the quantity is cleared and a message shown, while "1,5" gives UBound 1 and is kept.
    ''' Unlike price and amount, an empty quantity stays empty.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        Dim co As String
        Dim c As Integer
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        co = TextBox10.Text
        Dim virgola() As String = Strings.Split(co, ",")
        c = UBound(virgola)
        If c > 1 Then
            TextBox10.Text = ""

            MsgBox("Quantità NON corretta")

            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Recomputes whether Button5 may be enabled. Under On Error Resume Next, an empty or
    ''' non-numeric box makes its conversion fail and leaves that variable at 0. The amount in
    ''' TextBox14 must not exceed price times quantity: quantity 2, price 10 and amount 5 give 5
    ''' &lt;= 20, which enables the button, while amount 25 disables it. The same check is repeated
    ''' in the other TextChanged and SelectedIndexChanged handlers.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        'Verifica se il Prezzo non sia maggiore della Cifra
        On Error Resume Next
        Dim CIFRA1 As Double
        Dim PREZZO1 As Double
        CIFRA1 = TextBox14.Text * 1
        PREZZO1 = (TextBox12.Text * 1) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And CIFRA1 <= PREZZO1 Then


            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same enabling check, run on edits to TextBox11, which plays no numeric part here but must be
    ''' non-empty.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        'Verifica se il Prezzo non sia maggiore della Cifra
        On Error Resume Next
        Dim CIFRA1 As Double
        Dim PREZZO1 As Double
        CIFRA1 = TextBox14.Text * 1
        PREZZO1 = (TextBox12.Text * 1) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And CIFRA1 <= PREZZO1 Then


            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same digit, backspace and comma filter as the quantity box.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        ' consente l'inserimento solo delle cifre e delle virgole

        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' An empty price falls back to the "0,00" placeholder, and a price with more than one comma is
    ''' reset to "0,00" with a message.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Dim co As String
        Dim c As Integer
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        co = TextBox12.Text
        Dim virgola() As String = Strings.Split(co, ",")
        c = UBound(virgola)
        If c > 1 Then
            TextBox12.Text = "0,00"

            MsgBox("Prezzo NON corretto")

            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Clears the placeholder on click so a price can be typed without deleting "0,00" first; any
    ''' other value is left as it is.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick


        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        'Verifica se il Prezzo non sia maggiore della Cifra
        On Error Resume Next
        Dim CIFRA1 As Double
        Dim PREZZO1 As Double
        CIFRA1 = TextBox14.Text * 1
        ' Repeats the conversion only for a non-empty box; an empty box still leaves CIFRA1 at 0.
        If TextBox14.Text <> "" Then

            CIFRA1 = TextBox14.Text
        End If
        PREZZO1 = (TextBox12.Text * 1) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And CIFRA1 <= PREZZO1 Then


            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same key filter for the amount box.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        ' consente l'inserimento solo delle cifre e delle virgole

        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' The amount gets the same "0,00" fallback and comma check as the price.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim co As String
        Dim c As Integer
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        co = TextBox14.Text
        Dim virgola() As String = Strings.Split(co, ",")
        c = UBound(virgola)
        If c > 1 Then
            TextBox14.Text = "0,00"

            MsgBox("Cifra NON corretta")

            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Clears the amount placeholder on click, as TextBox12 does.
    ''' </summary>
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same enabling check, run on edits to the amount.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        'Verifica se il Prezzo non sia maggiore della Cifra
        On Error Resume Next
        Dim CIFRA1 As Double
        Dim PREZZO1 As Double
        CIFRA1 = TextBox14.Text * 1
        PREZZO1 = (TextBox12.Text * 1) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And CIFRA1 <= PREZZO1 Then


            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        'Verifica se il Prezzo non sia maggiore della Cifra
        On Error Resume Next
        Dim CIFRA1 As Double
        Dim PREZZO1 As Double
        ' Assigns the text directly, relying on the same implicit string-to-Double conversion as
        ' the "* 1" used in the other handlers.
        CIFRA1 = TextBox14.Text
        PREZZO1 = (TextBox12.Text * 1) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And CIFRA1 <= PREZZO1 Then


            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Besides the enabling check, choosing "Esente" shows the exemption controls.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        'Verifica se il Prezzo non sia maggiore della Cifra
        On Error Resume Next
        Dim CIFRA1 As Double
        Dim PREZZO1 As Double
        CIFRA1 = TextBox14.Text
        PREZZO1 = (TextBox12.Text * 1) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And CIFRA1 <= PREZZO1 Then


            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        If ComboBox3.Text = "Esente" Then

            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True

        Else

            ' Any other rate hides them again only while no exempt line has been added; once
            ' inserisciriga sets ARTIVA to 1 they stay visible.
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If

        End If


    End Sub
    ''' <summary>
    ''' Button6 becomes available once Button3 is enabled and a payment is selected. Comparing row
    ''' counts before and after inserisciriga shows whether a line was really added. On error
    ''' inserisciriga removes its partial row, and the totals are then left unchanged instead of
    ''' adding the previous last row a second time.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        Dim righePrima As Integer = DataGridView1.Rows.Count
        inserisciriga()


        If DataGridView1.Rows.Count > righePrima Then
            aggiornatotali()
        End If
    End Sub
    ''' <summary>
    ''' Adds the figures of the last DataGridView1 row to the totals, so it must run right after a
    ''' row is appended. ComboBox3 picks the DataGridView2 row: "Esente" gives 0, "4" gives 1, "10"
    ''' gives 2 and "20" gives 3, and any other text keeps xVal at 0. DataGridView2 needs at least
    ''' four rows and DataGridView3 one, and this routine has no error handler.
    ''' </summary>
    Private Sub aggiornatotali()

        'Prima di modificare variabile assicurarsi di ottenere i valori delle combobox relativi ai valori  di tabelle selezionate dall'utente

        Dim Indice As Integer
        Dim xVal As Integer = 0
        Select Case ComboBox3.Text
            Case "Esente"
                xVal = 0
                Indice = 0
            Case "4"
                xVal = 1

                Indice = 4
            Case "10"
                xVal = 2

                Indice = 10
            Case "20"
                xVal = 3

                Indice = 20
            
        End Select

        

   
            ' In the per-rate row, cell 0 sums quantity times price (cell 5), cell 2 sums the
            ' amount (cell 7) and cell 3 sums the result (cell 8); "* 1" forces numeric values out
            ' of string cells.
            DataGridView2.Rows(xVal).Cells(0).Value = (DataGridView2.Rows(xVal).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value)) * 1
            DataGridView2.Rows(xVal).Cells(2).Value = DataGridView2.Rows(xVal).Cells(2).Value + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value) * 1)
            DataGridView2.Rows(xVal).Cells(3).Value = (DataGridView2.Rows(xVal).Cells(3).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value)) * 1

            ' Row 0 of DataGridView3 keeps the grand totals across all rates: cell 0 sums the
            ' amounts and cell 1 sums the results.
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value) * 1)
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1)
        
       

    End Sub

    ''' <summary>
    ''' Appends one line built from the inputs. Columns: 0 measure, 1 quantity, 2 ComboBox5, 3
    ''' TextBox11, 4 price, 5 quantity × price, 6 rate, 7 amount, 8 result. Cell 8 is (cell 5 − cell
    ''' 7) plus the rate percentage of that difference. For example, quantity 2, price 10,00 and
    ''' amount 5,00 give 20 − 5 = 15, which at rate 20 becomes 15 + 3 = 18. Exempt lines store rate
    ''' 0, so their result equals the difference.
    ''' </summary>
    Private Sub inserisciriga()
        Dim co As Object
        ' Counted before adding, so the error path removes a row only if this call added it.
        Dim righePrima As Integer = DataGridView1.Rows.Count

        On Error GoTo myerror

        DataGridView1.Rows.Add(1)
        'Verifica se prezzo è già scomposto se non è scomposto tramuta il numero in 20,00 per esempio
        If UBound(Strings.Split(TextBox12.Text, ",")) = 1 Then
            co = ""
        Else

            co = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & co

        ' An exempt line also sets ARTIVA and disables ComboBox6.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If

        ' Only these three rates store their text as the percentage; "Esente" has already stored 0
        ' above.
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        'Verifica se Cifra è già scomposta se non è scomposta tramuta il numero in 20,00 per esempio
        If UBound(Strings.Split(TextBox14.Text, ",")) = 1 Then
            co = ""
        Else
            co = ",00"
        End If
        ' The amount is converted to a number before ",00" is appended, so "5" becomes "5,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (TextBox14.Text * 1) & co

        ' Computed only after cells 1 and 4 are filled; both string cells are converted implicitly
        ' for the product.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        Dim x As Double
        ' Button5 is enabled only while amount ≤ price × quantity, so along that path x is zero or
        ' positive.
        x = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = x + (x * ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value) / 100))


        Exit Sub


myerror:

        ' Removes only the row this call added and keeps earlier lines; Button5_Click relies on
        ' the unchanged count to skip the totals.
        If DataGridView1.Rows.Count > righePrima Then
            DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
        End If

        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim mypatherror = Application.StartupPath & "\Error.log"

        System.IO.File.AppendAllText(mypatherror, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString _
        & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


    End Sub

    ''' <summary>
    ''' Resets the line inputs; with these fields empty, the next enabling check leaves Button5
    ''' disabled.
    ''' </summary>
    Private Sub cancellariga()

        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

End Class
