Imports System.Threading.Thread
Imports System.Data.SqlClient
Imports System.IO
Public Class CaclocaCodFisc

    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
    Sub New()
        InitializeComponent()
    End Sub

    Private Sub cmdCalcolaCF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalcolaCF.Click
        Dim cmd As OleDb.OleDbCommand
        Dim adapter As OleDb.OleDbDataAdapter
        Dim strsql As String
        Dim strsesso As String
        Dim sql As Object
        Dim Codifica As CodiceFiscale

        ' Must run first: it fills txtCodCatastale from the birthplace picked in ComboBox4, and
        ' the check below relies on that field.
        assegnacodice()

        ' Builds a dd-mm-yy string, e.g. "05-03-85". DateValue reads it with the current culture,
        ' which also decides the century of the two-digit year.
        txtDataNascita.Text = ComboBox1.Text & "-" & ComboBox2.Text & "-" & ComboBox3.Text

        If opzM.Checked Then
            strsesso = "M"
        ElseIf opzF.Checked Then
            strsesso = "F"
        Else
            strsesso = "non indicato"
        End If

        ' Only a cadastral code of exactly 4 characters is accepted; otherwise the result box
        ' shows "Dati mancanti" instead of a code.
        If txtCognome.Text <> "" And txtNome.Text <> "" And txtDataNascita.Text <> "" And txtCodCatastale.Text <> "" And Len(txtCodCatastale.Text) = 4 Then
            Codifica = New CodiceFiscale(txtCognome.Text, txtNome.Text, DateValue(txtDataNascita.Text), txtCodCatastale.Text, strsesso)

            strsql = Codifica.calcolaCF(txtCognome.Text, txtNome.Text, DateValue(txtDataNascita.Text), strsesso, txtCodCatastale.Text)

            txtCF.Text = strsql
            txtCF.BackColor = Color.Green

        Else

            txtCF.Text = "Dati mancanti"
            txtCF.BackColor = Color.Red

        End If

        ' The lookup above closes the connection, so it is reopened here. The log entry is written
        ' for missing data as well as for a calculated code.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        '*****LOGGIAMO L'OPERAZIONE*****
        Dim passwordutente As String = Principale.TextBox6.Text
        Dim testo As String = "Usata Funzione Calcolo-Codice-Fiscale per Cliente " & (txtCognome.Text & " " & txtNome.Text) & " con esito: " & txtCF.Text
        ' OLE DB matches "?" placeholders by position, so the parameters must be added in column
        ' order; their names are ignored.
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        cmd = New OleDb.OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@Data", CStr(Now.Date))
        ' The time is not zero-padded: 9:05 is stored as "9:5".
        cmd.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        cmd.Parameters.AddWithValue("@Testo", testo)
        cmd.Parameters.AddWithValue("@Utente", passwordutente)
        adapter = cmd.ExecuteScalar()
        '***************************

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Only the text fields and the sex are reset; the date combos, the search box and the chosen
    ''' birthplace keep their values.
    ''' </summary>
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

    '***************************************************Mandare indietro il Codice Fiscale*********************************************
    'fINESTRE
    Private Sub CaclocaCodFisc_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' "0" sends the code to the first set of forms; any other value sends it to the forms
        ' whose names start with z.
        If Principale.TextBoxiSystem.Text = "0" Then

            ' Any non-empty text is copied, including "Dati mancanti".
            If txtCF.Text <> "" Then
                ' The same code goes to all eight forms, whichever one opened this window.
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

            If txtCF.Text <> "" Then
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
    '**********************************************************************************************************************************

    Private Sub FormCF_genera_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempicombo()
    End Sub

    'assegnacodice
    Private Sub assegnacodice()
        On Error GoTo GestoreErrori

        Dim cmd As OleDb.OleDbCommand
        Dim adapter As OleDb.OleDbDataReader
        Dim strsql As String

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        strsql = "SELECT Codice FROM Comuni WHERE Descrizione=?"
        cmd = New OleDb.OleDbCommand(strsql, objConnection)
        ' Needs a selected birthplace; with none, control jumps to GestoreErrori.
        cmd.Parameters.AddWithValue("@Descrizione", ComboBox4.SelectedItem.ToString)
        adapter = cmd.ExecuteReader
        ' If several rows share the description, only the first is used. If none match, reading
        ' Item fails and the handler takes over.
        adapter.Read()
        txtCodCatastale.Text = adapter.Item(0)
        adapter.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

GestoreErrori:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
          "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim FILE_NAME As String = Application.StartupPath & _
          "\Error.log"
            Dim STR_APPEND As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & _
            " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
            " - Error Number: " & Err.Number & _
            " Line:" & Err.Erl & _
            " in Form " & Me.Name.ToString & _
            " - Descrizione Tecnica: " & Err.Description & _
            vbCrLf
            File.AppendAllText(FILE_NAME, STR_APPEND)
        End If

    End Sub

    '**********Impedire ricerca all'interno della combo comune*******
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' The lists can only be picked from; typing is swallowed, and searching is done through
        ' TextBox1.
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
    '********************************************************************

    Private Sub riempicombo()
        On Error GoTo GestoreErrori

        Dim strsql As String
        Dim cmd As OleDb.OleDbCommand
        Dim adapter As OleDb.OleDbDataReader
        Dim i As Integer
        Dim strvalore As String

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        strsql = "SELECT Descrizione FROM Comuni ORDER BY Descrizione"

        cmd = New OleDb.OleDbCommand(strsql, objConnection)
        adapter = cmd.ExecuteReader

        Do While adapter.Read()
            ComboBox4.Items.Add(adapter.Item(0))
        Loop

        adapter.Close()
        ' An empty Comuni table makes this raise, so the date lists below are not filled either.
        ComboBox4.SelectedIndex = 0

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        'giorni nella data di nascita
        For i = 1 To 31
            strvalore = CStr(i)
            ' Pads to two digits, e.g. 7 becomes "07".
            If i < 10 Then strvalore = "0" & strvalore
            ComboBox1.Items.Add(strvalore)
            ComboBox1.SelectedIndex = 0
        Next
        'mesi nella data di nascita
        For i = 1 To 12
            strvalore = CStr(i)
            If i < 10 Then strvalore = "0" & strvalore
            ComboBox2.Items.Add(strvalore)
            ComboBox2.SelectedIndex = 0
        Next
        'anni disponibili nella data di nascita
        For i = 0 To 99
            ' i = 0..99 gives 100 down to 1, so the list reads "00", "99", "98" … "01", and "00"
            ' is selected first.
            strvalore = CStr(100 - i)
            If (100 - i) < 10 Then strvalore = "0" & strvalore
            If CDbl(strvalore) = 100 Then
                ComboBox3.Items.Add("00")
            Else
                ComboBox3.Items.Add(strvalore)
            End If
            ComboBox3.SelectedIndex = 0
        Next

        Exit Sub

GestoreErrori:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
          "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim FILE_NAME As String = Application.StartupPath & _
          "\Error.log"
            Dim STR_APPEND As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & _
            " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
            " - Error Number: " & Err.Number & _
            " Line:" & Err.Erl & _
            " in Form " & Me.Name.ToString & _
            " - Descrizione Tecnica: " & Err.Description & _
            vbCrLf
            File.AppendAllText(FILE_NAME, STR_APPEND)
        End If

    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Rebuilds the birthplace list from the prefix typed in TextBox1, counting matches first and
    ''' then reading that many rows.
    ''' </summary>
    Private Sub adeguacombo()
        '***** CONSENTO L'APERTURA DEL COLLEGAMENTO *******
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        '**************************************************

        'CANCELLO I VALORI DALLA CB
        ComboBox4.Items.Clear()

        '**********CONTO QUANTE SONO LE OCCORRENZE*****************
        Dim strsql As String = "SELECT count(*) FROM Comuni WHERE Descrizione LIKE ? "
        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(strsql, objConnection)
        ' e.g. "Mil" becomes "Mil%". A % or _ typed by the user also acts as a wildcard.
        cmd.Parameters.AddWithValue("@Descrizione", TextBox1.Text & "%")
        Dim adapter As OleDb.OleDbDataReader = cmd.ExecuteReader

        adapter.Read()
        Dim numeror As Integer
        numeror = adapter.Item(0)
        adapter.Close()
        '***************************************************************

        If numeror > 0 Then
            '*****SE CI SONO OCCORRENZE LE AGGIUNGO*****
            strsql = "SELECT Descrizione FROM Comuni WHERE Descrizione LIKE ? ORDER BY Descrizione"
            Dim cmd2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strsql, objConnection)
            cmd2.Parameters.AddWithValue("@Descrizione", TextBox1.Text & "%")
            Dim adapter2 As OleDb.OleDbDataReader = cmd2.ExecuteReader
            ' Reads exactly the number of rows counted above, so both queries must use the same
            ' filter.
            For h As Integer = 0 To numeror - 1
                adapter2.Read()
                ComboBox4.Items.Add(adapter2.Item(0))
            Next
            adapter2.Close()
            ' Selects the first match so that assegnacodice has a value. With no match the list
            ' stays empty and nothing is selected.
            ComboBox4.SelectedIndex = 0
            '*******************************************
        End If

        '************CHIUDO IL COLLEGAMENTO************
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        '*********************************************
    End Sub

    Private Sub ComboBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Runs on every change, so each keystroke runs two queries against the database.
        adeguacombo()
    End Sub

End Class
