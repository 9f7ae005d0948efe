' Part of a receipt-entry form. When a code is picked in ComboBox5, it reads that row from the
' Materiale table over the shared objConnection, picks a VAT rate and turns the price into a net
' price with RicIva. Button6 checks the entered data, then emits, prints, clears and renumbers.
' cancellatutto resets the grid, totals and customer fields. controlloDS closes the form when
' DatiFatture has no rows. Database errors jump to a handler that shows a message, appends to
' Error.log and closes the reader and connection.
Imports System.Data.OleDb
Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button6_Click sets this to 1 just before it tries to emit.
    ''' </summary>
    Dim Immediata As Integer
    ''' <summary>
    ''' ARTIVA ends as 1 as soon as any row has "0" in column 6, and as 0 only if no row does,
    ''' with no rows too.
    ''' </summary>
    Private Sub controlloartiva()
        Dim r As Integer
        ' An empty grid needs its own branch, because the loop below would not run and the
        ' ComboBox6, TextBox13 and label visibility would stay as it was.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For r = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(r).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                ' Leaving on the first match keeps later rows from setting ARTIVA back to 0.
                Exit Sub
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next
    End Sub
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        Dim risposta As Integer
        risposta = MsgBox("Cancellare tutte le righe della Ricevuta Fiscale?", MsgBoxStyle.YesNo)
        If risposta = MsgBoxResult.Yes Then
            cancellatutto()
        End If
    End Sub
    Private Sub cancellatutto()
        DataGridView1.Rows.Clear()
        ' DataGridView2 needs at least four rows and DataGridView3 at least one, or these indexes
        ' throw; totals reset to the comma-decimal text "0,00".
        For i As Integer = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        cancelladaticliente()
        Button10.Visible = False
    End Sub
    Private Sub cancelladaticliente()
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox22.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
    End Sub
    Private Sub ComboBox4_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Typed characters are thrown away, so the text can change only by choosing an item.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while both Button3 and Button5 are enabled.
        If Button3.Enabled And Button5.Enabled Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' Any failure below, including one from RicIva, jumps to Errore.
        On Error GoTo Errore
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim cod As String = ComboBox5.Text
        Dim sql As String = "SELECT * FROM Materiale WHERE CodInterno=?"
        Dim comando As New OleDbCommand(sql, objConnection)
        comando.Parameters.AddWithValue("?", cod)
        Dim lettore As OleDbDataReader = comando.ExecuteReader
        ' If no row matches the code, the column reads below fail and control goes to Errore.
        lettore.Read()


        TextBox11.Text = lettore(1).ToString
        TextBox12.Text = lettore(3).ToString ' Prezzo
        ComboBox3.Text = ""
        Dim i As Integer
        ' A match sets the rate from column 8 of the record; ComboBox3 was just emptied, so
        ' SelectedText becomes its whole text.
        For i = 0 To ComboBox3.Items.Count - 1
            If ComboBox3.Items.Item(i).ToString = lettore(8).ToString Then
                ComboBox3.SelectedText = lettore(8).ToString
                RicIva()
                Exit For
            End If
        Next
        ' If column 8 matches no listed rate, the Principale.IVA4 rate is used instead.
        If ComboBox3.Text = "" Then
            ComboBox3.SelectedText = Principale.IVA4.Text
            RicIva()
        End If
        lettore.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub

Errore:

        ' The log line holds day/month/year, hour:minute, the error number, Err.Erl, the form name
        ' and the description.
        If Err.Number Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " + "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString() & " - " + "Descrizione Tecnica: " & Err.Description + vbCr + vbLf)
        Else

        End If
        ' The reader is still open when the error came between ExecuteReader and its Close.
        If lettore IsNot Nothing AndAlso Not lettore.IsClosed Then
            lettore.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    Private Sub RicIva()
        Dim passaggio As Double
        ' The price text is converted with the current culture, and non-numeric text throws.
        passaggio = TextBox12.Text
        Dim perc As Integer
        ' If ComboBox3 matches none of the four rate texts, perc stays 0 and the price is left as
        ' it is.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                perc = Principale.IVA1.Text
            Case Principale.IVA2.Text
                perc = Principale.IVA2.Text
            Case Principale.IVA3.Text
                perc = Principale.IVA3.Text
            Case Principale.IVA4.Text
                perc = Principale.IVA4.Text
        End Select
        Dim prepo As Double
        ' This removes VAT from a gross price, e.g. 122 at 22 gives 122 / 1.22 = 100.
        prepo = passaggio / (1 + (perc / 100))
        Math.Round(prepo, 2, MidpointRounding.AwayFromZero)
        ' The value is rounded to three decimals, away from zero, e.g. 10 at 22 gives 8.19672… and
        ' then 8.197.
        TextBox12.Text = Math.Round(prepo, 3, MidpointRounding.AwayFromZero)
        Button4.Enabled = False
    End Sub
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        Immediata = 1
        ' And binds tighter than Or, so the customer test passes when TextBox20 has text, or when
        ' both TextBox19 and TextBox21 have text.
        If (DataGridView1.RowCount > 0) And ((TextBox20.Text <> "") Or (TextBox19.Text <> "") And (TextBox21.Text <> "")) And (ComboBox4.Text <> "") Then
            ' If emettifattura fails, the form keeps its data and nothing is printed or
            ' renumbered.
            If Not emettifattura() Then Exit Sub
            MsgBox("Rivevuta Fiscale emessa")
            ' Printing is requested before cancellatutto, while the grid and customer fields are
            ' still filled.
            richiedistampa()
            cancellatutto()
            riempicomboclienti()
            numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere la Rivevuta Fiscale!!!", MsgBoxStyle.Critical)
        End If
    End Sub
    Private Sub controlloDS()
        On Error GoTo errore
        Dim comando As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando.Connection = objConnection

        Dim sql = "SELECT count(*) FROM DatiFatture"
        Dim Command As New OleDbCommand(sql, objConnection)
        Dim lettore As OleDbDataReader = Command.ExecuteReader
        lettore.Read()
        Dim rec = lettore.Item(0)
        lettore.Close()
        ' With no rows in DatiFatture, this form closes either way, and on Yes DatiFatt opens
        ' first as an MDI child of Principale.
        If rec = 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCr & "Prima di poter Emettere Ricevute Fiscali è necessario" & vbCr & "inserire i Dati Socetari per l'intestazione" & vbCr & vbCr & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
                Me.Close()
            Else
                Me.Close()
            End If
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errore:
        ' The log entry has the same format as the one in ComboBox5_SelectedIndexChanged.
        If Err.Number Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " + "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString() & " - " + "Descrizione Tecnica: " & Err.Description + vbCr + vbLf)
        Else

        End If
    End Sub
End Class
