' Lets the user view and save the Sistema TS account data and a set of twelve on/off options, kept
' in the SistemaTSdati and SistemaTSOpzioni tables of the database whose path the main form holds.
' When the form is shown, it fills the checkboxes from SistemaTSOpzioni and the text boxes from
' SistemaTSdati, each from the row with the highest ID. Saving the data inserts a new row and
' writes an entry to Operazioni, so the next load picks up the latest row; saving the options
' updates the existing rows instead. The database methods share one connection, opening it when
' closed and closing it on the normal path; errors go to a message box and to an Error.log file in
' the program folder. The remaining handlers open portal pages in the browser or show help text
' for each field.
Imports System.Data.OleDb
Public Class SistemaTSdati
    ''' <summary>
    ''' Built once when the form is created, from the database path in the main form's TextBox5, so
    ''' a path typed there later only reaches a new instance of this form. Every database method
    ''' reuses this connection, opening it only if closed and closing it when done, so the methods
    ''' can run one after another.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub SistemaTSdati_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Makes sure a SistemaTS folder exists under the program folder each time the form loads;
        ' creation is skipped when the folder is already there.
        If Not System.IO.Directory.Exists(Application.StartupPath & "\SistemaTS\") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\SistemaTS\")
        End If
    End Sub

    Private Sub SistemaTSdati_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Options first, then fields; each call opens and closes the shared connection itself, so
        ' neither depends on the other having run.
        riempiopzioni()
        riempicampi()
    End Sub
    Private Sub riempiopzioni()
        ' Any runtime error jumps to L0. On the normal path execution also falls into L0, where
        ' Err.Number is 0 and the handler block is skipped.
        On Error GoTo L0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL As String
        Dim intcount As Integer

        ' Counting first lets an empty table return before Item is read on a reader with no
        ' current row.
        strSQL = "SELECT count(*) FROM SistemaTSOpzioni"
        Dim objcmd As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim objReader As OleDbDataReader = objcmd.ExecuteReader()
        objReader.Read()
        intcount = objReader.Item(0)
        objReader.Close()

        ' With no saved options the checkboxes keep their designer state. The connection is closed
        ' here because the normal close further down is skipped.
        If intcount = 0 Then
            objConnection.Close()
            Exit Sub
        End If

        ' Descending ID order plus a single Read takes only the newest row; older rows are
        ' ignored.
        strSQL = "SELECT * FROM SistemaTSOpzioni Order By ID Desc"
        Dim objcmd1 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim objReader1 As OleDbDataReader = objcmd1.ExecuteReader()
        objReader1.Read()

        ' Columns are taken by position from SELECT *, so columns 1 to 12 must line up with
        ' CheckBox1 to CheckBox12 in the table's column order. Only a value of 1 ticks a box; any
        ' other value leaves it as it was, and no box is unticked here.
        If objReader1.Item(1) = 1 Then
            CheckBox1.Checked = True
        End If
        If objReader1.Item(2) = 1 Then
            CheckBox2.Checked = True
        End If
        If objReader1.Item(3) = 1 Then
            CheckBox3.Checked = True
        End If
        If objReader1.Item(4) = 1 Then
            CheckBox4.Checked = True
        End If
        If objReader1.Item(5) = 1 Then
            CheckBox5.Checked = True
        End If
        If objReader1.Item(6) = 1 Then
            CheckBox6.Checked = True
        End If
        If objReader1.Item(7) = 1 Then
            CheckBox7.Checked = True
        End If
        If objReader1.Item(8) = 1 Then
            CheckBox8.Checked = True
        End If
        If objReader1.Item(9) = 1 Then
            CheckBox9.Checked = True
        End If
        If objReader1.Item(10) = 1 Then
            CheckBox10.Checked = True
        End If
        If objReader1.Item(11) = 1 Then
            CheckBox11.Checked = True
        End If
        If objReader1.Item(12) = 1 Then
            CheckBox12.Checked = True
        End If

        objReader1.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

L0:
        ' Releases whatever is still open, tells the user and appends one line to Error.log. Hour
        ' and minute are not zero-padded, so 9:05 is written as 9:5.
        If Err.Number <> 0 Then
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objReader1 IsNot Nothing AndAlso Not objReader1.IsClosed Then objReader1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Str$(Err.Number) + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sLogFile As String = Application.StartupPath & "\Error.log"
            Dim txtnow() As String = {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & (Err.Description & vbNewLine)}
            IO.File.AppendAllText(sLogFile, String.Concat(txtnow))
        Else
        End If
    End Sub
    Private Sub riempicampi()
        On Error GoTo L0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL As String
        Dim intcount As Integer

        ' Same empty-table guard as for the options: with no saved data the text boxes stay
        ' untouched.
        strSQL = "SELECT count(*) FROM SistemaTSdati"
        Dim objcmd As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim objReader As OleDbDataReader = objcmd.ExecuteReader()
        objReader.Read()
        intcount = objReader.Item(0)
        objReader.Close()

        If intcount = 0 Then
            objConnection.Close()
            Exit Sub
        End If

        ' Several rows can exist because each save inserts one; the highest ID is taken as the
        ' current data.
        strSQL = "SELECT * FROM SistemaTSdati Order By ID Desc"
        Dim objcmd1 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim objReader1 As OleDbDataReader = objcmd1.ExecuteReader()
        objReader1.Read()

        ' Columns 1 to 8 fill TextBox1 to TextBox8 by position, and a DBNull field becomes an
        ' empty string through ToString. salva writes the same boxes in the order of its column
        ' list, so the two agree only if the table's columns follow that order.
        TextBox1.Text = objReader1.Item(1).ToString
        TextBox2.Text = objReader1.Item(2).ToString
        TextBox3.Text = objReader1.Item(3).ToString
        TextBox4.Text = objReader1.Item(4).ToString
        TextBox5.Text = objReader1.Item(5).ToString
        TextBox6.Text = objReader1.Item(6).ToString
        TextBox7.Text = objReader1.Item(7).ToString
        TextBox8.Text = objReader1.Item(8).ToString

        objReader1.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

L0:
        If Err.Number <> 0 Then
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objReader1 IsNot Nothing AndAlso Not objReader1.IsClosed Then objReader1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Str$(Err.Number) + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sLogFile As String = Application.StartupPath & "\Error.log"
            Dim txtnow() As String = {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & (Err.Description & vbNewLine)}
            IO.File.AppendAllText(sLogFile, String.Concat(txtnow))
        Else
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        salva()
    End Sub
    Private Sub salva()
        On Error GoTo L0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL As String
        ' Each save adds a row rather than changing one. OleDb binds the ? markers by position, so
        ' the AddWithValue calls must stay in column-list order; their names play no part in the
        ' matching.
        strSQL = "INSERT INTO SistemaTSdati (CodiceFiscale,PartitaIVA,CodiceRegione,CodiceASL,CodiceSSA,SistemaTSusername,SistemaTSpassword,PinCode) VALUES (?,?,?,?,?,?,?,?)"
        Dim objcmd As New OleDbCommand(strSQL, objConnection)
        objcmd.Parameters.AddWithValue("@CodiceFiscale", TextBox1.Text)
        objcmd.Parameters.AddWithValue("@PartitaIVA", TextBox2.Text)
        objcmd.Parameters.AddWithValue("@CodiceRegione", TextBox3.Text)
        objcmd.Parameters.AddWithValue("@CodiceASL", TextBox4.Text)
        objcmd.Parameters.AddWithValue("@CodiceSSA", TextBox5.Text)
        objcmd.Parameters.AddWithValue("@SistemaTSusername", TextBox6.Text)
        objcmd.Parameters.AddWithValue("@SistemaTSpassword", TextBox7.Text)
        objcmd.Parameters.AddWithValue("@PinCode", TextBox8.Text)
        Dim objreader As OleDbDataAdapter = objcmd.ExecuteScalar()

        ' The user shown on the main form is recorded as the author of the log entry.
        Dim testo As String = Principale.TextBox6.Text

        ' Date and time are built into the SQL text from Now, with the minute not zero-padded
        ' (9:05 becomes 9:5). Only the user goes in as a parameter, bound to the single ? marker.
        strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & _
           Now().Date & "','" & _
           Now().Hour & ":" & Now().Minute & "','" & _
      "Inseriti i Dati Attività SistemaTS" & "',?);"
        Dim objcmd2 As New OleDbCommand(strSQL, objConnection)
        objcmd2.Parameters.AddWithValue("@Utente", testo)
        Dim objreader2 As OleDbDataAdapter = objcmd2.ExecuteScalar()


        ' Closed before riempicampi, which reopens it and reloads the boxes from the highest-ID
        ' row, so the form shows what was just stored.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Dati salvati.")
        riempicampi()
L0:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Str$(Err.Number) + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sLogFile As String = Application.StartupPath & "\Error.log"
            Dim txtnow() As String = {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & (Err.Description & vbNewLine)}
            IO.File.AppendAllText(sLogFile, String.Concat(txtnow))
        Else
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' Opens the page in the default browser; if the shell cannot start it, the catch shows
            ' the address so the user can open it by hand.
            System.Diagnostics.Process.Start("https://sistemats5.sanita.finanze.it/P730CensimentoRegistrazioneWeb/pages/includes/ottico.jsf")
        Catch ex As Exception
            MsgBox("Impossibile connettersi al sito 'Progetto Tessera Sanitaria'" & vbNewLine & "(https://sistemats5.sanita.finanze.it/P730CensimentoRegistrazioneWeb/pages/includes/ottico.jsf)", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        SalvaOpzioni()
    End Sub
    Private Sub SalvaOpzioni()
        On Error GoTo L0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Each flag starts at 0 and becomes 1 when its checkbox is ticked. CheckBox1 to CheckBox12
        ' follow the same order that riempiopzioni uses when it reads columns 1 to 12 by position.
        Dim OptTK As Object = 0
        Dim OptFC As Object = 0
        Dim OptFV As Object = 0
        Dim OptSV As Object = 0
        Dim OptSP As Object = 0
        Dim OptAD As Object = 0
        Dim OptAS As Object = 0
        Dim OptSR As Object = 0
        Dim OptCT As Object = 0
        Dim OptPI As Object = 0
        Dim OptIC As Object = 0
        Dim OptAA As Object = 0
        If CheckBox1.Checked = True Then OptTK = 1
        If CheckBox2.Checked = True Then OptFC = 1
        If CheckBox3.Checked = True Then OptFV = 1
        If CheckBox4.Checked = True Then OptSV = 1
        If CheckBox5.Checked = True Then OptSP = 1
        If CheckBox6.Checked = True Then OptAD = 1
        If CheckBox7.Checked = True Then OptAS = 1
        If CheckBox8.Checked = True Then OptSR = 1
        If CheckBox9.Checked = True Then OptCT = 1
        If CheckBox10.Checked = True Then OptPI = 1
        If CheckBox11.Checked = True Then OptIC = 1
        If CheckBox12.Checked = True Then OptAA = 1

        Dim strSQL As String
        ' Flags are concatenated as the digits 0 or 1. With no WHERE clause every row in
        ' SistemaTSOpzioni gets the same values; for example, ticking only CheckBox2 gives
        ' OptTK=0,OptFC=1 and 0 for the other ten.
        strSQL = "UPDATE SistemaTSOpzioni SET OptTK=" & OptTK & ",OptFC=" & OptFC & ",OptFV=" & OptFV & ",OptSV=" & OptSV & ",OptSP=" & OptSP & ",OptAD=" & OptAD & ",OptAS=" & OptAS & ",OptSR=" & OptSR & ",OptCT=" & OptCT & ",OptPI=" & OptPI & ",OptIC=" & OptIC & ",OptAA=" & OptAA & ""
        Dim objcmd As New OleDbCommand(strSQL, objConnection)
        ' With the table still empty the row is added first, then the update writes it.
        If objcmd.ExecuteNonQuery() = 0 Then
            ' An update result of 0 means no row was changed. The insert sets only OptTK, and
            ' running the same update again fills the other eleven flags.
            Call New OleDbCommand("INSERT INTO SistemaTSOpzioni (OptTK) VALUES (0)", objConnection).ExecuteNonQuery()
            objcmd.ExecuteNonQuery()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Opzioni Salvate.", MsgBoxStyle.Information)
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Str$(Err.Number) + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sLogFile As String = Application.StartupPath & "\Error.log"
            Dim txtnow() As String = {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & (Err.Description & vbNewLine)}
            IO.File.AppendAllText(sLogFile, String.Concat(txtnow))
        Else
        End If
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Try
            System.Diagnostics.Process.Start("http://sistemats1.sanita.finanze.it/wps/portal")
        Catch ex As Exception
            MsgBox("Impossibile connettersi al sito 'Progetto Tessera Sanitaria'" & vbNewLine & "(http://sistemats1.sanita.finanze.it/wps/portal)", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub PictureBox3_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click
        ' The owner code has three dash-separated groups; this box explains the last six digits,
        ' while PictureBox4 and PictureBox5 explain the first and second group.
        MsgBox("Il Codice SSA è composto dalle ultime 6 cifre (ZZZZZZ) del Codice Proprietario xxx-yyy-ZZZZZZ" & vbNewLine & _
               "Istruzini per reperirlo:" & vbNewLine & _
               "1) Accedere al portale tessera sanitaria con  le credenziali." & vbNewLine & _
               "2)Cliccare su 'Profilo Utente' (parte sinistra dello schermo) e poi su 'Stampa Pincode' (in alto a destra dello schemro)" & vbNewLine & _
               "3)Scaricare il file in PDF, all'interno c'è il Codice Proprietario.", MsgBoxStyle.Information)
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            System.Diagnostics.Process.Start("https://sistemats4.sanita.finanze.it/simossHome/")
        Catch ex As Exception
            MsgBox("Impossibile connettersi al sito 'Progetto Tessera Sanitaria'" & vbNewLine & "(https://sistemats4.sanita.finanze.it/simossHome/)", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        MsgBox("Il Codice Regione è composto dalle prime 3 cifre (XXX) del Codice Proprietario XXX-yyy-zzzzzz" & vbNewLine & _
               "Istruzini per reperirlo:" & vbNewLine & _
               "1) Accedere al portale tessera sanitaria con  le credenziali." & vbNewLine & _
               "2)Cliccare su 'Profilo Utente' (parte sinistra dello schermo) e poi su 'Stampa Pincode' (in alto a destra dello schemro)" & vbNewLine & _
               "3)Scaricare il file in PDF, all'interno c'è il Codice Proprietario.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox5_Click(sender As Object, e As EventArgs) Handles PictureBox5.Click
        MsgBox("Il Codice Asl è composto dalle seconde 3 cifre (YYY) del Codice Proprietario xxx-YYY-zzzzzz" & vbNewLine & _
               "Istruzini per reperirlo:" & vbNewLine & _
               "1) Accedere al portale tessera sanitaria con  le credenziali." & vbNewLine & _
               "2)Cliccare su 'Profilo Utente' (parte sinistra dello schermo) e poi su 'Stampa Pincode' (in alto a destra dello schemro)" & vbNewLine & _
               "3)Scaricare il file in PDF, all'interno c'è il Codice Proprietario.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox8_Click(sender As Object, e As EventArgs) Handles PictureBox8.Click
        MsgBox("E' il Codice Fiscale del legale rappresentante dell'attività.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox7_Click(sender As Object, e As EventArgs) Handles PictureBox7.Click
        MsgBox("E' la Partita Iva dell'attività.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox6_Click(sender As Object, e As EventArgs) Handles PictureBox6.Click
        ' Same retrieval steps as the owner-code help, pointing to the PDF that holds the Pincode.
        MsgBox("Il Pincode è un numero assegnato dal Sistema Tessera Sanitaria" & vbNewLine & _
               "Istruzini per reperirlo:" & vbNewLine & _
               "1) Accedere al portale tessera sanitaria con  le credenziali." & vbNewLine & _
               "2)Cliccare su 'Profilo Utente' (parte sinistra dello schermo) e poi su 'Stampa Pincode' (in alto a destra dello schemro)" & vbNewLine & _
               "3)Scaricare il file in PDF, all'interno c'è il Pincode.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox9_Click(sender As Object, e As EventArgs) Handles PictureBox9.Click
        MsgBox("E' il Codice Identificativo fornito tramite PEC con il quale si accede al Portale Progetto Tessera Sanitaria.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox10_Click(sender As Object, e As EventArgs) Handles PictureBox10.Click
        MsgBox("E' la Parola Chiave con la quale si accede al Portale Progetto Tessera Sanitaria." & vbNewLine & _
               "Attenzione! La parola chiave scade periodicamente. Accertarsi della sua validità.", MsgBoxStyle.Information)
    End Sub
End Class
