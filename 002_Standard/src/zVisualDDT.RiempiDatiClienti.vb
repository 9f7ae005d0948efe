' Loads suppliers from the Fornitori table into ComboBox8, copies the chosen supplier's data into
' the form's text boxes, sets the header radio buttons from the ClienteDDT row of the current DDT,
' and opens a print preview. The CLIENTE array filled by riempicomboclienti maps each combo index
' to a supplier ID, so it must run before riempidaticlienti, which reads CLIENTE at
' ComboBox8.SelectedIndex. Both methods open the shared objConnection only if it is closed and
' close it when they finish. Any runtime error jumps to the errore label, which shows a message
' box and appends a line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each entry holds the supplier ID for the ComboBox8 item at the same index. riempicomboclienti
    ''' sizes it to the number of rows in Fornitori before filling it.
    ''' </summary>
    Private CLIENTE() As Integer
    ''' <summary>
    ''' NumeroRighe and NumPagine are set by Button7_Click from the grid's row count before the
    ''' preview opens.
    ''' </summary>
    Dim NumeroRighe As Integer, NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer

    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

    Private Sub riempicomboclienti()
        On Error GoTo errore
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim num As Integer
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim testo As String
        ' The row count is read first because it sizes CLIENTE and sets how many rows the loop
        ' below reads.
        testo = "SELECT count(*) FROM Fornitori"
        objCommand = New MySqlCommand(testo, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        num = objReader.Item(0)
        objReader.Close()
        If num > 0 Then
            Dim i As Integer
            testo = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            objCommand = New MySqlCommand(testo, objConnection)
            objReader = objCommand.ExecuteReader()
            ' CLIENTE gets exactly num slots, indices 0 to num - 1, one per combo item.
            ReDim CLIENTE(num - 1)
            For i = 0 To num - 1
                objReader.Read()
                ' The label depends on which names are filled: with a business name and a surname,
                ' X (Y Z); with only a surname, Y Z; otherwise the business name alone, even if it
                ' is empty.
                If objReader.Item(1).ToString <> "" And objReader.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(objReader.Item(1).ToString & " (" & objReader.Item(2).ToString & " " & objReader.Item(3).ToString & ")")
                ElseIf objReader.Item(1).ToString = "" And objReader.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(objReader.Item(2).ToString & " " & objReader.Item(3).ToString)
                Else
                    ComboBox8.Items.Add(objReader.Item(1).ToString)
                End If
                ' Item i and CLIENTE(i) are added in the same pass, so a combo index always points
                ' to its supplier's ID.
                CLIENTE(i) = objReader.Item(0)
            Next
            objReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' This label is also reached after a normal run, where Err.Number is 0 and nothing is shown or
' logged.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each log line holds day/month/year, hour:minute, the error number, Err.Erl and the
            ' description.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
        Else

        End If

    End Sub
    Private Sub riempidaticlienti()
        On Error GoTo errore
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim objCommand2 As MySqlCommand
        Dim objReader2 As MySqlDataReader
        Dim objCommand3 As MySqlCommand
        Dim objReader3 As MySqlDataReader
        Dim testo As String, id_ddt As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The selected combo index is turned into the supplier ID through CLIENTE.
        testo = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objCommand = New MySqlCommand(testo, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        ' Columns are read by position from SELECT *, so these indexes follow the column order of
        ' the Fornitori table.
        TextBox20.Text = objReader.Item(1).ToString
        TextBox19.Text = objReader.Item(2).ToString
        TextBox21.Text = objReader.Item(3).ToString

        TextBox3.Text = objReader.Item(7).ToString
        TextBox4.Text = objReader.Item(8).ToString
        TextBox5.Text = objReader.Item(9).ToString
        TextBox7.Text = objReader.Item(10).ToString
        TextBox18.Text = objReader.Item(11).ToString

        TextBox8.Text = objReader.Item(17).ToString
        TextBox9.Text = objReader.Item(4).ToString

        ' TextBox6 shows the supplier ID itself rather than a column from the row.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objReader.Item(31).ToString


        objReader.Close()
        ' The current DDT is found by its number in ComboBox7 and its year in ComboBox1.
        testo = "SELECT ID FROM DDT WHERE (Numero=@numero AND Anno=@anno)"
        objCommand2 = New MySqlCommand(testo, objConnection)
        objCommand2.Parameters.AddWithValue("@numero", ComboBox7.Text)
        objCommand2.Parameters.AddWithValue("@anno", ComboBox1.Text)
        objReader2 = objCommand2.ExecuteReader()
        objReader2.Read()
        id_ddt = objReader2.Item(0)
        objReader2.Close()
        'DDT e intestazione
        testo = "SELECT Intestazione FROM ClienteDDT WHERE Fattura=" & id_ddt & ""
        objCommand3 = New MySqlCommand(testo, objConnection)
        objReader3 = objCommand3.ExecuteReader()
        objReader3.Read()
        ' Only the value "R" selects RadioButton1; any other value, empty included, selects
        ' RadioButton2.
        If objReader3.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        objReader3.Close()
        'fine DDT e intestazione
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            ' The connection is also closed on the error path, so a failed query does not leave it
            ' open.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
        Else

        End If

    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        'printing

        If DataGridView1.Rows.Count = 0 Then
            ' An empty grid still gives one page, with no rows.
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' At 20 rows per page, the 0.01 offset keeps exact multiples from adding a page: 20
            ' rows gives Int(1.99) = 1, 21 gives Int(2.04) = 2 and 40 gives Int(2.99) = 2.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If
        ' A new preview dialog is built on each click, after the old one is disposed.
        If PrintPreviewDialog1 IsNot Nothing Then
            PrintPreviewDialog1.Dispose()
        End If
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' The printer named in Principale.TextBox8 is used only when that box is not empty;
        ' otherwise the document keeps its current printer setting.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()

    End Sub

End Class
