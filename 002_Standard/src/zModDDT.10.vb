' Part of a delivery-note (DDT) form that loads lookup lists from MySQL into combo boxes, fills a
' supplier's details and the stored header choice for the document being edited, and opens a print
' preview. The list loaders share objConnection, open it only if it is closed, and close it when
' done. riempicomboclienti fills ComboBox8 and the CLIENTE array in step, so combo position i
' holds the supplier whose ID is CLIENTE(i). riempidaticlienti depends on that pairing, so it must
' run after the combo is filled; it uses objConnectionbis, and ComboBox7 and ComboBox1 must hold
' the document number and year. Errors go to the errore label, which shows a message box and
' appends a line to Error.log.
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports System.IO
Imports CyraTro.Frame

Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ComboBox1 with the distinct years found in DDT. Its text shows a prompt when years
    ''' exist and a notice when there are none.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo errore

        Dim CMD As MySqlCommand
        Dim sql As String
        Dim total As Integer
        Dim reader As MySqlDataReader

        Dim cmd2 As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd2.Connection = objConnection


        ' The count uses the same DISTINCT subquery as the list query, so the loop below calls
        ' Read once for each year row.
        sql = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM DDT) as T1"
        CMD = New MySqlCommand(sql, objConnection)
        reader = CMD.ExecuteReader
        reader.Read()
        total = reader(0)
        reader.Close()

        ComboBox1.Items.Clear()

        ' With no DDT rows, the list stays empty and the combo is disabled, so no year can be
        ' picked.
        If total <> 0 Then
            Dim numero As Integer
            sql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM DDT) as T1"
            Dim cmd3 = New MySqlCommand(sql, objConnection)
            Dim reader3 As MySqlDataReader
            reader3 = cmd3.ExecuteReader
            For numero = 0 To total - 1
                reader3.Read()
                ComboBox1.Items.Add(reader3(0))
            Next
            reader3.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessun DDT emesso"
            ComboBox1.Enabled = False
        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line holds day/month/year, hour:minute without zero padding, the error
            ' number, the Erl value, the form name and the description.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub
' Reached only through On Error GoTo. This path shows the message and logs, but leaves
' objConnection in whatever state the failed step left it.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox5 with the CodInterno of every Materiale row, in the order the server returns
    ''' them. The count is read first and bounds the read loop.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errore

        Dim sql As String
        Dim CMD As MySqlCommand
        Dim reader As MySqlDataReader
        Dim total As Integer

        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        sql = "SELECT count(*) FROM Materiale"
        CMD = New MySqlCommand(sql, objConnection)
        reader = CMD.ExecuteReader
        reader.Read()
        total = reader(0)
        reader.Close()

        ' With zero rows the list stays empty after the Clear above, and no second query is run.
        If total > 0 Then
            Dim numero As Integer
            sql = "SELECT CodInterno FROM Materiale"
            Dim cmd2 = New MySqlCommand(sql, objConnection)
            Dim reader2 As MySqlDataReader
            reader2 = cmd2.ExecuteReader
            For numero = 0 To total - 1
                reader2.Read()
                ComboBox5.Items.Add(reader2(0))
            Next
            reader2.Close()
        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Adds the fixed VAT choices and preselects "Esente". Items are not cleared first, so each
    ''' call appends the four entries again.
    ''' </summary>
    Private Sub riempiiva()

        ComboBox3.Items.Add("Esente")
        ComboBox3.Items.Add("4")
        ComboBox3.Items.Add("10")
        ComboBox3.Items.Add("20")
        ComboBox3.SelectedItem = "Esente"

    End Sub

    ''' <summary>
    ''' Loads suppliers from Fornitori, sorted by RagioneSociale, Cognome, Nome, into ComboBox8 and
    ''' stores each ID in CLIENTE at the same index. CLIENTE must have room for the full row count.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo errore

        Dim sql As String
        Dim CMD As MySqlCommand
        Dim reader As MySqlDataReader
        Dim total As Integer

        ComboBox8.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        sql = "SELECT count(*) FROM Fornitori"
        CMD = New MySqlCommand(sql, objConnection)
        reader = CMD.ExecuteReader
        reader.Read()
        total = reader(0)
        reader.Close()

        If total > 0 Then
            Dim numero As Integer
            sql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim cmd2 = New MySqlCommand(sql, objConnection)
            Dim reader2 As MySqlDataReader
            reader2 = cmd2.ExecuteReader
            For numero = 0 To total - 1
                reader2.Read()
                ' The display text depends on which name fields are filled. For example, "Rossi
                ' Srl", "Bianchi", "Luca" gives "Rossi Srl (Bianchi Luca)". "", "Bianchi", "Luca"
                ' gives "Bianchi Luca". "Rossi Srl", "", "" gives "Rossi Srl". When both
                ' RagioneSociale and Cognome are empty, an empty entry is added.
                If reader2(1).ToString <> "" And reader2(2).ToString <> "" Then
                    ComboBox8.Items.Add(reader2(1).ToString & " (" & reader2(2).ToString & " " & reader2(3).ToString & ")")
                ElseIf reader2(1).ToString = "" And reader2(2).ToString <> "" Then
                    ComboBox8.Items.Add(reader2(2).ToString & " " & reader2(3).ToString)
                Else
                    ComboBox8.Items.Add(reader2(1).ToString)
                End If
                ' Written at the same index as the item just added, which keeps the combo and the
                ' ID array aligned for riempidaticlienti.
                CLIENTE(numero) = CInt(reader2(0))
            Next
            reader2.Close()
        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected supplier's data and restores the R/S header choice saved for the current
    ''' DDT. It needs an item selected in ComboBox8. With none, SelectedIndex is -1, the CLIENTE
    ''' lookup raises an error and the handler runs.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo errore
        Dim sql As String
        Dim CMD As MySqlCommand
        Dim reader As MySqlDataReader

        If objConnectionbis.State = ConnectionState.Closed Then objConnectionbis.Open()
        sql = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        CMD = New MySqlCommand(sql, objConnectionbis)
        reader = CMD.ExecuteReader
        reader.Read()
        ' Columns are read by position from SELECT *, so these assignments follow the column order
        ' of the Fornitori table. TextBox20, TextBox19 and TextBox21 get columns 1, 2 and 3, which
        ' drive the visibility rules below.
        TextBox20.Text = reader(1).ToString
        TextBox19.Text = reader(2).ToString
        TextBox21.Text = reader(3).ToString
        TextBox3.Text = reader(7).ToString
        TextBox4.Text = reader(8).ToString
        TextBox5.Text = reader(9).ToString
        TextBox7.Text = reader(10).ToString
        TextBox18.Text = reader(11).ToString
        TextBox8.Text = reader(17).ToString
        TextBox9.Text = reader(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = reader(31).ToString
        reader.Close()

        'AGGIUNGO LA SCELTA R/S PER DDT ANCHE A MODIFICA DELLE FATTURE
        Dim codice_ddt As Integer
        ' Finds the DDT's ID from the number in ComboBox7 and the year in ComboBox1. If no row
        ' matches, reading reader2(0) raises an error that goes to the handler.
        sql = "SELECT ID FROM DDT WHERE (Numero=@numero AND Anno=@anno)"
        Dim CMD2 As New MySqlCommand(sql, objConnectionbis)
        CMD2.Parameters.AddWithValue("@numero", ComboBox7.Text)
        CMD2.Parameters.AddWithValue("@anno", ComboBox1.Text)
        Dim reader2 As MySqlDataReader
        reader2 = CMD2.ExecuteReader
        reader2.Read()
        codice_ddt = reader2(0)
        reader2.Close()
        ' ClienteDDT is matched on its Fattura column using the DDT ID just found. A stored "R"
        ' selects RadioButton1, and any other value selects RadioButton2.
        sql = "SELECT Intestazione FROM ClienteDDT WHERE Fattura=" & codice_ddt & ""
        Dim CMD3 As New MySqlCommand(sql, objConnectionbis)
        Dim reader3 As MySqlDataReader
        reader3 = CMD3.ExecuteReader
        reader3.Read()
        If reader3(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        reader3.Close()

        ' The stored choice only stands when columns 1, 2 and 3 are all filled, and then the
        ' controls are shown. If column 1 is filled but 2 or 3 is empty, the controls are hidden
        ' and RadioButton1 is forced. If column 1 is empty, the controls are hidden and
        ' RadioButton2 is forced.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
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


        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub
' This loader closes objConnectionbis before reporting, so after a failure that connection is
' never left open.
errore:
        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Sets the row and page counts, then shows a new preview of PrintDocument1 and disposes it
    ''' when the dialog closes.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Gives 20 rows per page, rounded up. For 20 rows, 1 + 1.0 - 0.01 = 1.99 truncates to
            ' 1 page. For 21 rows, 1 + 1.05 - 0.01 = 2.04 gives 2 pages. For 40 rows, 2.99 gives 2
            ' pages.
            NumPagine = CInt(Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)))
        End If
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' The printer named in Principale.TextBox8 is used when that box is not empty; otherwise
        ' the document keeps its current printer settings.
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub

    ''' <summary>
    ''' Marking every key as handled blocks typing, so the VAT value can only come from the list.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Reloads supplier data and the header choice, which depend on the year in ComboBox1. Button6
    ''' is enabled only when the grid has rows and ComboBox4 is not empty.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reloading resets the text boxes and radio buttons from the database, so any unsaved change
    ''' to them is overwritten.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

End Class
