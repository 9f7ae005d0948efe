' Pads the money values shown in three grids so each has exactly two decimals after a comma, loads
' a receipt's customer details from the database into the form, and reacts to combo box and text
' changes. sistemadecimaliLOAD rewrites cells in DataGridView1, DataGridView2 and DataGridView3 in
' place. riempicampicliente uses the shared objConnection to find the receipt ID from the number
' and year combo boxes. It then reads the matching customer row into the text boxes and radio
' buttons. controlloradiobutton decides from the name fields whether the heading choice is shown
' and which option is checked.
Imports System.IO
Imports System.Data.OleDb
Imports System.Windows.Forms


Partial Public Class DelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls for the heading choice, shown or hidden together by controlloradiobutton.
    ''' </summary>
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Takes a comma-decimal string and appends only what is missing to reach two decimals; strings
    ''' that already have two or more decimals are left unchanged. The same rule is repeated for
    ''' cells 4, 5, 7 and 8 of the given row, then for the totals grids.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        '//PREZZO VENDITA
        Dim controllodecimale As String = ""
        Dim stringa4 As String = DataGridView1.Rows(riga).Cells(4).Value
        ' Exactly one comma gives UBound 1. For example "12,5" has its comma at index 2, which is
        ' length 4 minus 2, so "0" is added to give "12,50"; "12," gets "00" to give "12,00".
        If UBound(Split(stringa4, ",")) = 1 Then
            If stringa4.LastIndexOf(",") = stringa4.Length - 2 Then
                controllodecimale = "0"
            ElseIf stringa4.LastIndexOf(",") = stringa4.Length - 1 Then
                controllodecimale = "00"
            Else
                controllodecimale = ""
            End If
        Else
            ' No comma, e.g. "12", becomes "12,00". An empty or Nothing cell splits into one
            ' element and also lands here, giving ",00".
            controllodecimale = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = stringa4 & controllodecimale
        '//SCR 1
        Dim stringa5 As String = DataGridView1.Rows(riga).Cells(5).Value
        controllodecimale = ""
        If UBound(Split(stringa5, ",")) = 1 Then
            If stringa5.LastIndexOf(",") = stringa5.Length - 2 Then
                controllodecimale = "0"
            ElseIf stringa5.LastIndexOf(",") = stringa5.Length - 1 Then
                controllodecimale = "00"
            Else
                controllodecimale = ""
            End If
        Else
            controllodecimale = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = stringa5 & controllodecimale
        '//IMPORTO
        Dim stringa7 As String = DataGridView1.Rows(riga).Cells(7).Value
        controllodecimale = ""
        If UBound(Split(stringa7, ",")) = 1 Then
            If stringa7.LastIndexOf(",") = stringa7.Length - 2 Then
                controllodecimale = "0"
            ElseIf stringa7.LastIndexOf(",") = stringa7.Length - 1 Then
                controllodecimale = "00"
            Else
                controllodecimale = ""
            End If
        Else
            controllodecimale = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = stringa7 & controllodecimale
        '//PREZZO EURO
        Dim stringa8 As String = DataGridView1.Rows(riga).Cells(8).Value
        controllodecimale = ""
        If UBound(Split(stringa8, ",")) = 1 Then
            If stringa8.LastIndexOf(",") = stringa8.Length - 2 Then
                controllodecimale = "0"
            ElseIf stringa8.LastIndexOf(",") = stringa8.Length - 1 Then
                controllodecimale = "00"
            Else
                controllodecimale = ""
            End If
        Else
            controllodecimale = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = stringa8 & controllodecimale

        '//SCONTI e TOTALI
        Dim stringaripartizione As String = ""

        ' Covers rows 0 to 3 and columns 0, 2 and 3 of DataGridView2; column 1 is skipped and left
        ' as it is.
        For i As Integer = 0 To 3
            For j As Integer = 0 To 3
                If j <> 1 Then
                    stringaripartizione = DataGridView2.Rows(i).Cells(j).Value
                    controllodecimale = ""
                    If UBound(Split(stringaripartizione, ",")) = 1 Then
                        If stringaripartizione.LastIndexOf(",") = stringaripartizione.Length - 2 Then
                            controllodecimale = "0"
                        ElseIf stringaripartizione.LastIndexOf(",") = stringaripartizione.Length - 1 Then
                            controllodecimale = "00"
                        Else
                            controllodecimale = ""
                        End If
                    Else
                        controllodecimale = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = stringaripartizione & controllodecimale
                End If
            Next
        Next

        stringaripartizione = ""
        ' Only the first row of DataGridView3 is padded, in its first two cells.
        For i As Integer = 0 To 1
            stringaripartizione = DataGridView3.Rows(0).Cells(i).Value
            controllodecimale = ""
            If UBound(Split(stringaripartizione, ",")) = 1 Then
                If stringaripartizione.LastIndexOf(",") = stringaripartizione.Length - 2 Then
                    controllodecimale = "0"
                ElseIf stringaripartizione.LastIndexOf(",") = stringaripartizione.Length - 1 Then
                    controllodecimale = "00"
                Else
                    controllodecimale = ""
                End If
            Else
                controllodecimale = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = stringaripartizione & controllodecimale
        Next


    End Sub
    ''' <summary>
    ''' Two-step lookup: the receipt ID comes from Numero and Anno, and that ID then selects the
    ''' customer row whose Fattura column matches. Any runtime error jumps to HandleError, which
    ''' logs it and closes the readers and the connection.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo HandleError
3:
        Dim oCmd As New OleDb.OleDbCommand
4:
        ' State 0 is ConnectionState.Closed, so the connection is opened only when it is not
        ' already open.
        If objConnection.State = 0 Then
5:
            objConnection.Open()
        End If
        oCmd.Connection = objConnection
        '//bonifico ricerca id fattura
        Dim strSql As String = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        Dim oCmd2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSql, objConnection)
        oCmd2.Parameters.AddWithValue("?", ComboBox7.Text)
        oCmd2.Parameters.AddWithValue("?", ComboBox1.Text)
        ' The result of Read is not checked. If no receipt matches, reading oReader2(0) raises an
        ' error and control goes to HandleError.
        Dim oReader2 As OleDb.OleDbDataReader = oCmd2.ExecuteReader()
        oReader2.Read()
        Dim mioid As Integer = oReader2(0)
        oReader2.Close()
10:
        If objConnection.State = 0 Then
11:
            objConnection.Open()
        End If
        Dim strSql2 As String
        strSql2 = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & mioid & ""
        Dim oCmd3 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSql2, objConnection)
        Dim oReader3 As OleDb.OleDbDataReader = oCmd3.ExecuteReader()
        oReader3.Read()
        ' Fields are read by their position in the SELECT list, so changing the column order in
        ' strSql2 would put values into the wrong text boxes.
        TextBox20.Text = oReader3(0).ToString ' ragsociale
        TextBox19.Text = oReader3(1).ToString ' cognome
        TextBox21.Text = oReader3(2).ToString    'nome
        TextBox3.Text = oReader3(6).ToString    'città
        TextBox4.Text = oReader3(3).ToString   'via
        TextBox5.Text = oReader3(4).ToString  'n
        TextBox7.Text = oReader3(5).ToString  'cap
        TextBox18.Text = oReader3(9).ToString  'stato
        TextBox8.Text = oReader3(7).ToString  ' piva
        TextBox9.Text = oReader3(8).ToString ' cf
        TextBox22.Text = oReader3(10).ToString   ' provincia
        ' An Intestazione value of "R" selects RadioButton1. Any other value, including empty,
        ' selects RadioButton2.
        If oReader3(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        oReader3.Close()
1:
        ' State 1 is ConnectionState.Open. The connection is closed here, so a later caller must
        ' reopen it.
        If objConnection.State = 1 Then
2:
            objConnection.Close()
        End If
        Exit Sub
' Shows the error number and appends a line to Error.log in the startup folder. Err.Erl reports
' the last numeric label passed, which is why steps in the method carry numeric labels.
HandleError:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filepath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filepath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.CrLf)
        End If
        ' A reader is still Nothing if the error came before it was created, hence the Nothing
        ' check before closing.
        If oReader2 IsNot Nothing AndAlso Not oReader2.IsClosed Then oReader2.Close()
        If oReader3 IsNot Nothing AndAlso Not oReader3.IsClosed Then oReader3.Close()
        If objConnection.State = 1 Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' After the customer data is loaded, Button6 is enabled only when the grid has rows and
    ''' ComboBox4 has text.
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
    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
    End Sub
    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub
    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' When TextBox20, TextBox19 and TextBox21 are all filled, the choice is shown and the current
    ''' selection is kept.
    ''' </summary>
    Private Sub controlloradiobutton()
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
    End Sub
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
    End Sub
    ''' <summary>
    ''' The two quoted texts are sentinel entries in the year list. Choosing a real year enables
    ''' month selection, then resets and disables the number combo box before cancellafattura runs.
    ''' For "Selezionare un Anno." nothing changes.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessuna ricevuta fiscale emessa" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        ElseIf ComboBox1.Text = "Nessuna ricevuta fiscale emessa" Then
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False
        End If
    End Sub
End Class
