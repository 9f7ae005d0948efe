' Pads comma-decimal amount strings in three grids to two decimals, loads a saved invoice's
' customer data from MySQL, and shows or hides the customer-type radio buttons as the name fields
' change. sistemadecimaliLOAD works on one row of DataGridView1 plus fixed cells of DataGridView2
' and DataGridView3. riempicampicliente must first find the invoice ID from the number and year
' combo boxes, then read the customer row linked to that ID through the shared objConnection. The
' year combo box gates the month and invoice-number combos, and the name text boxes drive the
' radio-button visibility.
Imports MySql.Data.MySqlClient

Partial Public Class zDelFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label28 As System.Windows.Forms.Label

    ''' <summary>
    ''' Each padded cell ends up with two digits after its single comma: "12,5" becomes "12,50",
    ''' "12," becomes "12,00", "12" becomes "12,00", and "12,50" stays unchanged.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim suffisso As Object = ""
        Dim valore As String = DataGridView1.Rows(riga).Cells(4).Value
        ' Split yields two parts, so UBound is 1, only when there is exactly one comma; the
        ' comma's position then gives the decimals already present.
        If UBound(Split(valore, ",")) = 1 Then
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                suffisso = "0"
            ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                suffisso = "00"
            Else
                ' Two or more digits already follow the comma, so nothing is appended.
                suffisso = ""
            End If
        Else
            ' Without a single comma the value is treated as whole and gets ",00".
            suffisso = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = valore & suffisso
        '---------------------------------------------------
        Dim valore2 As String = DataGridView1.Rows(riga).Cells(5).Value
        suffisso = ""
        If UBound(Split(valore2, ",")) = 1 Then
            If valore2.LastIndexOf(",") = valore2.Length - 2 Then
                suffisso = "0"
            ElseIf valore2.LastIndexOf(",") = valore2.Length - 1 Then
                suffisso = "00"
            Else
                suffisso = ""
            End If
        Else
            suffisso = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = valore2 & suffisso
        '-------------------------------------------------------------
        Dim valore4 As String = DataGridView1.Rows(riga).Cells(7).Value
        suffisso = ""
        If UBound(Split(valore4, ",")) = 1 Then
            If valore4.LastIndexOf(",") = valore4.Length - 2 Then
                suffisso = "0"
            ElseIf valore4.LastIndexOf(",") = valore4.Length - 1 Then
                suffisso = "00"
            Else
                suffisso = ""
            End If
        Else
            suffisso = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = valore4 & suffisso
        '------------------------------------------------------------
        Dim valore5 As String = DataGridView1.Rows(riga).Cells(8).Value
        suffisso = ""
        If UBound(Split(valore5, ",")) = 1 Then
            If valore5.LastIndexOf(",") = valore5.Length - 2 Then
                suffisso = "0"
            ElseIf valore5.LastIndexOf(",") = valore5.Length - 1 Then
                suffisso = "00"
            Else
                suffisso = ""
            End If
        Else
            suffisso = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = valore5 & suffisso
        'sistema decimali nella seconda datagrid

        Dim d As String = ""
        ' Covers rows 0 to 3 of DataGridView2, so that grid needs at least four rows and four
        ' columns or the indexing raises an error.
        For x1 = 0 To 3
            For x2 = 0 To 3
                ' Column 1 is left untouched, so only columns 0, 2 and 3 are padded.
                If x2 <> 1 Then
                    d = DataGridView2.Rows(x1).Cells(x2).Value
                    suffisso = ""
                    If UBound(Split(d, ",")) = 1 Then
                        If d.LastIndexOf(",") = d.Length - 2 Then
                            suffisso = "0"
                        ElseIf d.LastIndexOf(",") = d.Length - 1 Then
                            suffisso = "00"
                        Else
                            suffisso = ""
                        End If
                    Else
                        suffisso = ",00"
                    End If
                    DataGridView2.Rows(x1).Cells(x2).Value = (d & suffisso)
                End If

            Next
        Next
        'Sistema Decimali Terza Datagrid
        d = ""
        ' Only the first row of DataGridView3 is padded, in columns 0 and 1.
        For x2 = 0 To 1
            d = DataGridView3.Rows(0).Cells(x2).Value
            suffisso = ""
            If UBound(Split(d, ",")) = 1 Then
                If d.LastIndexOf(",") = d.Length - 2 Then
                    suffisso = "0"
                ElseIf d.LastIndexOf(",") = d.Length - 1 Then
                    suffisso = "00"
                Else
                    suffisso = ""
                End If
            Else
                suffisso = ",00"
            End If
            DataGridView3.Rows(0).Cells(x2).Value = (d & suffisso)
        Next


    End Sub

    ''' <summary>
    ''' Fills the customer text boxes and the header radio buttons from ClienteFatturaR for the
    ''' invoice chosen by number and year. Any runtime error jumps to ErrorHandler, which closes
    ''' what is open, informs the user and logs the error.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo ErrorHandler
        Dim MyCommand As MySqlCommand
        Dim readerDIL As MySqlDataReader

        Dim myCommand2 As New MySqlCommand

        ' The connection is opened only when closed, so one that is already open is reused.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        myCommand2.Connection = objConnection

        Dim SQL As String
        ' The invoice number comes from ComboBox7 and the year from ComboBox1, both passed as
        ' parameters.
        SQL = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim myCommandID As New MySqlCommand(SQL, objConnection)
        myCommandID.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        myCommandID.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim readerID As MySqlDataReader
        readerID = myCommandID.ExecuteReader
        readerID.Read()
        ' If no invoice matches, reading Item(0) raises an error and control goes to ErrorHandler.
        Dim ID As Integer = CInt(readerID.Item(0))
        ' The ID reader must be closed before the next ExecuteReader, because a MySqlConnection
        ' allows only one open reader at a time.
        readerID.Close()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' ID is an Integer from CInt, so the concatenated query holds only digits.
        SQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=" & ID & ""
        MyCommand = New MySqlCommand(SQL, objConnection)
        readerDIL = MyCommand.ExecuteReader

        readerDIL.Read()

        ' Item indexes follow the SELECT list order, so TextBox3 gets Città (6), TextBox4 gets Via
        ' (3), TextBox18 gets Stato (9) and TextBox22 gets Provincia (10).
        TextBox20.Text = readerDIL.Item(0).ToString
        TextBox19.Text = readerDIL.Item(1).ToString
        TextBox21.Text = readerDIL.Item(2).ToString
        TextBox3.Text = readerDIL.Item(6).ToString
        TextBox4.Text = readerDIL.Item(3).ToString
        TextBox5.Text = readerDIL.Item(4).ToString
        TextBox7.Text = readerDIL.Item(5).ToString
        TextBox18.Text = readerDIL.Item(9).ToString
        TextBox8.Text = readerDIL.Item(7).ToString
        TextBox9.Text = readerDIL.Item(8).ToString
        TextBox22.Text = readerDIL.Item(10).ToString
        ' Only an Intestazione of exactly "R" selects RadioButton1; any other value, empty
        ' included, selects RadioButton2.
        If readerDIL.Item(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        readerDIL.Close()

        ' After a successful run, execution falls through into ErrorHandler, where Err.Number is 0
        ' and nothing else happens.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
ErrorHandler:
        ' Cleanup checks each reader for Nothing and IsClosed, so it is safe whichever step
        ' failed.
        If Err.Number <> 0 Then
            If Not readerID Is Nothing AndAlso Not readerID.IsClosed Then readerID.Close()
            If Not readerDIL Is Nothing AndAlso Not readerDIL.IsClosed Then readerDIL.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")


            ' Each error appends one line to Error.log in the startup folder, with day/month/year,
            ' hour:minute, error number, Erl and description.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Button6 is enabled only when DataGridView1 has rows and ComboBox4 is not empty; otherwise it
    ''' is disabled.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub ComboBox8_TextChanged(sender As Object, e As EventArgs) Handles ComboBox8.TextChanged

    End Sub

    ''' <summary>
    ''' A three-way test: all three name boxes filled shows the type controls. TextBox20 filled with
    ''' TextBox19 or TextBox21 empty hides them and checks RadioButton1. TextBox20 empty hides them
    ''' and checks RadioButton2. Example: TextBox20 "Rossi", TextBox19 "" gives the second branch.
    ''' </summary>
    Private Sub TextBox20_TextChanged(sender As Object, e As EventArgs) Handles TextBox20.TextChanged
        If (TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "") Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True

        ElseIf (TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "")) Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        ' controlloradiobutton repeats the same test to set Label29 as well.
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Same logic as the TextBox20 handler, so editing either box gives the same result for the
    ''' same three values.
    ''' </summary>
    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged
        If (TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "") Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf (TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "")) Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Uses the same conditions as the text handlers, but toggles Label29 instead of Label28.
    ''' </summary>
    Private Sub controlloradiobutton()
        If (TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "") Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf (TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "")) Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub


    Private Sub ComboBox1_TextChanged(sender As Object, e As EventArgs) Handles ComboBox1.TextChanged
        ' Both placeholder texts are excluded; "Selezionare un Anno." matches neither branch, so
        ' it changes nothing.
        If (ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessuna fattura registrata") Then
            ComboBox9.Enabled = True
            riempimesi()
            ' A new year clears and disables the invoice-number combo, so a number from a
            ' different year cannot stay selected.
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        ElseIf ComboBox1.Text = "Nessuna fattura registrata" Then
            ' With no invoices recorded, the month, number and ComboBox8 combos are all disabled.
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False
        End If
    End Sub
End Class
