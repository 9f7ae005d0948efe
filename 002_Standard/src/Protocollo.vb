' Registers incoming and outgoing documents in the Protocollo table and shows one year's register
' in a grid. numero proposes the next number for the year of DateTimePicker1. elenco lists the
' rows for the year in NumericUpDown1, ordered by number. Both share the one form-level
' connection, each opening it when needed and closing it on exit. Button1 writes the document and
' a line in Operazioni, then clears the fields and refreshes the number and the list.
Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Protocollo (tabella Protocollo): la registrazione di un documento in entrata o in uscita, con
''' il numero progressivo del suo anno, e il registro dell'anno scelto.
''' </summary>
Public Class Protocollo

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when the form is created, so a
    ''' later change to that box does not reach this form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub Protocollo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ComboBox1.Items.Add("Entrata")
        ComboBox1.Items.Add("Uscita")
        ComboBox1.SelectedIndex = 0
        ' This assignment raises NumericUpDown1_ValueChanged, which loads the register through
        ' elenco, but only if the value actually changes.
        NumericUpDown1.Value = Date.Today.Year
        numero()
    End Sub

    ''' <summary>
    ''' Il prossimo numero di protocollo dell'anno della data scelta.
    ''' </summary>
    Private Sub numero()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New OleDbCommand("SELECT max(Numero) FROM Protocollo WHERE Anno=?", objConnection)
        cmd.Parameters.AddWithValue("?", DateTimePicker1.Value.Year)
        Dim ultimo As Object = cmd.ExecuteScalar()
        ' max returns DBNull when the year has no rows yet, so numbering starts at 1. Otherwise a
        ' stored max of 41 proposes 42.
        TextBox1.Text = If(IsDBNull(ultimo) Or ultimo Is Nothing, 1, ultimo + 1)
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DateTimePicker1.ValueChanged
        numero()
    End Sub

    ''' <summary>
    ''' Il registro dell'anno in NumericUpDown1, per numero.
    ''' </summary>
    Private Sub elenco()
        DataGridView1.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New OleDbCommand("SELECT Numero,Data,Tipologia,Mittente,Destinatario,Oggetto,Note FROM Protocollo WHERE Anno=? ORDER BY Numero", objConnection)
        cmd.Parameters.AddWithValue("?", CInt(NumericUpDown1.Value))
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        While dr.Read()
            ' Note goes through ToString, so a Null note shows as an empty cell. The date is cut
            ' to its short form.
            DataGridView1.Rows.Add(dr(0), CDate(dr(1)).ToShortDateString, dr(2), dr(3), dr(4), dr(5), dr(6).ToString)
        End While
        dr.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDown1.ValueChanged
        elenco()
    End Sub

    ''' <summary>
    ''' Registra il documento col numero mostrato e lo scrive nel registro operazioni.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        On Error GoTo Errore
        If TextBox4.Text = "" Then
            MsgBox("Inserire l'oggetto del documento da protocollare.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The number is read again just before the insert, so it overwrites any value typed into
        ' TextBox1 and takes in rows saved since the form showed it.
        numero()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New OleDbCommand("INSERT INTO Protocollo (Numero,Anno,Data,Tipologia,Mittente,Destinatario,Oggetto,Note) VALUES (?,?,?,?,?,?,?,?)", objConnection)
        ' The OLE DB placeholders bind by position, so these values must stay in the same order as
        ' the column list.
        For Each valore As Object In New Object() {CInt(TextBox1.Text), DateTimePicker1.Value.Year, DateTimePicker1.Value.Date, ComboBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text}
            cmd.Parameters.AddWithValue("?", valore)
        Next
        cmd.ExecuteNonQuery()
        cmd = New OleDbCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?)", objConnection)
        ' The hour and minute are not zero-padded, so 9:05 is stored as "9:5".
        For Each valore As Object In New Object() {CStr(Now.Date), Now.Hour & ":" & Now.Minute, "Protocollo N° " & TextBox1.Text & "/" & DateTimePicker1.Value.Year & " " & ComboBox1.Text & ": " & TextBox4.Text, Principale.TextBox6.Text}
            cmd.Parameters.AddWithValue("?", valore)
        Next
        cmd.ExecuteNonQuery()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Documento protocollato con il N° " & TextBox1.Text & "/" & DateTimePicker1.Value.Year, MsgBoxStyle.Information)
        For Each casella As TextBox In {TextBox2, TextBox3, TextBox4, TextBox5}
            casella.Text = ""
        Next
        numero()
        ' If the register already shows this year, setting the same value raises no ValueChanged,
        ' so elenco is called directly. Otherwise the event reloads the list.
        If NumericUpDown1.Value = DateTimePicker1.Value.Year Then elenco() Else NumericUpDown1.Value = DateTimePicker1.Value.Year
        Exit Sub
' Any failure after On Error lands here. The handler closes the connection, shows the error
' number, and appends a line to Error.log in the application folder.
Errore:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

End Class
