Imports System
Imports System.Data
Imports System.IO
Imports MySql.Data.MySqlClient
Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

    'Dichiarazione variabile per connessione al DB

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe del preventivo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            numerofattura()
            cancellatutto()
        End If
    End Sub

    ''' <summary>
    ''' Resets the quote to empty: removes all item rows, zeroes the four summary rows and the
    ''' totals footer, and clears the customer fields.
    ''' </summary>
    Private Sub cancellatutto()

        Dim z As Integer

        DataGridView1.Rows.Clear()

        For z = 0 To 3

            ' Assumes DataGridView2 already holds at least four rows; rows are reset, never added.
            DataGridView2.Rows.Item(z).Cells(0).Value = "0,00"
            DataGridView2.Rows.Item(z).Cells(2).Value = "0,00"
            DataGridView2.Rows.Item(z).Cells(3).Value = "0,00"

        Next
        'svuoto il footer dei totali

        DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
        DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"

        cancelladaticliente()

        ' Hidden on every reset, including after a quote is issued.
        Button10.Visible = False

    End Sub

    ''' <summary>
    ''' Clears only the customer text boxes; the item grids are left untouched.
    ''' </summary>
    Private Sub cancelladaticliente()
        TextBox20.Text = "" 'Cliente
        TextBox19.Text = "" 'indirizzo
        TextBox21.Text = "" 'cap
        TextBox3.Text = "" 'citta
        TextBox22.Text = "" 'piva
        TextBox4.Text = "" 'cf
        TextBox5.Text = "" 'nazione e provincia
        TextBox18.Text = "" 'lavorazione
        TextBox8.Text = "" 'targa
        TextBox9.Text = "" 'colore
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Swallowing every keystroke means the value can change only by choosing from the list.
        e.Handled = True
    End Sub

    'abilita o disabilita il pulsante di conferma modifica attributo
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' The quote can be issued only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        'Dichiarazione variabile per gestione errore
        On Error GoTo ControllaErrori
        'Dichiarazione ed apertura connessione al Database
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand

        'Verifichiamo lo stato della connessione: se chiusa la apro
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objDataReader As MySqlDataReader
        Dim Sql As String

        Dim cod As String = ComboBox5.Text

        Sql = "SELECT * FROM Materiale WHERE CodInterno=@cod"
        objCommand = New MySqlCommand(Sql, objConnection)
        ' The code is sent as a parameter, so the typed text is never spliced into the SQL.
        objCommand.Parameters.AddWithValue("@cod", cod)

        objDataReader = objCommand.ExecuteReader()

        'preleva i valori e li inserisce nelle apposite caselle di testo
        objDataReader.Read()

        ' If no material has this code, Read finds no row, so reading Item throws and execution
        ' jumps to ControllaErrori. Indexes 1 and 3 depend on the column order of Materiale,
        ' because the query selects every column.
        TextBox11.Text = objDataReader.Item(1).ToString 'descrizione
        TextBox12.Text = objDataReader.Item(3).ToString 'collocazione

        objDataReader.Close()

        ' Closing here leaves the connection closed for the next handler, which reopens it when
        ' needed.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        'Gestione eccezioni
ControllaErrori:

        ' The normal path falls through into this label too, so Err.Number is 0 there and nothing
        ' is shown or logged.
        If Err.Number <> 0 Then
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            'mostra il messaggio di errore con il numero
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            'Dichiarazione variabile per il percorso e scrittura de file di errore
            Dim fileName As String = Application.StartupPath & "\Error.log"
            ' Hour and Minute are not zero-padded, so seven past nine is written as 9:7.
            File.AppendAllText(fileName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString _
            & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute _
            & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else ' completato correttamente


        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        ' After issuing and printing, the form is reset, and the customer list and number are
        ' reloaded for the next quote.
        If Not emettifattura() Then Exit Sub

        MsgBox("Preventivo emesso")

        richiedistampa()

        cancellatutto()
        riempicomboclienti()
        numerofattura()
    End Sub

    ''' <summary>
    ''' Before a quote can be issued, checks that company heading data exists in DatiPreventivi. If
    ''' none exists, offers to open DatiFatt.
    ''' </summary>
    Private Sub controlloDS()

        'Dichiarazione variabile per gestione errore
        On Error GoTo ControllaErrori

        'Dichiarazione e istanziazione comando
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand

        'Verifichiamo lo stato della connessione: se chiusa la apro
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Impostiamo la connessione del comando
        cmd.Connection = objConnection

        'Impostiamo la Query
        Dim StringaSQL As Object = "SELECT count(*) FROM DatiPreventivi"

        'Istanziamo il data reader
        Dim dataReader As MySqlDataReader
        'Crea nuovo istanza che esegue la query
        Dim comando As New MySqlCommand(CType(StringaSQL, String), objConnection)
        'Imposta i record con cui lavorare
        dataReader = comando.ExecuteReader

        'prelevo il numero di righe
        Dim prive As Object
        dataReader.Read() 'read a row
        prive = dataReader(0)

        dataReader.Close()

        ' count(*) comes back as an Object; with no heading rows the form closes whichever answer
        ' is given.
        If prive = 0 Then

            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter Emettere il preventivo è necessario" & _
                           Chr(13) & "inserire i Dati Socetari per l'intestazione" & _
                           Chr(13) & Chr(13) & "Si vuole Inserire i Dati Socetari ora?", vbYesNo) = vbYes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()

                ' Close does not leave this method, so execution still reaches the connection
                ' close below.
                Me.Close()
            Else
                Me.Close()
            End If
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        'Gestione eccezioni
ControllaErrori:

        If Err.Number <> 0 Then
            'mostra il messaggio di errore con il numero
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            'Dichiarazione variabile per il percorso e scrittura de file di errore
            Dim fileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString _
            & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute _
            & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else ' completato correttamente


        End If

    End Sub

End Class
