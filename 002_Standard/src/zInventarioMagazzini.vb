' Lets the user pick a warehouse from the Magazzino table and show its record in twelve text
' boxes, and opens a print preview whose page count comes from the grid's rows.
' riempicombomagazzini fills ComboBox1 and the MAGAZZINO array in the same order, so a combo index
' maps straight to a warehouse ID. Selecting an item then drives caricadatimagazzino, which looks
' that ID up again. Both database routines share the single objConnection, opening it only when it
' is closed and closing it at the end of a normal run. Errors in either routine are shown to the
' user and appended to Error.log in the startup folder.
Imports MySql.Data.MySqlClient

Imports System.Drawing.Imaging
Imports System.Drawing.Image
Imports System.IO

Partial Public Class zInventarioMagazzini
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog

    ''' <summary>
    ''' Built once when the form instance is created, so later edits to Principale's address,
    ''' database, user or password fields take effect only in a new instance of this form.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Row and page totals for printing; Button7 sets NumeroRighe and NumPagine just before it
    ''' opens the preview.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer
    Dim SAllert As Integer
    Dim SRighe

    ''' <summary>
    ''' Warehouse IDs indexed like ComboBox1's items: slot i holds the ID of the i-th name, in Nome
    ''' order.
    ''' </summary>
    Dim MAGAZZINO() As Integer
    Private Sub riempicombomagazzini()
        ' Control jumps to Errore on failure; a normal run also falls through to that label, where
        ' Err.Number is 0 and nothing happens.
        On Error GoTo Errore
        Dim query, nomef As String


        ComboBox1.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim comando As MySqlCommand
        Dim reader As MySqlDataReader
        Dim risultato As Integer

        ' The count sizes MAGAZZINO and fixes how many rows the loop reads.
        query = "SELECT count(*) FROM Magazzino"
        comando = New MySqlCommand(query, objConnection)
        reader = comando.ExecuteReader
        reader.Read()
        risultato = reader.Item(0)
        reader.Close()

        If risultato > 0 Then

            query = "SELECT ID,Nome FROM Magazzino ORDER BY Nome"
            comando = New MySqlCommand(query, objConnection)
            reader = comando.ExecuteReader
            ' ReDim to risultato gives risultato+1 slots; with 3 warehouses, indexes 0 to 2 hold
            ' IDs and index 3 lines up with the "Tutti" item added after the loop.
            ReDim MAGAZZINO(risultato)

            For i = 0 To risultato - 1
                reader.Read()
                ComboBox1.Items.Add(reader.Item(1))
                MAGAZZINO(i) = reader.Item(0)
            Next

            reader.Close()
            ' Tutti is always last, one past the final warehouse, and the selection handler
            ' branches on its text instead of looking up an ID for it.
            ComboBox1.Items.Add("Tutti")

        Else
            ' With no warehouses the combo is disabled and shows a message instead of a choice.
            ComboBox1.Enabled = False
            ComboBox1.Text = "Nessun magazzino"
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Errore:
        If Err.Number <> 0 Then
            ' Closes whatever the failure left open before reporting, so the next call can open
            ' the connection again.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Path As String = Application.StartupPath & "\Error.log"
            nomef = Application.StartupPath & "\Error.log"

            ' Each log line holds day/month/year, then hour:minute, the error number, Err.Erl, the
            ' form name and the description.
            File.AppendAllText(Path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & (Date.Now.Hour) & ":" & (Date.Now.Minute) & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))

        Else

        End If

    End Sub

    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Swallows every keystroke so the user can only choose from the list, never type a name
        ' that has no matching MAGAZZINO slot.
        e.Handled = True
    End Sub


    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        ' Any real warehouse loads its record; Tutti only blanks the fields. Either way both
        ' buttons become usable once something is selected.
        If ComboBox1.Text <> "Tutti" Then

            Call caricadatimagazzino()

        Else

            TextBox1.Text = ""
            TextBox2.Text = ""
            TextBox3.Text = ""
            TextBox4.Text = ""
            TextBox5.Text = ""
            TextBox6.Text = ""
            TextBox7.Text = ""
            TextBox8.Text = ""
            TextBox9.Text = ""
            TextBox10.Text = ""
            TextBox11.Text = ""
            TextBox12.Text = ""
        End If

        Button1.Enabled = True
        Button7.Enabled = True

    End Sub
    Private Sub caricadatimagazzino()

        On Error GoTo Errore

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim comando As MySqlCommand
        Dim reader As MySqlDataReader
        Dim risultato As Integer
        Dim query

        ' Re-counts the chosen ID first, so a warehouse deleted since the combo was filled gives 0
        ' and the warning below rather than a read from an empty result.
        query = "SELECT count(*) FROM Magazzino WHERE ID=" & MAGAZZINO(ComboBox1.SelectedIndex)
        comando = New MySqlCommand(query, objConnection)
        reader = comando.ExecuteReader
        reader.Read()
        risultato = reader.Item(0)
        reader.Close()

        If risultato = 1 Then

            query = "SELECT * FROM Magazzino WHERE ID=" & MAGAZZINO(ComboBox1.SelectedIndex) & " ORDER BY Nome"
            comando = New MySqlCommand(query, objConnection)
            reader = comando.ExecuteReader

            reader.Read()
            ' Columns 1 to 11 map one-to-one onto TextBox1 to TextBox11; column 0 is not shown.
            TextBox1.Text = reader.Item(1).ToString
            TextBox2.Text = reader.Item(2).ToString
            TextBox3.Text = reader.Item(3).ToString
            TextBox4.Text = reader.Item(4).ToString
            TextBox5.Text = reader.Item(5).ToString
            TextBox6.Text = reader.Item(6).ToString
            TextBox7.Text = reader.Item(7).ToString
            TextBox8.Text = reader.Item(8).ToString
            TextBox9.Text = reader.Item(9).ToString
            TextBox10.Text = reader.Item(10).ToString
            TextBox11.Text = reader.Item(11).ToString
            ' Columns 12 to 15 are joined with no separator into one box; for values "A", "B", ""
            ' and "C" it shows "ABC".
            TextBox12.Text = reader.Item(12).ToString & reader.Item(13).ToString & reader.Item(14).ToString & reader.Item(15).ToString

            reader.Close()
        Else

            MsgBox("ATTENZIONE!!!" & Chr(13) & "Il magazzino selezionato non è più presente nel Database", MsgBoxStyle.Critical)

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Errore:
        If Err.Number <> 0 Then
            Dim nomef As String

            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Path As String = Application.StartupPath & "\Error.log"
            nomef = Application.StartupPath & "\Error.log"

            File.AppendAllText(Path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & (Date.Now.Hour) & ":" & (Date.Now.Minute) & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))

        Else

        End If

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Stampa Anteprima Temporanea
        ' Gestione Allert

        SAllert = 0

        ' An empty grid still gives one page so the preview has something to render.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Rounds rows per page up: with 45 rows and SRighe 20, 2.25-0.01+1=3.24 truncates to 3
            ' pages; with 40 rows, 1.99+1 truncates to 2, so the 0.01 keeps an exact multiple from
            ' adding an empty page.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / SRighe - 0.01))
        End If

        ' A fresh dialog each time, disposed once ShowDialog returns, so every preview renders
        ' PrintDocument1 anew with the counts above.
        PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty printer name in Principale leaves the document's default printer in place.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()

    End Sub

End Class
