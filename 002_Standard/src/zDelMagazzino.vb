' Lets the user pick a warehouse from the Magazzino table, view its fields and delete it once its
' stock movements balance out. riempicombomagazzini fills the combo with names sorted by Nome and
' puts each ID in MAGAZZINO at the same index, and every later query reads
' MAGAZZINO(ComboBox1.SelectedIndex), so the two must stay in step. Button1_Click runs
' controllamagazzino, which leaves its verdict in VUOTO, and only after a 0 and a confirmation
' calls modifica to delete and log, then refills the combo. Each database method opens the shared
' connection if closed and ends in an error block that shows a message and appends to Error.log.
Imports MySql.Data.MySqlClient

Public Class zDelMagazzino
    ''' <summary>
    ''' The server data are taken from Principale when this form is created. Later changes there do
    ''' not affect this instance.
    ''' </summary>
    Dim objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Maps each combo position to a warehouse ID: entry ii holds the ID of the row whose name sits
    ''' at ComboBox1 item ii. A fill refreshes only entries 0 to the row count minus one, and
    ''' indices run up to 50000.
    ''' </summary>
    Dim MAGAZZINO(50000) As Integer
    ''' <summary>
    ''' Set to 1 by controllamagazzino when stock remains or the check fails, 0 otherwise.
    ''' Button1_Click reads it right after the check.
    ''' </summary>
    Dim VUOTO As Integer = 0

    ''' <summary>
    ''' Swallowing every key press stops typing into the combo, so a warehouse can only be chosen
    ''' from the list and SelectedIndex names an item that was filled together with MAGAZZINO.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Each new selection enables the clear button and reloads the twelve boxes for the chosen ID.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Me.Button2.Enabled = True
        caricadatimagazzino()
    End Sub
    ''' <summary>
    ''' The row is first counted by ID, so a warehouse removed since the combo was filled gives a
    ''' warning instead of a read on an empty result. Columns 1 to 11 go straight into TextBox1 to
    ''' TextBox11, and column 0 is not shown.
    ''' </summary>
    Private Sub caricadatimagazzino()
        'Carica i dati del magazzino selezionato nelle 12 caselle di testo
        On Error GoTo gestioneerrore

        ' The connection is shared by every method of the form; opening it only when closed lets
        ' this run whatever state an earlier call left it in.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As String = "SELECT count(*) FROM Magazzino WHERE ID=" & MAGAZZINO(ComboBox1.SelectedIndex)
        Dim myCommand As New MySqlCommand(sql, objConnection)
        Dim myDR As MySqlDataReader
        Dim miint As Integer
        myDR = myCommand.ExecuteReader
        myDR.Read()
        miint = myDR.Item(0)
        myDR.Close()
        ' Any count other than exactly 1 leads to the warning, and the boxes keep whatever they
        ' showed before.
        If miint = 1 Then

            sql = "SELECT * FROM Magazzino WHERE ID=" & MAGAZZINO(ComboBox1.SelectedIndex) & " ORDER BY Nome"
            Dim oleII As New MySqlCommand(sql, objConnection)
            Dim OleID2 As MySqlDataReader
            OleID2 = oleII.ExecuteReader
            OleID2.Read()

            TextBox1.Text = OleID2.Item(1).ToString()
            TextBox2.Text = OleID2.Item(2).ToString()
            TextBox3.Text = OleID2.Item(3).ToString()
            TextBox4.Text = OleID2.Item(4).ToString()
            TextBox5.Text = OleID2.Item(5).ToString()
            TextBox6.Text = OleID2.Item(6).ToString()
            TextBox7.Text = OleID2.Item(7).ToString()
            TextBox8.Text = OleID2.Item(8).ToString()
            TextBox9.Text = OleID2.Item(9).ToString()
            TextBox10.Text = OleID2.Item(10).ToString()
            TextBox11.Text = OleID2.Item(11).ToString()
            ' Columns 12 to 15 are joined with no separator into the one box, so values A, B, C
            ' and D show as ABCD.
            TextBox12.Text = OleID2.Item(12).ToString() & OleID2.Item(13).ToString & OleID2.Item(14).ToString & OleID2.Item(15).ToString

            OleID2.Close()
        Else
            ' Style 16 shows the critical-error icon.
            MsgBox("ATTENZIONE!!!" & Chr(13) & "Il magazzino selezionato non è più presente nel Database", 16)
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Normal completion also falls through to this label. Err.Number = 0 then means no error. On an
' error the connection is closed here.
gestioneerrore:
        If Err.Number = 0 Then
            'Err.Number = 0, non si è verificato nessun errore lascia che il programma continui regolarmente
            Exit Sub
        Else
            ' On failure the connection may still be open from before the error, so it is closed
            ' here before the message.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' Se si è verificato un errore mostra il messaggio e scrive nel file Error.log poi esce
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Each error adds one line to Error.log beside the executable, with day/month/year,
            ' hour:minute without zero padding, the error number, Err.Erl and the description.
            Dim mess As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(mess, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))

            Exit Sub
        End If
    End Sub

    Private Sub zDelMagazzino_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempicombomagazzini()
    End Sub
    ''' <summary>
    ''' Reads the count first and then exactly that many ID/Nome rows in Nome order, adding each
    ''' name to the combo and its ID to MAGAZZINO at the same index ii. For example, rows (7,
    ''' Centrale) and (3, Deposito) give item 0 Centrale with MAGAZZINO(0) = 7 and item 1 Deposito
    ''' with MAGAZZINO(1) = 3.
    ''' </summary>
    Private Sub riempicombomagazzini()
        'Carica i nomi di tutti i Magazzini disponibili

        On Error GoTo gestioneerrore
        ' Clearing first keeps the combo from piling up names when this runs again after a delete.
        ComboBox1.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As String = "SELECT count(*) FROM Magazzino"
        Dim myCommand As New MySqlCommand(sql, objConnection)
        Dim myDR As MySqlDataReader
        Dim miint As Integer
        myDR = myCommand.ExecuteReader
        myDR.Read()
        miint = myDR.Item(0)
        myDR.Close()
        If miint > 0 Then
            sql = "SELECT ID,Nome FROM Magazzino ORDER BY Nome"
            Dim oleII As New MySqlCommand(sql, objConnection)
            Dim OleID2 As MySqlDataReader
            OleID2 = oleII.ExecuteReader
            For ii As Integer = 0 To miint - 1
                OleID2.Read()
                ComboBox1.Items.Add(OleID2.Item(1))
                MAGAZZINO(ii) = OleID2.Item(0)
            Next
            OleID2.Close()
        Else
            ' With no rows the combo is disabled and shows a placeholder, so no selection, and so
            ' no delete, can follow.
            ComboBox1.Enabled = False
            ComboBox1.Text = "Nessun magazzino"
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

gestioneerrore:
        If Err.Number = 0 Then
            'Err.Number = 0, non si è verificato nessun errore lascia che il programma continui regolarmente
            Exit Sub
        Else
            ' Se si è verificato un errore mostra il messaggio e scrive nel file Error.log poi esce
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim mess As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(mess, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))

            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Leading spaces are stripped as text is typed or loaded; setting Text here raises TextChanged
    ''' once more, which finds nothing left to trim and stops. Button1 follows whether a name is
    ''' shown, so a cleared form cannot start a delete.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text <> "" Then
            TextBox1.Text = TextBox1.Text.TrimStart(" "c)
        End If

        If TextBox1.Text <> "" Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        cancellatutto()
    End Sub
    ''' <summary>
    ''' Empties all twelve boxes; clearing TextBox1 also disables Button1 through its TextChanged
    ''' handler.
    ''' </summary>
    Private Sub cancellatutto()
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
    End Sub
    ''' <summary>
    ''' The check is made on the name shown in TextBox1, so the ecommerce warehouse is refused
    ''' before any query runs.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Me.TextBox1.Text = "ecommerce" Then
            MsgBox("Non è possibile eliminare il magazzino ecommerce.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information)
            Exit Sub
        End If

        ' When the check refuses, it has already shown its own message, so this branch only has to
        ' ask for confirmation.
        controllamagazzino()
        If VUOTO = 0 Then
            If MsgBox("Eliminare il magazzino " & ComboBox1.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                modifica()
                ' After the delete the combo is refilled so item positions and MAGAZZINO again
                ' match the remaining rows; the boxes and the combo text are then cleared, since
                ' nothing is selected.
                riempicombomagazzini()
                cancellatutto()
                ComboBox1.Text = ""
            End If
        Else
            ' Resetting VUOTO lets the next click run the full check again; left at 1,
            ' controllamagazzino would refuse at once without querying.
            VUOTO = 0
        End If
    End Sub
    ''' <summary>
    ''' Deletes the Magazzino row whose ID matches the selected item, then records the deletion in
    ''' Operazioni. The connection is closed and reopened between the two statements and they share
    ''' no transaction, so a failing log insert leaves the delete in place. ComboBox1.Text still
    ''' holds the deleted name here because the combo is refilled only after this returns.
    ''' </summary>
    Private Sub modifica()
        'Funzione che durante la modifica aggiorna i dati nel database 
        On Error GoTo gestioneerrore
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As String = "DELETE FROM Magazzino WHERE ID= " & MAGAZZINO(ComboBox1.SelectedIndex) & ""
        Dim myCommand As New MySqlCommand(sql, objConnection)
        Dim myDR As MySqlDataAdapter

        myDR = myCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        'INSERISCE le operazioni fatte nel Database in tabella Operazioni
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim vusuario As String
        vusuario = Principale.TextBox6.Text

        ' Quotes in the first three boxes are doubled here and restored after the insert; if the
        ' insert fails, the handler is reached first and the boxes keep the doubled quotes.
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")

        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        Dim myCommand2 As New MySqlCommand(sql, objConnection)
        myCommand2.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        ' @Ora joins the date text with unpadded hour, minute and second, so 9 h 5 min 3 s becomes
        ' 9:5:3 after the date.
        myCommand2.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        myCommand2.Parameters.AddWithValue("@Testo", "Eliminato il magazzino: " & ComboBox1.Text)
        myCommand2.Parameters.AddWithValue("@Utente", vusuario)
        Dim myDR2 As MySqlDataAdapter

        myDR2 = myCommand2.ExecuteScalar()

        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Reached only when both statements succeeded; any error jumps past it to the handler.
        MsgBox("Il magazzino è stato eliminato!")

gestioneerrore:
        If Err.Number = 0 Then
            'Err.Number = 0, non si è verificato nessun errore lascia che il programma continui regolarmente
            Exit Sub
        Else
            ' Se si è verificato un errore mostra il messaggio e scrive nel file Error.log poi esce
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim mess As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(mess, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))

            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Computes the stock left in the selected warehouse from Movimenti and sets VUOTO; if VUOTO is
    ''' still 1 on entry, the refusal is repeated without any query. Each quantity is summed only
    ''' after a count finds matching rows, because SUM over no rows yields NULL, which would not
    ''' convert to Integer; with no rows the term stays 0.
    ''' </summary>
    Private Sub controllamagazzino()
        'Controlla che il magazzino sia vuoto
        If VUOTO = 1 Then
            MsgBox("Impossibile eliminare il magazzino" & Chr(13) & "E' necessario svuotare il magazzino prima di poterlo eliminare", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'Controlla che il magazzino sia svuotato (modificato)
        On Error GoTo gestioneerrore

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As String = "SELECT count(*) FROM Movimenti WHERE Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
        Dim myCommand As New MySqlCommand(sql, objConnection)
        Dim myDR6 As MySqlDataReader
        Dim miint As Integer
        Dim myint1, myint2, myint3 As Integer

        myDR6 = myCommand.ExecuteReader
        myDR6.Read()
        miint = myDR6.Item(0)

        myDR6.Close()
        myint1 = 0
        If miint > 0 Then
            sql = "SELECT sum(Quantita) FROM Movimenti WHERE Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)

            Dim myCommand1 As New MySqlCommand(sql, objConnection)
            Dim myDR7 As MySqlDataReader
            myDR7 = myCommand1.ExecuteReader
            myDR7.Read()
            myint1 = myDR7.Item(0)
            myDR7.Close()
        End If

        sql = "SELECT count(*) FROM Movimenti WHERE Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)

        Dim myCommand0 As New MySqlCommand(sql, objConnection)
        Dim myDR4 As MySqlDataReader
        myDR4 = myCommand0.ExecuteReader
        myDR4.Read()
        miint = myDR4.Item(0)

        myDR4.Close()
        myint2 = 0
        If miint > 0 Then
            sql = "SELECT sum(Quantita) FROM Movimenti WHERE Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)

            Dim myCommand2 As New MySqlCommand(sql, objConnection)
            Dim myDR5 As MySqlDataReader
            myDR5 = myCommand2.ExecuteReader
            myDR5.Read()
            myint2 = myDR5.Item(0)
            myDR5.Close()
        End If

        ' Transfers count when this warehouse is at either end and the two ends differ, so a move
        ' within the same warehouse is ignored.
        sql = "SELECT count(*) FROM Movimenti WHERE Tipologia='SPOSTAMENTO' and Magazzino1<>Magazzino2 and (Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex) & " or Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex) & ")"

        Dim myCommand00 As New MySqlCommand(sql, objConnection)
        Dim myDR44 As MySqlDataReader
        myDR44 = myCommand00.ExecuteReader
        myDR44.Read()
        miint = myDR44.Item(0)

        myDR44.Close()
        myint3 = 0
        If miint > 0 Then
            ' IF makes a transfer out of this warehouse positive and one into it negative, so the
            ' sum is the net quantity moved out. For example, 50 out and 20 in give 30.
            sql = "SELECT sum(IF(Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex) & ", Quantita, -Quantita)) FROM Movimenti WHERE Tipologia='SPOSTAMENTO' and Magazzino1<>Magazzino2 and (Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex) & " or Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex) & ")"

            Dim myCommand22 As New MySqlCommand(sql, objConnection)
            Dim myDR55 As MySqlDataReader
            myDR55 = myCommand22.ExecuteReader
            myDR55.Read()
            myint3 = myDR55.Item(0)
            myDR55.Close()
        End If

        ' Remaining stock is loads (CARICO into Magazzino2), minus unloads (SCARICO from
        ' Magazzino2), minus net transfers out (SPOSTAMENTO from Magazzino1 to a different
        ' Magazzino2, less those from another warehouse into it). For example, 100 loaded, 30
        ' unloaded and 50 moved out gives 100 > 80, so the delete is refused.
        If myint1 > myint2 + myint3 Then
            MsgBox("Impossibile eliminare il magazzino" & Chr(13) & "E' necessario svuotare il magazzino prima di poterlo eliminare", MsgBoxStyle.Exclamation)
            VUOTO = 1
        Else
            VUOTO = 0
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

gestioneerrore:
        If Err.Number = 0 Then
            'Err.Number = 0, non si è verificato nessun errore lascia che il programma continui regolarmente
            Exit Sub
        Else
            ' An error counts as a refusal, so Button1_Click does not delete after a failed check.
            VUOTO = 1
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' Se si è verificato un errore mostra il messaggio e scrive nel file Error.log poi esce
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim mess As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(mess, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))

            Exit Sub
        End If
    End Sub


End Class
