' Handles the row-entry part of a receipt form. It loads unit and payment names from MySQL into
' combo boxes and filters keystrokes in the quantity, price and taxable-amount boxes. Button5 is
' enabled only when every field of a row is filled and the taxable amount does not exceed unit
' price times quantity. Button5_Click adds the row by calling inserisciriga, aggiornatotali and
' then sistemadecimali, which pads the amounts just written into the grids to two decimals. The
' loaders share the one objConnection field, opening it only when it is closed and closing it on
' every exit, and amounts are kept as text with a comma decimal separator.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.ServiceModel
Imports System.Web
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built from the Principale text boxes once, when this form instance
    ''' is created. Later edits to those boxes do not reach this connection unless the form is
    ''' created again.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Read only by ComboBox3_SelectedIndexChanged, where comparing it equal to 0 decides whether
    ''' the extra fields shown for a zero rate are hidden again.
    ''' </summary>
    Dim ARTIVA As Object

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below bind to these controls' events.
    ''' </summary>
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Marking every keystroke as handled blocks typing, so the value can only come from the list
    ''' entries.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()

    End Sub

    ''' <summary>
    ''' Reloads client data, then enables Button6 only when the grid already has at least one row
    ''' and a payment method is chosen.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with the Nome column of Misura in two queries: a count, then a read of
    ''' exactly that many rows. The list is cleared first, so calling this again does not duplicate
    ''' entries.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo ErrorHandler

        ComboBox2.Items.Clear()
        ' A MySqlConnection allows only one open reader at a time, so each reader is closed before
        ' the next command runs on this shared connection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQLc As String = "SELECT " & _
                        "count(*) " & _
                        "FROM Misura "
        Dim objCmd As MySqlCommand = New MySqlCommand(SQLc, objConnection)

        Dim objreader As MySqlDataReader = objCmd.ExecuteReader()
        objreader.Read()
        Dim c = CInt(objreader.Item(0))
        objreader.Close()

        ' With zero rows the second query is skipped, and the combo box stays empty.
        If c > 0 Then
            SQLc = "SELECT " & _
      "Nome " & _
      "FROM Misura "
            objCmd = New MySqlCommand(SQLc, objConnection)

            objreader = objCmd.ExecuteReader()
            For i As Integer = 0 To c - 1
                objreader.Read()
                ComboBox2.Items.Add(objreader.Item(0))
            Next
            objreader.Close()

        End If

        ' On success, execution falls through into the ErrorHandler label. There Err.Number is 0
        ' and the sub exits, so the handler body runs only after a real error.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ErrorHandler:
        ' On error the user is told, a line is appended to Error.log in the startup folder, and
        ' any open reader and the connection are closed so the next load can reopen them.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
   "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim logpath = Application.StartupPath & "\Error.log"
            File.AppendAllText(logpath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            If objreader IsNot Nothing AndAlso Not objreader.IsClosed Then objreader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Same two-step count-then-read pattern as riempiMisura, filling ComboBox4 with the Nome
    ''' column of Pagamento.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo ErrorHandler

        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQLc As String = "SELECT " & _
                        "count(*) " & _
                        "FROM Pagamento "
        Dim objCmd As MySqlCommand = New MySqlCommand(SQLc, objConnection)

        Dim objreader As MySqlDataReader = objCmd.ExecuteReader()
        objreader.Read()
        Dim c = CInt(objreader.Item(0))
        objreader.Close()

        If c > 0 Then
            SQLc = "SELECT " & _
      "Nome " & _
      "FROM Pagamento "
            objCmd = New MySqlCommand(SQLc, objConnection)

            objreader = objCmd.ExecuteReader()
            For i As Integer = 0 To c - 1
                objreader.Read()
                ComboBox4.Items.Add(objreader.Item(0))
            Next
            objreader.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
   "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim logpath = Application.StartupPath & "\Error.log"
            File.AppendAllText(logpath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            If objreader IsNot Nothing AndAlso Not objreader.IsClosed Then objreader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Digits, backspace (code 8) and the comma pass through, and every other key is dropped.
    ''' Pasted text is not filtered here, which is why the Leave handler checks the value again.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            If (Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44) Then
                ' '44 è la virgola (,)
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If

        Dim Strx() As String, Ubnd As Integer

        ' Split on the comma gives one element per comma plus one. An upper bound above 1
        ' therefore means two or more commas, e.g. "1,2,3" gives 2 and the box is cleared.
        Strx = Split(TextBox10.Text, ",")
        Ubnd = UBound(Strx)
        If Ubnd > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Each handler that can change a row field repeats this check, so Button5 reflects the current
    ''' state whatever the user edits last. On Error Resume Next leaves a value at 0 when its text
    ''' cannot be converted, e.g. an empty quantity.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        Dim Imponibile As Double = TextBox14.Text * 1.0
        ' Price times quantity is the upper limit for the taxable amount. For example, with comma
        ' decimals, price "2,5" and quantity "4" give 10, so a taxable amount of "10" enables
        ' Button5 and "10,5" does not.
        Dim ImponibileRiga As Double = (CDbl(TextBox12.Text) * 1.0) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Imponibile <= ImponibileRiga Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim Imponibile As Double = TextBox14.Text * 1.0
        Dim ImponibileRiga As Double = (CDbl(TextBox12.Text) * 1.0) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Imponibile <= ImponibileRiga Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            If (Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44) Then
                ' '44 è la virgola (,)
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty price is reset to the "0,00" placeholder, and a value with more than one comma is
    ''' replaced by it.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If

        Dim Strx() As String, Ubnd As Integer

        Strx = Split(TextBox12.Text, ",")
        Ubnd = UBound(Strx)
        If Ubnd > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the placeholder on click so the user can type a price without deleting "0,00" first.
    ''' Any other value is left as it is.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim Imponibile As Double = TextBox14.Text * 1.0
        If TextBox14.Text <> "" Then
            Imponibile = TextBox14.Text
        End If
        Dim ImponibileRiga As Double = (CDbl(TextBox12.Text) * 1.0) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Imponibile <= ImponibileRiga Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Button4 additionally depends on a rate being chosen that is not "Esente".
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) Then
            If (Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44) Then
                ' '44 è la virgola (,)
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder and single-comma rule as the price box, applied to the taxable amount.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        Dim Strx() As String, Ubnd As Integer

        Strx = Split(TextBox14.Text, ",")
        Ubnd = UBound(Strx)
        If Ubnd > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Pairs with TextBox14_Leave: the placeholder set on leaving is removed on click.
    ''' </summary>
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim Imponibile As Double = TextBox14.Text * 1.0
        Dim ImponibileRiga As Double = (CDbl(TextBox12.Text) * 1.0) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Imponibile <= ImponibileRiga Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim Imponibile As Double = TextBox14.Text
        Dim ImponibileRiga As Double = (CDbl(TextBox12.Text) * 1.0) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Imponibile <= ImponibileRiga Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim Imponibile As Double = TextBox14.Text
        ' Here the taxable amount is compared with the unit price multiplied by the quantity.
        Dim ImponibileRiga As Double = (CDbl(TextBox12.Text) * 1.0) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Imponibile <= ImponibileRiga Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' A rate of "0" shows ComboBox6, TextBox13 and their labels. Any other rate hides them
        ' only when ARTIVA compares equal to 0; otherwise their visibility is left as it was.
        If ComboBox3.Text = "0" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True
        ElseIf ARTIVA = 0 Then
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If

        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' And binds tighter than Or. Button6 is enabled when a payment is chosen and Button3 is
        ' enabled, or TextBox20 is filled, or both TextBox21 and TextBox19 are filled.
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' sistemadecimali works on the last row of DataGridView1, so it must run after
        ' inserisciriga has appended the new row. Button6 is set before the row exists, so it
        ' depends only on the payment and client fields.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button2.Visible = False

    End Sub

    ''' <summary>
    ''' Pads amounts to two decimals by looking at where the last comma falls. For example, "12,5"
    ''' has its comma at index 2 = length 4 - 2, so "0" is added to give "12,50". "12," becomes
    ''' "12,00", "12" (no comma) becomes "12,00", and "12,34" is left unchanged.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim decimali As Object = ""
        'per ogni riga inserisco i decimali mancanti
        Dim Pippo As String
        ' Only the last row of DataGridView1 is touched, in columns 4, 5, 7 and 8. Earlier rows
        ' were padded when they were added.
        Pippo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim Strx() As String, Ubnd As Integer

        Strx = Split(Pippo, ",")
        Ubnd = UBound(Strx)

        If Ubnd = 1 Then
            If Pippo.LastIndexOf(",") = Pippo.Length - 2 Then
                decimali = "0"
            ElseIf Pippo.LastIndexOf(",") = Pippo.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Pippo & decimali

        Pippo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value

        decimali = ""
        Strx = Split(Pippo, ",")
        Ubnd = UBound(Strx)

        If Ubnd = 1 Then
            If Pippo.LastIndexOf(",") = Pippo.Length - 2 Then
                decimali = "0"
            ElseIf Pippo.LastIndexOf(",") = Pippo.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = Pippo & decimali

        Pippo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        decimali = ""
        Strx = Split(Pippo, ",")
        Ubnd = UBound(Strx)

        If Ubnd = 1 Then
            If Pippo.LastIndexOf(",") = Pippo.Length - 2 Then
                decimali = "0"
            ElseIf Pippo.LastIndexOf(",") = Pippo.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = Pippo & decimali

        Pippo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        decimali = ""
        Strx = Split(Pippo, ",")
        Ubnd = UBound(Strx)

        If Ubnd = 1 Then
            If Pippo.LastIndexOf(",") = Pippo.Length - 2 Then
                decimali = "0"
            ElseIf Pippo.LastIndexOf(",") = Pippo.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Pippo & decimali

        'metto anche nel data gridiva
        Dim Importo As String = ""
        ' DataGridView2 is assumed to have at least four rows, and column 1 is skipped in each
        ' row. No error handler is active in this sub, so a smaller grid raises an exception here.
        For riga As Integer = 0 To 3
            For colonna As Integer = 0 To 3
                If colonna <> 1 Then
                    Importo = DataGridView2.Rows(riga).Cells(colonna).Value

                    decimali = ""
                    Strx = Split(Importo, ",")
                    Ubnd = UBound(Strx)

                    If Ubnd = 1 Then
                        If Importo.LastIndexOf(",") = Importo.Length - 2 Then
                            decimali = "0"
                        ElseIf Importo.LastIndexOf(",") = Importo.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If

                    DataGridView2.Rows(riga).Cells(colonna).Value = Importo & decimali
                End If
            Next
        Next

        Importo = ""
        ' Despite its name, riga indexes columns 0 and 1 of the single row 0 of DataGridView3.
        For riga As Integer = 0 To 1
            Importo = DataGridView3.Rows(0).Cells(riga).Value

            decimali = ""
            Strx = Split(Importo, ",")
            Ubnd = UBound(Strx)

            If Ubnd = 1 Then
                If Importo.LastIndexOf(",") = Importo.Length - 2 Then
                    decimali = "0"
                ElseIf Importo.LastIndexOf(",") = Importo.Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If
            Else
                decimali = ",00"
            End If

            DataGridView3.Rows(0).Cells(riga).Value = Importo & decimali
        Next

    End Sub

End Class
