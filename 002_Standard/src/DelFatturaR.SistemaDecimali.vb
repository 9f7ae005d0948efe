' Pads decimal strings in several grid cells to two digits after a comma, fills the customer
' fields of a stored invoice from an OLE DB database, and keeps a radio-button group's visibility
' in step with the name text boxes. The customer loader finds the invoice ID from the number and
' year in two combo boxes, then reads the customer row keyed by that ID, opening the shared
' objConnection only when it is closed and closing it when done. The same three-way visibility
' rule is written out in both text-change handlers and in controlloradiobutton, so a change to it
' must be repeated in all three places.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.IO

Partial Public Class DelFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shown or hidden together with PictureBox3 and the radio buttons by the TextBox20 and
    ''' TextBox19 handlers.
    ''' </summary>
    Friend WithEvents Label28 As System.Windows.Forms.Label


    ''' <summary>
    ''' Each cell touched here gets two digits after a comma. With exactly one comma, one digit
    ''' after it gains "0" and a trailing comma gains "00". Two or more digits are left as they are.
    ''' Without exactly one comma, ",00" is appended. Examples: "12,5" becomes "12,50", "12,"
    ''' becomes "12,00", "12" becomes "12,00", and "12,345" is unchanged.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim appoggio As New String("")
        Dim appoggiodopo As New String("")
        Dim indicedopo As Integer
        Dim indicedopo2 As Integer
        Dim indicedopo3 As Integer

        appoggio = DataGridView1.Rows(riga).Cells(4).Value
        ' Split on "," returns one more element than there are commas, so an upper bound of 1
        ' means exactly one comma.
        If UBound(Split(appoggio, ",", -1)) = 1 Then
            indicedopo = appoggio.LastIndexOf(",")
            ' Worked case "3,5": the length is 3 and the comma is at index 1, which equals 3 - 2,
            ' so one digit follows and "0" is added.
            If indicedopo = appoggio.Length - 2 Then
                appoggiodopo = "0"
            ElseIf indicedopo = appoggio.Length - 1 Then
                appoggiodopo = "00"
            Else
                appoggiodopo = ""
            End If
        Else
            appoggiodopo = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = appoggio & appoggiodopo
        appoggio = DataGridView1.Rows(riga).Cells(5).Value
        appoggiodopo = ""
        If UBound(Split(appoggio, ",", -1)) = 1 Then
            indicedopo2 = appoggio.LastIndexOf(",")
            If indicedopo2 = appoggio.Length - 2 Then
                appoggiodopo = "0"
            ElseIf indicedopo2 = appoggio.Length - 1 Then
                appoggiodopo = "00"
            Else
                appoggiodopo = ""
            End If
        Else
            appoggiodopo = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = appoggio & appoggiodopo
        appoggio = DataGridView1.Rows(riga).Cells(7).Value
        appoggiodopo = ""
        If UBound(Split(appoggio, ",", -1)) = 1 Then
            indicedopo2 = appoggio.LastIndexOf(",")
            If indicedopo2 = appoggio.Length - 2 Then
                appoggiodopo = "0"
            ElseIf indicedopo2 = appoggio.Length - 1 Then
                appoggiodopo = "00"
            Else
                appoggiodopo = ""
            End If
        Else
            appoggiodopo = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = appoggio & appoggiodopo
        appoggio = DataGridView1.Rows(riga).Cells(8).Value
        appoggiodopo = ""
        If UBound(Split(appoggio, ",", -1)) = 1 Then
            indicedopo2 = appoggio.LastIndexOf(",")
            If indicedopo2 = appoggio.Length - 2 Then
                appoggiodopo = "0"
            ElseIf indicedopo2 = appoggio.Length - 1 Then
                appoggiodopo = "00"
            Else
                appoggiodopo = ""
            End If
        Else
            appoggiodopo = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = appoggio & appoggiodopo

        ' Rows 0 to 3 of DataGridView2 must exist, or Rows(i) raises an error. Only columns 0, 2
        ' and 3 are padded.
        appoggio = ""
        'NON OPERARE QUESTA OPERAZIONE LA 2 RIGA
        For i = 0 To 3
            For j = 0 To 3
                If j <> 1 Then
                    appoggio = DataGridView2.Rows(i).Cells(j).Value
                    appoggiodopo = ""
                    If UBound(Split(appoggio, ",", -1)) = 1 Then
                        indicedopo3 = appoggio.LastIndexOf(",")
                        If indicedopo3 = appoggio.Length - 2 Then
                            appoggiodopo = "0"
                        ElseIf indicedopo3 = appoggio.Length - 1 Then
                            appoggiodopo = "00"
                        Else
                            appoggiodopo = ""
                        End If
                    Else
                        appoggiodopo = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = appoggio & appoggiodopo
                End If
            Next
        Next
        appoggio = ""
        ' Only the first two cells of the first row of DataGridView3 are padded, so that grid
        ' needs at least one row.
        For j = 0 To 1
            appoggio = DataGridView3.Rows(0).Cells(j).Value
            appoggiodopo = ""
            If UBound(Split(appoggio, ",", -1)) = 1 Then
                indicedopo3 = appoggio.LastIndexOf(",")
                If indicedopo3 = appoggio.Length - 2 Then
                    appoggiodopo = "0"
                ElseIf indicedopo3 = appoggio.Length - 1 Then
                    appoggiodopo = "00"
                Else
                    appoggiodopo = ""
                End If
            Else
                appoggiodopo = ",00"
            End If
            DataGridView3.Rows(0).Cells(j).Value = appoggio & appoggiodopo
        Next
    End Sub

    ''' <summary>
    ''' All errors jump to L0, which closes any open reader and the connection, then reports and
    ''' logs the failure.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo L0
        Dim dbCommand As OleDbCommand
        Dim MySQL As String

        Dim dbCommandREAD As OleDbCommand
        Dim dbDataREADER As OleDbDataReader


        dbCommand = New OleDbCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        dbCommand.Connection = objConnection

        Dim CODICEFattura As Integer = 0
        'MIO CODICE PER PRELEVARE
        MySQL = "SELECT ID FROM FattureR WHERE (Numero=? AND Anno=?)"
        ' OLE DB parameters are positional. They bind in the order added, so ComboBox7 fills
        ' Numero and ComboBox1 fills Anno, and that order must match the placeholders.
        dbCommandREAD = New OleDbCommand(MySQL, objConnection)
        dbCommandREAD.Parameters.AddWithValue("?", ComboBox7.Text)
        dbCommandREAD.Parameters.AddWithValue("?", ComboBox1.Text)
        dbDataREADER = dbCommandREAD.ExecuteReader()
        ' If no invoice matches, reading Item(0) raises an error and control goes to L0 without
        ' filling any field.
        dbDataREADER.Read()
        CODICEFattura = dbDataREADER.Item(0)
        dbDataREADER.Close()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' CODICEFattura is an Integer read from the database, and it is concatenated straight into
        ' the query text.
        MySQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=" & CODICEFattura & ""

        dbCommandREAD = New OleDbCommand(MySQL, objConnection)
        dbDataREADER = dbCommandREAD.ExecuteReader()
        dbDataREADER.Read()
        ' The text boxes are not filled in column order. For example, column 6 (Città) goes to
        ' TextBox3, and column 9 (Stato) goes to TextBox18. The ordinals must be kept in step with
        ' the SELECT list.
        TextBox20.Text = dbDataREADER.Item(0).ToString
        TextBox19.Text = dbDataREADER.Item(1).ToString
        TextBox21.Text = dbDataREADER.Item(2).ToString
        TextBox3.Text = dbDataREADER.Item(6).ToString
        TextBox4.Text = dbDataREADER.Item(3).ToString
        TextBox5.Text = dbDataREADER.Item(4).ToString
        TextBox7.Text = dbDataREADER.Item(5).ToString
        TextBox18.Text = dbDataREADER.Item(9).ToString
        TextBox8.Text = dbDataREADER.Item(7).ToString
        TextBox9.Text = dbDataREADER.Item(8).ToString
        TextBox22.Text = dbDataREADER.Item(10).ToString
        ' Only the exact value "R" checks RadioButton1. Any other value, including an empty or
        ' null field, checks RadioButton2.
        If dbDataREADER.Item(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        dbDataREADER.Close()

        ' The connection is closed here even if it was already open before the call, so later code
        ' using objConnection must reopen it.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        Exit Sub
L0:
        ' The reader is still Nothing if the failure came before the first ExecuteReader, which is
        ' why it is tested before closing.
        If dbDataREADER IsNot Nothing AndAlso Not dbDataREADER.IsClosed Then dbDataREADER.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' When an error occurred, the user gets a message box and one line is appended to
        ' Error.log in the startup folder. The line holds day/month/year, hour:minute, the error
        ' number, Erl and the description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPath As String = Application.StartupPath & "\Error.log"
            Dim SavePath As String = sPath
            System.IO.File.AppendAllText(SavePath, (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & CStr(Date.Now.Year) & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Choosing an entry enables Button3 and refills the customer data. Button6 is enabled only
    ''' when DataGridView1 has rows and ComboBox4 is not empty.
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
    ''' When all three name boxes are filled, the picture, label and radio buttons show. When
    ''' TextBox20 is filled but TextBox19 or TextBox21 is empty, they hide and RadioButton1 is
    ''' checked. When TextBox20 is empty, they hide and RadioButton2 is checked.
    ''' </summary>
    Private Sub TextBox20_TextChanged(sender As Object, e As EventArgs) Handles TextBox20.TextChanged
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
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
        ' Applies the same rule again, this time also switching Label29.
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Same rule as the TextBox20 handler, so editing either box gives the same result.
    ''' </summary>
    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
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
    ''' Repeats the three-way rule of the text-change handlers, but toggles Label29 where they
    ''' toggle Label28.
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

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Two texts are treated specially. Any other year text enables ComboBox9, fills it through
    ''' riempimesi, disables and empties ComboBox7, then calls cancellafattura. "Nessuna fattura
    ''' registrata" disables the three selection combos. "Selezionare un Anno." changes nothing.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(sender As Object, e As EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessuna fattura registrata" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        ElseIf ComboBox1.Text = "Nessuna fattura registrata" Then
            Me.ComboBox9.Enabled = False
            Me.ComboBox7.Enabled = False
            Me.ComboBox8.Enabled = False
        End If
    End Sub
End Class
