' Fills the measure and payment combo boxes from the Misura and Pagamento tables. It restricts the
' quantity and amount text boxes to digits, backspace and commas, and keeps running totals for a
' grid of quote lines. Each click of Button5 first adds a line through inserisciriga. Then
' aggiornatotali adds the new last row of DataGridView1 into the per-rate totals in DataGridView2
' and the overall totals in DataGridView3, and sistemadecimali pads those values to two decimals.
' The fill routines share the form's objConnection, opening it only when closed and closing it
' afterwards, and errors are shown in a message box and appended to Error.log beside the
' executable.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Math
Imports System.Type
Imports System.Drawing.SystemColors


Partial Public Class InsPreventivo
    Inherits System.Windows.Forms.Form


    'oggetto connessione al database


    'funzione per il riempimento automatico della combo misura
    Private Sub riempiMisura()

        'gestione degli errori
        On Error GoTo Errore_Handler

        'pulizia combo
        Me.ComboBox2.Items.Clear()

        Dim sqlcount As String
        Dim objCommand1, objCommand2 As OleDbCommand
        Dim objDr1, objDr2 As OleDbDataReader
        Dim conteggio As Integer

        'Apertura della connessione
        If objConnection.State = ConnectionState.Closed Then
            ' An already open connection is reused; the routine closes it again at the end, so it
            ' leaves the connection closed for whatever runs next.
            objConnection.Open()
        End If

        'esecuzione query
        sqlcount = "SELECT count(*) FROM Misura "
        objCommand1 = New OleDbCommand(sqlcount, objConnection)
        ' A count query runs first so the loop below knows how many names to read; objDr1(0) is
        ' the single count value.
        objDr1 = objCommand1.ExecuteReader
        objDr1.Read()
        conteggio = objDr1(0)
        ' This reader must be closed before objCommand2 runs, because an OleDb connection cannot
        ' execute a second command while a reader is still open on it.
        objDr1.Close()


        ' With an empty table the combo stays cleared and the second query is never run.
        If conteggio > 0 Then
            sqlcount = "SELECT Nome FROM Misura "
            objCommand2 = New OleDbCommand(sqlcount, objConnection)
            objDr2 = objCommand2.ExecuteReader

            Dim i As Integer

            ' Reads exactly conteggio rows, so a count of 3 adds three names; if the second query
            ' returned fewer rows, reading objDr2(0) after the last row would raise an error that
            ' goes to the handler.
            For i = 0 To conteggio - 1
                objDr2.Read()
                Me.ComboBox2.Items.Add(objDr2(0))
            Next

            objDr2.Close()


        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' A successful run also falls through to this label, where Err.Number is 0 and nothing is
' reported. On the error path the readers and the connection are closed here.
Errore_Handler:

        If Err.Number() <> 0 Then
            ' Each reader is closed only if it was created and is still open, because the error
            ' may occur before either one exists.
            If Not objDr1 Is Nothing AndAlso Not objDr1.IsClosed Then objDr1.Close()
            If Not objDr2 Is Nothing AndAlso Not objDr2.IsClosed Then objDr2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number().ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log entry holds the date, hour and minute, the error number, Err.Erl and the
            ' description, and is appended so earlier entries are kept.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub


    'funzione per il riempimento automatico della combo pagamento
    Private Sub riempiPagamento()

        'gestione degli errori
        On Error GoTo Errore_Handler

        'pulizia combo
        ComboBox4.Items.Clear()

        Dim sqlcount As String
        Dim objCommand1, objCommand2 As OleDbCommand
        Dim objDr1, objDr2 As OleDbDataReader
        Dim conteggio As Integer

        'Apertura della connessione
        If objConnection.State = ConnectionState.Closed Then
            ' Same shared connection handling as the measure fill.
            objConnection.Open()
        End If

        'esecuzione query
        sqlcount = "SELECT count(*) FROM Pagamento "
        objCommand1 = New OleDbCommand(sqlcount, objConnection)
        objDr1 = objCommand1.ExecuteReader
        objDr1.Read()
        conteggio = objDr1(0)
        objDr1.Close()


        ' An empty Pagamento table leaves ComboBox4 empty.
        If conteggio > 0 Then
            sqlcount = "SELECT Nome FROM Pagamento "
            objCommand2 = New OleDbCommand(sqlcount, objConnection)
            objDr2 = objCommand2.ExecuteReader


            Dim i As Integer

            ' As in riempiMisura, the loop relies on the name query returning at least as many
            ' rows as were counted.
            For i = 0 To conteggio - 1
                objDr2.Read()
                Me.ComboBox4.Items.Add(objDr2(0))
            Next

            objDr2.Close()


        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Errore_Handler:

        ' Failures of the Pagamento queries are cleaned up, reported and logged the same way as
        ' those of the Misura queries.
        If Err.Number() <> 0 Then
            If Not objDr1 Is Nothing AndAlso Not objDr1.IsClosed Then objDr1.Close()
            If Not objDr2 Is Nothing AndAlso Not objDr2.IsClosed Then objDr2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number().ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If


    End Sub


    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Lets through digits, backspace (code 8) and the comma (code 44) used as the decimal
        ' separator; any other key is swallowed by setting Handled.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave

        If Me.TextBox10.Text = "" Then Me.TextBox10.Text = ""

        ' Split on commas makes UBound equal to the number of commas, so "1,5" gives 1 and is
        ' accepted, while "1,5,2" gives 2 and is cleared.
        Dim s1() As String = Split(Me.TextBox10.Text, ",", , CompareMethod.Binary)
        Dim at1 As Integer = UBound(s1)

        If at1 > 1 Then
            Me.TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If

    End Sub


    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave

        ' An emptied amount reverts to the "0,00" placeholder.
        If Me.TextBox12.Text = "" Then Me.TextBox12.Text = "0,00"

        Dim s1() As String = Split(Me.TextBox12.Text, ",", , CompareMethod.Binary)
        Dim at1 As Integer = UBound(s1)

        ' More than one comma, such as "3,2,1", resets the amount to "0,00".
        If at1 > 1 Then
            Me.TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick

        ' Clicking removes the "0,00" placeholder so typing starts in an empty field; any other
        ' value is kept.
        If Me.TextBox12.Text = "0,00" Then Me.TextBox12.Text = ""

    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        ' Same key filter as the quantity box.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave

        ' Same placeholder and single-comma rule as TextBox12.
        If Me.TextBox14.Text = "" Then Me.TextBox14.Text = "0,00"

        Dim s1() As String = Split(Me.TextBox14.Text, ",", , CompareMethod.Binary)
        Dim at1 As Integer = UBound(s1)

        If at1 > 1 Then
            Me.TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick

        ' Clears the placeholder on click, as for TextBox12.
        If Me.TextBox14.Text = "0,00" Then Me.TextBox14.Text = ""

    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Button6 is enabled only when Button3 is enabled and a payment is chosen in ComboBox4;
        ' the check runs before the new line is added.
        If Me.Button3.Enabled = True And Me.ComboBox4.Text <> "" Then
            Me.Button6.Enabled = True
        Else
            Me.Button6.Enabled = False
        End If


        ' Totals are summed from the new last row before sistemadecimali rewrites the cells as
        ' padded text, so the freshly updated totals get padded too.
        inserisciriga()

        aggiornatotali()

        sistemadecimali()

        Me.Button10.Visible = False

    End Sub

    ''' <summary>
    ''' Pads values to two decimals by working on their text: columns 4, 5, 7 and 8 of
    ''' DataGridView1's last row, columns 0, 2 and 3 of the four rows of DataGridView2, and both
    ''' cells of DataGridView3's first row.
    ''' </summary>
    Private Sub sistemadecimali()

        Dim appoggio As Object

        'sistemazione decimali riga
        appoggio = ""
        ' Only the last row is touched, so this relies on inserisciriga having just appended the
        ' line being fixed.
        Dim sistema0 As String = Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim s1() As String = Split(sistema0, ",", , CompareMethod.Binary)
        Dim at1 As Integer = UBound(s1)

        ' With exactly one comma, "12,5" has it at Length-2 and gets "0" to become "12,50", and
        ' "12," gets "00"; "12,50" and "12,567" stay unchanged. A value with no comma, such as
        ' "12", becomes "12,00".
        If at1 = 1 Then
            If sistema0.LastIndexOf(",") = sistema0.Length - 2 Then
                appoggio = "0"
            ElseIf sistema0.LastIndexOf(",") = sistema0.Length - 1 Then
                appoggio = "00"
            Else
                appoggio = ""
            End If
        Else
            appoggio = ",00"
        End If

        Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(4).Value = sistema0 & appoggio


        appoggio = ""
        Dim sistema1 As String = Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(5).Value
        Dim S1a() As String = Split(sistema1, ",", , CompareMethod.Binary)
        Dim at1a As Integer = UBound(S1a)

        If at1a = 1 Then
            If sistema1.LastIndexOf(",") = sistema1.Length - 2 Then
                appoggio = "0"
            ElseIf sistema1.LastIndexOf(",") = sistema1.Length - 1 Then
                appoggio = "00"
            Else
                appoggio = ""
            End If
        Else
            appoggio = ",00"
        End If

        Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(5).Value = sistema1 & appoggio


        appoggio = ""
        Dim sistema2 As String = Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(7).Value
        Dim s2() As String = Split(sistema2, ",", , CompareMethod.Binary)
        Dim at2 As Integer = UBound(s2)

        If at2 = 1 Then
            If sistema2.LastIndexOf(",") = sistema2.Length - 2 Then
                appoggio = "0"
            ElseIf sistema2.LastIndexOf(",") = sistema2.Length - 1 Then
                appoggio = "00"
            Else
                appoggio = ""
            End If
        Else
            appoggio = ",00"
        End If

        Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(7).Value = sistema2 & appoggio


        appoggio = ""
        Dim sistema3 As String = Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(8).Value
        Dim s3() As String = Split(sistema3, ",", , CompareMethod.Binary)
        Dim at3 As Integer = UBound(s3)

        If at3 = 1 Then
            If sistema3.LastIndexOf(",") = sistema3.Length - 2 Then
                appoggio = "0"
            ElseIf sistema3.LastIndexOf(",") = sistema3.Length - 1 Then
                appoggio = "00"
            Else
                appoggio = ""
            End If
        Else
            appoggio = ",00"
        End If

        Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(8).Value = sistema3 & appoggio

        'sistemazione decimali datagrid2
        Dim appoggio3 As String = ""

        ' Rows 0 to 3 match the four rate indexes chosen in aggiornatotali; column 1 is never
        ' padded.
        For b = 0 To 3
            For c = 0 To 3
                If c <> 1 Then
                    ' A total written back by aggiornatotali is numeric, so assigning it to a
                    ' String converts it with the current culture; with a comma culture 15.5
                    ' becomes "15,5" and is padded to "15,50".
                    appoggio3 = Me.DataGridView2.Rows.Item(b).Cells(c).Value
                    appoggio = ""
                    Dim S2a() As String = Split(appoggio3, ",", , CompareMethod.Binary)
                    Dim at2a As Integer = UBound(S2a)

                    If at2a = 1 Then
                        If appoggio3.LastIndexOf(",") = appoggio3.Length - 2 Then
                            appoggio = "0"
                        ElseIf appoggio3.LastIndexOf(",") = appoggio3.Length - 1 Then
                            appoggio = "00"
                        Else
                            appoggio = ""
                        End If
                    Else
                        appoggio = ",00"
                    End If

                    Me.DataGridView2.Rows.Item(b).Cells(c).Value = appoggio3 & appoggio
                End If
            Next
        Next


        'sistemazione decimali datagrid3
        appoggio3 = ""
        ' Both cells of the single totals row are padded the same way as the line cells.
        For a = 0 To 1
            appoggio3 = Me.DataGridView3.Rows.Item(0).Cells(a).Value
            appoggio = ""
            Dim s3b() As String = Split(appoggio3, ",", , CompareMethod.Binary)
            Dim at3a As Integer = UBound(s3b)

            If at3a = 1 Then
                If appoggio3.LastIndexOf(",") = appoggio3.Length - 2 Then
                    appoggio = "0"
                ElseIf appoggio3.LastIndexOf(",") = appoggio3.Length - 1 Then
                    appoggio = "00"
                Else
                    appoggio = ""
                End If
            Else
                appoggio = ",00"
            End If

            Me.DataGridView3.Rows.Item(0).Cells(a).Value = appoggio3 & appoggio
        Next

    End Sub

    ''' <summary>
    ''' Adds the new last line of DataGridView1 into the totals row picked by the rate shown in
    ''' ComboBox3, and into the overall totals.
    ''' </summary>
    Private Sub aggiornatotali()

        'gestione degli errori
        On Error GoTo Errore_Handler

        Dim iva As Integer = 0
        Dim quantita As Integer = Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(6).Value
        Dim sel_val As String = Me.ComboBox3.Text


        ' The selected text is matched against the four labels on Principale to pick row 0 to 3;
        ' if none matches, iva stays 0 and the line goes into the first row.
        If sel_val = Principale.IVA1.Text Then
            iva = 0
        ElseIf sel_val = Principale.IVA2.Text Then
            iva = 1
        ElseIf sel_val = Principale.IVA3.Text Then
            iva = 2
        ElseIf sel_val = Principale.IVA4.Text Then
            iva = 3
        End If

        'Scarico del subtotale del prodotto a nuovo aggiunto
        Me.DataGridView2.Rows.Item(iva).Cells(0).Value = Me.DataGridView2.Rows.Item(iva).Cells(0).Value + (Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(5).Value * 1)
        Me.DataGridView2.Rows.Item(iva).Cells(2).Value = Me.DataGridView2.Rows.Item(iva).Cells(2).Value + (Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        Me.DataGridView2.Rows.Item(iva).Cells(3).Value = Me.DataGridView2.Rows.Item(iva).Cells(3).Value + (Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
        ' DataGridView3 accumulates columns 7 and 8 across all rates, so its first row holds the
        ' totals for the whole quote.
        Me.DataGridView3.Rows.Item(0).Cells(0).Value = Me.DataGridView3.Rows.Item(0).Cells(0).Value + (Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        Me.DataGridView3.Rows.Item(0).Cells(1).Value = Me.DataGridView3.Rows.Item(0).Cells(1).Value + (Me.DataGridView1.Rows.Item(Me.DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

Errore_Handler:
        ' No readers or connection are open in this routine, so its error path only reports and
        ' logs.
        If Err.Number() <> 0 Then
            MsgBox("Unexpected error" & Err.Number().ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

End Class
