' Computes a fiscal code on a form from surname, name, a day-month-two-digit-year birth date, sex
' and the four-character municipality code read from the Comuni table of a local Jet database.
' Load fills the date combos and the municipality list, typing in TextBox1 narrows that list, and
' the calculate button looks up the code, passes everything to CodiceFiscale, shows the result and
' appends an audit row to Operazioni. Every database method shares one connection field. Closing
' the form copies the result into TextBox4 of the insert and edit forms it names.
Imports System.Data.OleDb
Public Class CaclocaCodFisc

    ''' <summary>
    ''' Points at Database.mdb in the executable's folder. Each method opens it only when Closed and
    ''' closes it when State = 1, the value of ConnectionState.Open, so calls can chain without a
    ''' double open.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")

    Private Sub cmdCalcolaCF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalcolaCF.Click
        Dim CF As String
        Dim comando As OleDbCommand
        Dim oDataset As OleDbDataAdapter
        Dim oDB As Object
        Dim storiaJ, stringa, sesso As String

        Try
            ' Fills txtCodCatastale from the selected municipality. Its errors are logged inside
            ' it and never reach the Catch below; the code is cleared first, so a failed lookup
            ' leaves it empty.
            txtCodCatastale.Text = ""
            assegnacodice()
            ' Costruisce la stringa con data di nascita
            txtDataNascita.Text = ComboBox1.Text & "-" & ComboBox2.Text & "-" & ComboBox3.Text

            ' Verifica del sesso
            If opzM.Checked = True Then
                sesso = "M"
            ElseIf opzF.Checked = True Then
                sesso = "F"
            Else
                sesso = "non indicato"
            End If

            ' And evaluates every operand, and the municipality code must be exactly four
            ' characters; any failed test shows a red "Dati mancanti" instead of calling
            ' CodiceFiscale.
            If (txtCognome.Text <> "") And (txtNome.Text <> "") And (txtDataNascita.Text <> "") And (txtCodCatastale.Text <> "") And (Len(txtCodCatastale.Text) = 4) Then
                ' DateValue parses the built "dd-MM-yy" text under the current culture. An
                ' impossible date such as "31-02-99" throws into the Catch, leaving txtCF with
                ' whatever it held before. Sex may be "non indicato", and it is passed on
                ' unchanged.
                Dim codiceCF As New CodiceFiscale(txtCognome.Text, txtNome.Text, DateValue(txtDataNascita.Text), txtCodCatastale.Text, sesso)
                CF = codiceCF.calcolaCF(txtCognome.Text, txtNome.Text, DateValue(txtDataNascita.Text), sesso, txtCodCatastale.Text)
                txtCF.Text = CF
                txtCF.BackColor = Color.Green
            Else
                txtCF.Text = "Dati mancanti"
                txtCF.BackColor = Color.Red
            End If

        Catch ex As Exception
            MsgBox("Problema nel calcolo del Codice Fiscale!" & vbCrLf & "Ricontrollare i dati inseriti", MsgBoxStyle.Critical)
        End Try

        ' This runs after the Try whatever its outcome, so every click writes one audit row, even
        ' after an exception.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        stringa = Principale.TextBox6.Text

        ' The logged result is the current txtCF text: the new code, "Dati mancanti", or the
        ' previous content if the Try failed early.
        storiaJ = "Usata Funzione Calcolo-Codice-Fiscale per Cliente " & (txtCognome.Text & " " & txtNome.Text) & " con esito: " & txtCF.Text

        ' OleDb binds ? placeholders by the order in which parameters are added, so the four
        ' AddWithValue calls must stay in column order. Their names are only labels.
        oDB = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        comando = New OleDbCommand(oDB, objConnection)
        comando.Parameters.AddWithValue("@Data", CStr(Now.Date))
        ' Hour and minute are not zero-padded, so 9:05 is stored as "9:5".
        comando.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        comando.Parameters.AddWithValue("@Testo", storiaJ)
        comando.Parameters.AddWithValue("@Utente", stringa)
        oDataset = comando.ExecuteScalar

        If objConnection.State = 1 Then objConnection.Close()

    End Sub

    Private Sub cmdAzzeraDati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAzzeraDati.Click
        txtCognome.Text = ""
        txtNome.Text = ""
        txtDataNascita.Text = ""
        txtCodCatastale.Text = ""
        opzM.Checked = False
        opzF.Checked = False
        txtCF.Text = ""
        txtCF.BackColor = Color.DimGray

    End Sub

    Private Sub CaclocaCodFisc_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' "0" selects the first set of forms. Any other value selects the z-prefixed set.
        If Principale.TextBoxiSystem.Text = "0" Then 'sistema singola utenza
            ' Any non-empty text is copied, including "Dati mancanti". Naming a form by its class
            ' uses its VB default instance, which is created if it does not exist.
            If txtCF.Text <> "" Then ' introduce cf in tutte le form
                InsCliente.TextBox4.Text = txtCF.Text
                ModCliente.TextBox4.Text = txtCF.Text
                InsDipendente.TextBox4.Text = txtCF.Text
                ModDipendente.TextBox4.Text = txtCF.Text
                InsFornitore.TextBox4.Text = txtCF.Text
                ModFornitore.TextBox4.Text = txtCF.Text
                InsRappresentante.TextBox4.Text = txtCF.Text
                ModRappresentante.TextBox4.Text = txtCF.Text
            End If
        Else

            If txtCF.Text <> "" Then ' introduce cf in tutte le form
                zInsCliente.TextBox4.Text = txtCF.Text
                zModCliente.TextBox4.Text = txtCF.Text
                zInsDipendente.TextBox4.Text = txtCF.Text
                zModDipendente.TextBox4.Text = txtCF.Text
                zInsFornitore.TextBox4.Text = txtCF.Text
                zModFornitore.TextBox4.Text = txtCF.Text
                zInsRappresentante.TextBox4.Text = txtCF.Text
                zModRappresentante.TextBox4.Text = txtCF.Text
            End If
        End If
    End Sub

    Private Sub CaclocaCodFisc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempicombo()
    End Sub

    ''' <summary>
    ''' Reads Codice for the row whose Descrizione equals the selected municipality exactly. Errors
    ''' jump to L0, where they are shown and logged instead of raised.
    ''' </summary>
    Private Sub assegnacodice()
        On Error GoTo L0
        Dim txt As String
        Dim comando As OleDbCommand
        Dim oDataReader As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        txt = "SELECT Codice FROM Comuni WHERE Descrizione=?"
        comando = New OleDbCommand(txt, objConnection)
        ' With no selected item, SelectedItem is Nothing and ToString raises, which jumps to L0.
        comando.Parameters.AddWithValue("@Descrizione", ComboBox4.SelectedItem.ToString)

        oDataReader = comando.ExecuteReader()
        ' The Read result is ignored. With no matching row, oDataReader(0) raises, and
        ' txtCodCatastale keeps the empty value its caller set.
        oDataReader.Read()
        txtCodCatastale.Text = oDataReader(0)
        oDataReader.Close()

        If objConnection.State = 1 Then objConnection.Close()
L0:
        ' The success path also falls through to L0. Err.Number is nonzero only when the jump came
        ' from an error.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filetxt As String = Application.StartupPath & "\Error.log"
            Dim li(17) As String
            li(0) = CStr(Date.Now.Day)
            li(1) = "/"
            li(2) = CStr(Date.Now.Month)
            li(3) = "/"
            li(4) = CStr(Date.Now.Year)
            li(5) = " Ora:"
            li(6) = CStr(Date.Now.Hour)
            li(7) = ":"
            li(8) = CStr(Date.Now.Minute)
            li(9) = " - Error Number: "
            li(10) = CStr(Err.Number)
            li(11) = " Line:"
            li(12) = CStr(Erl())
            li(13) = " in Form "
            li(14) = Me.Name.ToString
            li(15) = " - Descrizione Tecnica: "
            li(16) = Err.Description
            li(17) = vbCrLf
            ' Appends one line per error to Error.log beside the executable, in the form
            ' day/month/year Ora:hour:minute, then the number, Erl, the form name and the
            ' description. AppendAllText creates the file if it is missing.
            System.IO.File.AppendAllText(filetxt, String.Concat(li))
        Else
            ' Non ci sono errori
        End If
    End Sub

    ''' <summary>
    ''' Marking the key handled discards typed characters, so these combos change only by picking
    ''' from their lists. The municipality list is searched through TextBox1 instead.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs once at Load. It fills the municipality list from the database and builds the day,
    ''' month and year lists locally.
    ''' </summary>
    Private Sub riempicombo()
        On Error GoTo L0
        Dim txt, mese As String
        Dim comando As OleDbCommand
        Dim oDataReader As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        txt = "SELECT Descrizione FROM Comuni ORDER BY Descrizione"
        comando = New OleDbCommand(txt, objConnection)

        oDataReader = comando.ExecuteReader()

        ' Every row in Comuni is read.
        Do While oDataReader.Read()
            ComboBox4.Items.Add(oDataReader(0))
        Loop
        oDataReader.Close()
        ' Selects the first municipality so a lookup has a value. An empty table makes this raise,
        ' which jumps to L0.
        ComboBox4.SelectedIndex = 0

        If objConnection.State = 1 Then objConnection.Close()

        Dim l As Integer = 1

        ' Days 01 to 31 are offered for every month. Impossible combinations are caught later,
        ' when DateValue raises.
        Do While l <= 31
            mese = CStr(l)
            If l < 10 Then
                mese = "0" & mese
            End If
            ComboBox1.Items.Add(mese)
            ComboBox1.SelectedIndex = 0
            l = l + 1
        Loop

        Dim i As Integer = 1
        Do While i <= 12
            mese = CStr(i)
            If i < 10 Then
                mese = "0" & mese
            End If
            ComboBox2.Items.Add(mese)
            ComboBox2.SelectedIndex = 0
            i = i + 1
        Loop

        Dim j As Integer = 0
        ' Builds years from 100 down to 1, with one-digit values padded. For example, j=91 gives
        ' "09" and j=99 gives "01".
        Do While j <= 99
            mese = CStr(100 - j)
            If (100 - j) < 10 Then
                mese = "0" & mese
            End If
            ' The string is compared with a number through VB conversion. This is true only at
            ' j=0, so the list starts with "00", followed by "99" down to "01".
            If mese = 100 Then
                ComboBox3.Items.Add("00")
            Else
                ComboBox3.Items.Add(mese)
            End If
            ComboBox3.SelectedIndex = 0
            j = j + 1
        Loop

L0:
        If Err.Number <> 0 Then
            ' An error can leave the reader or the connection open, so both are closed before the
            ' message and the log entry.
            If oDataReader IsNot Nothing AndAlso Not oDataReader.IsClosed Then oDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filetxt As String = Application.StartupPath & "\Error.log"
            Dim li(17) As String
            li(0) = CStr(Date.Now.Day)
            li(1) = "/"
            li(2) = CStr(Date.Now.Month)
            li(3) = "/"
            li(4) = CStr(Date.Now.Year)
            li(5) = " Ora:"
            li(6) = CStr(Date.Now.Hour)
            li(7) = ":"
            li(8) = CStr(Date.Now.Minute)
            li(9) = " - Error Number: "
            li(10) = CStr(Err.Number)
            li(11) = " Line:"
            li(12) = CStr(Erl())
            li(13) = " in Form "
            li(14) = Me.Name.ToString
            li(15) = " - Descrizione Tecnica: "
            li(16) = Err.Description
            li(17) = vbCrLf
            System.IO.File.AppendAllText(filetxt, String.Concat(li))
        Else
            ' Non ci sono errori
        End If
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Rebuilds the municipality list from the names starting with the TextBox1 text. It counts the
    ''' matches first, then reads exactly that many rows.
    ''' </summary>
    Private Sub adeguacombo()


        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ComboBox4.Items.Clear()

        Dim stringa As String
        Dim comando As OleDbCommand
        Dim oDataReader As OleDbDataReader
        Dim num, l As Integer

        stringa = "SELECT count(*) FROM Comuni WHERE Descrizione LIKE ? "
        comando = New OleDbCommand(stringa, objConnection)
        ' "Ro" becomes the pattern "Ro%". An empty box gives "%", which matches every name.
        comando.Parameters.AddWithValue("@Descrizione", TextBox1.Text & "%")
        oDataReader = comando.ExecuteReader()
        oDataReader.Read()
        num = oDataReader(0)
        oDataReader.Close()
        ' With no match, the list stays empty with no selection. The next calculation's lookup
        ' then fails inside assegnacodice, and the result becomes "Dati mancanti".
        If num > 0 Then
            stringa = "SELECT Descrizione FROM Comuni WHERE Descrizione LIKE ? ORDER BY Descrizione"
            Dim comando1 As New OleDbCommand(stringa, objConnection)
            comando1.Parameters.AddWithValue("@Descrizione", TextBox1.Text & "%")
            oDataReader = comando1.ExecuteReader()
            ' The loop is bounded by the earlier count, not by Read, so it relies on both queries
            ' seeing the same rows.
            For l = 0 To num - 1
                oDataReader.Read()
                ComboBox4.Items.Add(oDataReader(0))
            Next
            oDataReader.Close()
            ComboBox4.SelectedIndex = 0
        End If
        ' This method has no error handler, so a database exception goes up to the TextChanged
        ' event.
        If objConnection.State = 1 Then objConnection.Close()
    End Sub

    Private Sub ComboBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Each keystroke runs two queries and resets the selection to the first match.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        adeguacombo()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        MsgBox("Inserire il nome del comune per facilitare la ricerca.", MsgBoxStyle.Information)
    End Sub
End Class
