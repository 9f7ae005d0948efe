' Fills and tidies the fields of an editing form backed by an OleDb connection and three grids. It
' pads comma-decimal text in grid cells to two decimals, and loads a customer record by first
' resolving an ID from the number and year combo boxes. Event handlers enable buttons and show or
' hide the radio-button group from the text fields, and strip VAT from a price. A day-of-month
' field is capped by the month in ComboBox9 before MODrighe and MODrighe2 run. The shared
' objConnection is opened on demand and closed again after each load.
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.IO
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop

Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pads comma-decimal text for one row of DataGridView1 (cells 4, 5, 7, 8), for three cells in
    ''' each of the first four rows of DataGridView2, and for the first two cells of row 0 of
    ''' DataGridView3, writing each result back into its cell.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim zeri As Object = ""
        Dim appoggio As String

        'Legge DataGridView
        appoggio = DataGridView1.Rows(riga).Cells(4).Value

        ' With exactly one comma, "12,5" (comma at Length-2) gets "0" to become "12,50", and "12,"
        ' gets "00". Text with no comma, such as "12", gets ",00", and so does text with several
        ' commas.
        If UBound(Split(appoggio, ",")) = 1 Then
            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                zeri = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                zeri = "00"
            Else
                zeri = ""
            End If
        Else
            zeri = ",00"
        End If
        'Scrive DataGridView
        DataGridView1.Rows(riga).Cells(4).Value = appoggio & zeri

        'Legge DataGridView
        appoggio = DataGridView1.Rows(riga).Cells(5).Value
        zeri = ""
        If UBound(Split(appoggio, ",")) = 1 Then
            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                zeri = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                zeri = "00"
            Else
                zeri = ""
            End If
        Else
            zeri = ",00"
        End If
        'Scrive DataGridView
        DataGridView1.Rows(riga).Cells(5).Value = appoggio & zeri

        'Legge DataGridView
        appoggio = DataGridView1.Rows(riga).Cells(7).Value
        zeri = ""
        If UBound(Split(appoggio, ",")) = 1 Then
            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                zeri = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                zeri = "00"
            Else
                zeri = ""
            End If
        Else
            zeri = ",00"
        End If
        'Scrive DataGridView
        DataGridView1.Rows(riga).Cells(7).Value = appoggio & zeri

        'Legge DataGridView
        appoggio = DataGridView1.Rows(riga).Cells(8).Value
        zeri = ""
        If UBound(Split(appoggio, ",")) = 1 Then
            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                zeri = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                zeri = "00"
            Else
                zeri = ""
            End If
        Else
            zeri = ",00"
        End If
        'Scrive DataGridView
        DataGridView1.Rows(riga).Cells(8).Value = appoggio & zeri

        '***Sistema decimali datagridview2***
        appoggio = ""
        ' Four rows by four columns, where column 1 is skipped, so only columns 0, 2 and 3 are
        ' padded.
        For j As Integer = 0 To 3
            For i As Integer = 0 To 3
                'se non è ricarico
                If Not i = 1 Then
                    'Legge DataGridView
                    appoggio = DataGridView2.Rows(j).Cells(i).Value
                    zeri = ""
                    If UBound(Split(appoggio, ",")) = 1 Then
                        If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                            zeri = "0"
                        ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                            zeri = "00"
                        Else
                            zeri = ""
                        End If
                    Else
                        zeri = ",00"
                    End If
                    'Scrive DataGridView
                    DataGridView2.Rows(j).Cells(i).Value = appoggio & zeri
                End If
            Next
        Next

        '****Sistema datagridview3******
        appoggio = ""
        For l As Integer = 0 To 1
            'Legge DataGridView
            appoggio = DataGridView3.Rows(0).Cells(l).Value
            zeri = ""
            If UBound(Split(appoggio, ",")) = 1 Then
                If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                    zeri = "0"
                ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                    zeri = "00"
                Else
                    zeri = ""
                End If
            Else
                zeri = ",00"
            End If
            'Scrive DataGridView
            DataGridView3.Rows(0).Cells(l).Value = appoggio & zeri
        Next

    End Sub

    ''' <summary>
    ''' Loads the customer fields with two queries: the row ID from Preventivi, then the
    ''' ClientePreventivo row whose Fattura equals that ID.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo errorProcedure

        Dim cmd, cmd3 As OleDbCommand
        Dim leggo, leggo3 As OleDbDataReader
        Dim codiceFattura As Integer
        Dim comando As OleDbCommand = New Data.OleDb.OleDbCommand()
        Dim str As String

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando.Connection = objConnection

        'Apertura DB
        str = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        cmd3 = New OleDbCommand(str, objConnection)
        ' OleDb binds "?" placeholders by position, so these two AddWithValue calls must stay in
        ' the same order as Numero and Anno in the SQL.
        cmd3.Parameters.AddWithValue("Numero", ComboBox7.Text)
        cmd3.Parameters.AddWithValue("Anno", ComboBox1.Text)
        leggo3 = cmd3.ExecuteReader
        leggo3.Read()

        ' When no row matches, reading the column raises an error, and control jumps to
        ' errorProcedure before any text box changes.
        codiceFattura = leggo3(0)
        leggo3.Close()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'Apertura DB
        str = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & codiceFattura & ""
        cmd = New OleDbCommand(str, objConnection)
        leggo = cmd.ExecuteReader
        leggo.Read()

        ' Values are taken by ordinal, so the TextBox mapping depends on the column order of the
        ' SELECT. Setting TextBox20 and TextBox19 fires controlloradiobutton.
        TextBox20.Text = leggo(0).ToString()
        TextBox19.Text = leggo(1).ToString()
        TextBox21.Text = leggo(2).ToString()
        TextBox3.Text = leggo(6).ToString()
        TextBox4.Text = leggo(3).ToString()
        TextBox5.Text = leggo(4).ToString()
        TextBox7.Text = leggo(5).ToString()
        TextBox18.Text = leggo(9).ToString()
        TextBox8.Text = leggo(7).ToString()
        TextBox9.Text = leggo(8).ToString()
        TextBox22.Text = leggo(10).ToString()

        ' Runs after the text boxes are filled, so it overrides whatever radio choice
        ' controlloradiobutton made while they changed. "R" selects RadioButton1, and any other
        ' value selects RadioButton2.
        If leggo(11).ToString() = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        leggo.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        Exit Sub
' Closes whichever reader is still open and the connection, then reports the error in a message
' box and appends it to Error.log in the startup folder.
errorProcedure:
        If leggo3 IsNot Nothing AndAlso Not leggo3.IsClosed Then leggo3.Close()
        If leggo IsNot Nothing AndAlso Not leggo.IsClosed Then leggo.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The date and time are written as unpadded numbers, for example 5/3/2024 Ora:9:7.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()

        ' Button6 is enabled only when DataGridView1 has rows and ComboBox4 has text, both checked
        ' after the customer data reload.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' The radio-button group, PictureBox3 and Label29 are shown only when all three name fields
    ''' have text, and the current selection is left as it is. If TextBox20 has text but TextBox19
    ''' or TextBox21 is empty, the group is hidden and RadioButton1 is forced. If TextBox20 is
    ''' empty, the group is hidden and RadioButton2 is forced.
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

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' These implicit conversions use the current culture, and non-numeric text raises an error
        ' that this handler does not catch.
        Dim IVAPRODOTTO As Double = TextBox12.Text
        Dim IVA As String = ComboBox3.Text
        Dim IVA2 As Integer = ComboBox3.Text
        Dim TOTALE As Double

        ' Removes VAT from a gross price: 122 with a rate of 22 gives 122 / 1.22 = 100.
        TOTALE = IVAPRODOTTO / (1 + (IVA2 / 100))

        Math.Round(TOTALE, 2, MidpointRounding.AwayFromZero)
        ' Rounds to three decimals, so 100 / 1.22 = 81.967213… is shown as 81.967.
        TextBox12.Text = Math.Round(TOTALE, 3, MidpointRounding.AwayFromZero)

    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        'controlla numero giorni (max 30 e max 29 su febbraio
        If (Val(ComboBox9.Text) = 11 Or Val(ComboBox9.Text) = 9 Or Val(ComboBox9.Text) = 4 Or Val(ComboBox9.Text) = 6) And IsNumeric(TextBox1.Text) Then
            ' The comparison converts the text to a number; only a numeric day reaches it.
            ' Setting Text runs this handler again, and the second pass finds the day in
            ' range and changes nothing.
            If TextBox1.Text > 30 Then
                TextBox1.Text = "30"
            End If
        ElseIf IsNumeric(TextBox1.Text) Then
            ' February caps the day at 29. Any other month, including a non-numeric ComboBox9 (Val
            ' gives 0), caps it at 31. For example, month 2 with day "31" becomes "29".
            If Val(ComboBox9.Text) = 2 Then
                If Int(TextBox1.Text) > 29 Then
                    TextBox1.Text = "29"
                End If
            Else
                If TextBox1.Text > 31 Then
                    TextBox1.Text = "31"
                End If
            End If
        End If
        ' When a cap rewrites the text, the nested pass through this handler already calls
        ' MODrighe and MODrighe2. The outer pass then calls them again, so a capped day triggers
        ' both calls twice.
        If Not TextBox1.Text = "" And IsNumeric(TextBox1.Text) Then
            MODrighe()
            MODrighe2()
        End If

    End Sub

End Class
