' Belongs to a Windows Forms order form, and does three things. It pads comma-decimal amounts in
' three grids to two decimals. It loads an order's customer data from an OleDb database into the
' form. It shows or hides controls as combo boxes and text boxes change. riempicampicliente finds
' the order ID from the number in ComboBox7 and the year in ComboBox1, then reads that order's
' customer row into text boxes and radio buttons. Both of its readers share the form's
' objConnection, which the method opens if needed and closes at the end or on error. Errors are
' shown in a message box and appended to Error.log in the startup folder.
Imports System.Data.OleDb 'importa il namespace
Imports System.IO

Partial Public Class DelOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites cells of DataGridView1 row riga (columns 4, 5, 7, 8), rows 0 to 3 of DataGridView2
    ''' and row 0 of DataGridView3 so that each value ends with two digits after the comma.
    ''' DataGridView2 must have at least four rows and DataGridView3 at least one, and each cell
    ''' must hold text.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        'controllo di eventuali decimali scritti errati nell'inserimento manuale e aggiunta degli zeri se necessario:
        Dim decimaliaggiunta As String = ""
        'controllo campo prezzo
        Dim appoggio As String = DataGridView1.Rows(riga).Cells(4).Value
        ' Exactly one comma gives UBound 1. For example, "12,5" has its comma at index 2, which is
        ' length 4 minus 2, so "0" is added and the value becomes "12,50". "12," gets "00" and
        ' becomes "12,00". "12,50" and "1,234" stay as they are. "12" has no comma, and "1,2,3"
        ' has two, so both get ",00" appended.
        If UBound(Split(appoggio, ",")) = 1 Then
            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                decimaliaggiunta = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                decimaliaggiunta = "00"
            Else
                decimaliaggiunta = ""
            End If
        Else
            decimaliaggiunta = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = appoggio & decimaliaggiunta
        'controllo campo sconto
        appoggio = DataGridView1.Rows(riga).Cells(5).Value
        decimaliaggiunta = ""
        If UBound(Split(appoggio, ",")) = 1 Then
            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                decimaliaggiunta = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                decimaliaggiunta = "00"
            Else
                decimaliaggiunta = ""
            End If
        Else
            decimaliaggiunta = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = appoggio & decimaliaggiunta
        'controllo campo IVA
        appoggio = DataGridView1.Rows(riga).Cells(7).Value
        decimaliaggiunta = ""
        If UBound(Split(appoggio, ",")) = 1 Then
            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                decimaliaggiunta = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                decimaliaggiunta = "00"
            Else
                decimaliaggiunta = ""
            End If
        Else
            decimaliaggiunta = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = appoggio & decimaliaggiunta
        'controllo campo acconto
        appoggio = DataGridView1.Rows(riga).Cells(8).Value
        decimaliaggiunta = ""
        If UBound(Split(appoggio, ",")) = 1 Then
            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                decimaliaggiunta = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                decimaliaggiunta = "00"
            Else
                decimaliaggiunta = ""
            End If
        Else
            decimaliaggiunta = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = appoggio & decimaliaggiunta

        appoggio = ""
        'controllo liquidità e metodo di pagamento
        For i As Integer = 0 To 3
            ' Column 1 is skipped, so only columns 0, 2 and 3 of each row are padded.
            For j As Integer = 0 To 3
                If j = 1 Then
                    'rimando all'altro ciclo
                Else
                    appoggio = DataGridView2.Rows(i).Cells(j).Value
                    decimaliaggiunta = ""
                    If UBound(Split(appoggio, ",")) = 1 Then
                        If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                            decimaliaggiunta = "0"
                        ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                            decimaliaggiunta = "00"
                        Else
                            decimaliaggiunta = ""
                        End If
                    Else
                        decimaliaggiunta = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = appoggio & decimaliaggiunta
                End If
            Next
        Next
        appoggio = ""
        'controllo campo spese tot sconto
        For k As Integer = 0 To 1
            appoggio = DataGridView3.Rows(0).Cells(k).Value
            decimaliaggiunta = ""
            If UBound(Split(appoggio, ",")) = 1 Then
                If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                    decimaliaggiunta = "0"
                ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                    decimaliaggiunta = "00"
                Else
                    decimaliaggiunta = ""
                End If
            Else
                decimaliaggiunta = ",00"
            End If
            DataGridView3.Rows(0).Cells(k).Value = appoggio & decimaliaggiunta
        Next
    End Sub
    ''' <summary>
    ''' Fills the customer fields with two queries run in sequence: the first query's ID is the key
    ''' of the second. Any failure, including a missing order, jumps to the errore handler.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo errore
        'filtro la select in base ai dati inseriti
        Dim objCmdSelect As OleDbCommand
        Dim sqlCliente As String
        Dim objDR As OleDbDataReader
        'Dichiaro istanza dell'oggetto command
        Dim objCommand As New OleDbCommand()
        ' Opens the connection only when it is closed, so a connection that is already open is
        ' reused.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()  'apro la connessione
        End If
        objCommand.Connection = objConnection
        Dim sqlOrdinazione As String
        Dim objCmdSelect2 As OleDbCommand
        Dim rs As OleDbDataReader
        Dim numerofattura As Integer
        ' OleDb binds "?" parameters by position, so the AddWithValue calls must stay in the order
        ' Numero, then Anno.
        sqlOrdinazione = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        objCmdSelect2 = New OleDbCommand(sqlOrdinazione, objConnection)
        objCmdSelect2.Parameters.AddWithValue("?", ComboBox7.Text)
        objCmdSelect2.Parameters.AddWithValue("?", ComboBox1.Text)
        rs = objCmdSelect2.ExecuteReader
        ' The result of Read is not checked. If no order matches, reading rs(0) raises an error
        ' that is handled at errore.
        rs.Read()
        numerofattura = rs(0)
        rs.Close() 'chiudo il datareader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()  'apro la connessione
        End If
        ' The ID is an Integer, so the text joined into the SQL is only digits.
        sqlCliente = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & numerofattura & ""
        objCmdSelect = New OleDbCommand(sqlCliente, objConnection)
        objDR = objCmdSelect.ExecuteReader
        objDR.Read()


        ' Reader columns do not match the text boxes in order. For example, column 6 (Città) goes
        ' to TextBox3 and column 3 (Via) goes to TextBox4.
        TextBox20.Text = objDR.Item(0).ToString
        TextBox19.Text = objDR.Item(1).ToString
        TextBox21.Text = objDR.Item(2).ToString
        TextBox3.Text = objDR.Item(6).ToString
        TextBox4.Text = objDR.Item(3).ToString
        TextBox5.Text = objDR.Item(4).ToString
        TextBox7.Text = objDR.Item(5).ToString
        TextBox18.Text = objDR.Item(9).ToString
        TextBox8.Text = objDR.Item(7).ToString
        TextBox9.Text = objDR.Item(8).ToString
        TextBox22.Text = objDR.Item(10).ToString
        ' Only the exact value "R" selects RadioButton1. Any other value, including an empty one,
        ' selects RadioButton2.
        If objDR.Item(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        objDR.Close() 'chiudo il datareader
        ' Closes the connection after loading, so the next caller has to reopen it through its own
        ' state check.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close() 'chiudo la connessione
        End If
        Exit Sub

' A nonzero Err.Number means a real error. The readers were declared at the start of the method,
' so any reader not yet created is still Nothing and is skipped by the checks below.
errore: If Err.Number Then
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close() 'chiudo il datareader
            If objDR IsNot Nothing AndAlso Not objDR.IsClosed Then objDR.Close() 'chiudo il datareader
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close() 'chiudo la connessione
            End If
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sLog As String
            sLog = Application.StartupPath & "\Error.log"
            ' Each error adds one line to the log. The day, month, hour and minute are written
            ' without zero-padding, followed by the error number, Erl, form name and description.
            File.AppendAllText(sLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Picking a customer enables Button3 and reloads the customer data. Button6 is enabled only if
    ''' DataGridView1 has rows and ComboBox4 is not empty.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True 'abilito il cerca cliente!
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True 'abilitolo stampa e salva solo se ho inserito un pagamento
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
    End Sub
    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        ' Re-evaluates the radio buttons whenever TextBox20 changes.
        controlloradiobutton()
    End Sub
    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        ' Re-evaluates the radio buttons whenever TextBox19 changes.
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' Has three cases. If TextBox20, TextBox19 and TextBox21 are all filled, the user can choose a
    ''' radio button. If TextBox20 is filled but either of the other two is empty, the choice is
    ''' hidden and RadioButton1 is forced, which matches the "R" value read by riempicampicliente.
    ''' If TextBox20 is empty, the choice is hidden and RadioButton2 is forced. In this file, only
    ''' changes to TextBox20 and TextBox19 call this method.
    ''' </summary>
    Private Sub controlloradiobutton()
        'qua controllo se l'utente ha inserito PRIVATO oppure DITTA e setto la var paziente al controllo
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
    ''' There are two placeholder texts. A real year enables ComboBox9, fills the months, clears and
    ''' disables ComboBox7, and calls cancellafattura. "Nessuna ordinazione emessa" disables
    ''' ComboBox9, ComboBox7 and ComboBox8. "Selezionare un Anno." changes nothing.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessuna ordinazione emessa" Then
            ComboBox9.Enabled = True 'tolgo eventualmente la proprietà di sola lettura e quindi avrò la possibilità di digitare qualcosa
            riempimesi()
            ComboBox7.Enabled = False 'blocco acciaccate dell'utente ed aspetto che egli digiti il nome del cliente
            ComboBox7.Text = ""
            cancellafattura()
        ElseIf ComboBox1.Text = "Nessuna ordinazione emessa" Then
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False 'blocco acciaccate dell'utente ed aspetto che egli digiti il nome del cliente
        End If
    End Sub
End Class
