' Holds the customer registry form: it searches the Anagrafica table, fills a grid with the
' matches, and lets the user open the new-customer form. Typing in either search box and pressing
' Enter, or clicking the search button, clears the grid and refills it. riempilista runs a COUNT
' query first, adds exactly that many grid rows, then runs a second SELECT with the same filter
' and writes each record into the row at the same index. The shared objConnection is opened on
' demand and closed again at the end of a search or in its error handler.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System
Imports System.ComponentModel
Imports System.Data
Imports Microsoft.Win32
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.IO
Imports System.ServiceModel

Partial Public Class AnagraficaClienti
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents PrintDocument3 As System.Drawing.Printing.PrintDocument
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents RadioButton21 As System.Windows.Forms.RadioButton
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents RadioButton22 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton23 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents CheckBoxDataOcchialeAnno As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox24 As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButton24 As System.Windows.Forms.RadioButton
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton25 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton26 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton27 As System.Windows.Forms.RadioButton
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog2 As System.Windows.Forms.FolderBrowserDialog
    Public WithEvents TCP00A As System.Net.WebClient
    ''' <summary>
    ''' Decides whether closing the form plays the "Close" sound: the sound plays only while this is
    ''' 0, which is an Integer's default value.
    ''' </summary>
    Dim AperturaCliente As Integer

    Private Sub AnagraficaClienti_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If AperturaCliente = 0 Then
            Call Principale.Audio("Close")
        End If
    End Sub

    ''' <summary>
    ''' Shows the administrator-only button, group box and radio buttons when the main form's
    ''' TextBox1 holds "Amministratore". For anyone else it hides them, then puts the cursor in the
    ''' search box.
    ''' </summary>
    Private Sub AnagraficaClienti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Principale.Audio("Open")
        If Principale.TextBox1.Text = "Amministratore" Then
            Button6.Visible = True
            GroupBox1.Visible = True
            RadioButton5.Visible = True
            RadioButton6.Visible = True
            RadioButton7.Visible = True
            RadioButton8.Visible = True
            RadioButton9.Visible = True
        Else
            Button6.Visible = False
            GroupBox1.Visible = False
            RadioButton5.Visible = False
            RadioButton6.Visible = False
            RadioButton7.Visible = False
            RadioButton8.Visible = False
            RadioButton9.Visible = False
        End If
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' "*Mostra Tutti*" is a placeholder in the search box. It is cleared on focus and put back on
    ''' leave when the box is empty, and a search treats it as empty text, which matches every
    ''' record.
    ''' </summary>
    Private Sub TextBox2_GotFocus(sender As Object, e As EventArgs) Handles TextBox2.GotFocus

        If TextBox2.Text = "*Mostra Tutti*" Then
            TextBox2.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Key code 13 is Enter. The grid is cleared before riempilistaNote refills it, so results
    ''' never pile up on top of an earlier search.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            clearlista()
            riempilistaNote()
        End If
    End Sub
    Private Sub TextBox2_LostFocus(sender As Object, e As EventArgs) Handles TextBox2.LostFocus
        If TextBox2.Text = "" Then
            TextBox2.Text = "*Mostra Tutti*"
        End If
    End Sub
    Private Sub TextBox1_GotFocus(sender As Object, e As EventArgs) Handles TextBox1.GotFocus

        If TextBox1.Text = "*Mostra Tutti*" Then
            TextBox1.Text = ""
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            clearlista()
            riempilista()
        End If
    End Sub

    Private Sub TextBox1_LostFocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        If TextBox1.Text = "" Then
            TextBox1.Text = "*Mostra Tutti*"
        End If
    End Sub

    ''' <summary>
    ''' Sets Principale.TextBoxInsCli to "0" before the insert form opens. InsNuovo then shows
    ''' InsCliente as an MDI child of Principale and closes this form.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Principale.TextBoxInsCli.Text = "0"
        Call Principale.Audio("Click")
        Call InsNuovo()
    End Sub

    Private Sub InsNuovo()
        InsCliente.MdiParent = Principale
        InsCliente.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clear, then fill, then highlight: EvidenziaLinea runs only after the grid holds the new
    ''' rows.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Call Principale.Audio("Click")
        clearlista()
        riempilista()
        EvidenziaLinea()
    End Sub

    Private Sub clearlista()
        DataGridView1.Rows.Clear()

    End Sub
    ''' <summary>
    ''' On Error GoTo sends any failure, including a bad query or a failed read, to the
    ''' log-and-close block at the end of the method.
    ''' </summary>
    Private Sub riempilista()
        On Error GoTo MyErrorHandler
        Dim sqLString As String = ""
        Dim numrec As Int32
        ' " AND 1" lets the date clause always be appended to the WHERE text without breaking it,
        ' even when no year filter applies.
        Dim DataString As String = " AND 1"

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim Cerca As String = ""
        Dim NotaMemo As String = ""
        Dim Campo As String = ""
        Dim TestoCerca As String

        ' Year filter: for year Y the clause keeps records whose Data falls between #01/01/Y# and
        ' #12/31/Y#, both ends included.
        If CheckBox24.Checked = True Then
            DataString = " AND Data>=#01/01/" & NumericUpDown3.Value & "#" & " AND Data<=#12/31/" & NumericUpDown3.Value & "#"
        End If

        If TextBox1.Text = "*Mostra Tutti*" Then
            TestoCerca = ""
        Else
            TestoCerca = TextBox1.Text
        End If

        ' The field to search follows the checked radio button. Each If may overwrite Campo, so
        ' the last checked button in this sequence wins.
        If RadioButton1.Checked = True Then
            Campo = "RagioneSociale"
        End If

        If RadioButton2.Checked = True Then
            Campo = "Cognome"
        End If

        If RadioButton3.Checked = True Then
            Campo = "Nome"
        End If
        If RadioButton4.Checked = True Then
            Campo = "CodiceFiscale"
        End If
        ' Notes mode still needs a field for the LIKE clause, so it uses Cognome. The real test is
        ' an OR over Nota1 to Nota4. TestoCerca is cleared, so with the starts-with option the
        ' field test becomes Cognome LIKE '%'.
        If RadioButton10.Checked = True Then
            Campo = "Cognome" 'messo cosi per non andare in errore perchè la tabella deve avere un campo non nota
            NotaMemo = " AND (Nota1 LIKE '%" & TestoCerca.Replace("'", "''") & "%' "
            NotaMemo = NotaMemo & " OR Nota2 LIKE '%" & TestoCerca.Replace("'", "''") & "%' "
            NotaMemo = NotaMemo & " OR Nota3 LIKE '%" & TestoCerca.Replace("'", "''") & "%' "
            NotaMemo = NotaMemo & " OR Nota4 LIKE '%" & TestoCerca.Replace("'", "''") & "%') "
            TestoCerca = ""
        End If
        ' ID mode turns Campo into a clause of its own. For example, with text 5 and the
        ' starts-with option the filter becomes ID=5 AND ID LIKE '5%'. Text that is not a number
        ' is replaced by 0.
        If RadioButton20.Checked = True Then
            If TextBox1.Text = "*Mostra Tutti*" Then
                Campo = "ID"
                TestoCerca = ""
            Else
                If Not IsNumeric(TextBox1.Text) Then
                    TextBox1.Text = 0
                End If
                Campo = "ID=" & TextBox1.Text & " AND ID "
            End If
        End If
        ' Single quotes are doubled so the text stays inside its SQL string literal. Notes text
        ' was already doubled above, and its TestoCerca is empty by this point, so nothing is
        ' doubled twice.
        TestoCerca = TestoCerca.Replace("'", "''")
        ' RadioButton17, RadioButton18 and RadioButton19 select the match mode: starts with,
        ' contains or ends with the text. The wildcard goes after, on both sides of, or before it.
        If RadioButton17.Checked = True Then
            sqLString = "SELECT Count(*) FROM Anagrafica WHERE " & Campo & " LIKE '" & TestoCerca & "%'" & NotaMemo & DataString
        End If
        If RadioButton18.Checked = True Then
            sqLString = "SELECT Count(*) FROM Anagrafica WHERE " & Campo & " LIKE '%" & TestoCerca & "%'" & NotaMemo & DataString
        End If
        If RadioButton19.Checked = True Then
            sqLString = "SELECT Count(*) FROM Anagrafica WHERE " & Campo & " LIKE '%" & TestoCerca & "'" & NotaMemo & DataString
        End If
        Dim command As New OleDb.OleDbCommand(sqLString, objConnection)
        Dim reader As OleDb.OleDbDataReader = command.ExecuteReader()

        ' A COUNT query returns one row with one column, so a single Read gives the number of
        ' matches.
        reader.Read()
        numrec = Int32.Parse(reader(0))
        reader.Close()

        ' Grid rows are added in advance so the fill loop can write to them by index. The label
        ' uses the singular only when the count is exactly one.
        If numrec > 1 Then
            DataGridView1.Rows.Add(numrec)
            Label3.Text = numrec & " elementi trovati"
        ElseIf numrec = 1 Then
            DataGridView1.Rows.Add(numrec)
            Label3.Text = numrec & " elemento trovato"
        Else
            ' With no matches, Button2, Button3 and Button5 are disabled, because no grid row is
            ' left for them to act on.
            Label3.Text = "Nessun elemento trovato"
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If

        If numrec > 0 Then
            ' The SELECT must repeat the COUNT's exact filter. The loop reads exactly numrec
            ' records, so if the two filters differ the grid and the reader get out of step.
            If RadioButton17.Checked = True Then
                sqLString = "SELECT * FROM Anagrafica WHERE " & Campo & " LIKE '" & TestoCerca & "%' " & NotaMemo & DataString & " ORDER BY Cognome,Nome"
            End If
            If RadioButton18.Checked = True Then
                sqLString = "SELECT * FROM Anagrafica WHERE " & Campo & " LIKE '%" & TestoCerca & "%' " & NotaMemo & DataString & " ORDER BY Cognome,Nome"
            End If
            If RadioButton19.Checked = True Then
                sqLString = "SELECT * FROM Anagrafica WHERE " & Campo & " LIKE '%" & TestoCerca & "' " & NotaMemo & DataString & " ORDER BY Cognome,Nome"
            End If
            Dim command2 As New OleDb.OleDbCommand(sqLString, objConnection)
            Dim reader2 As OleDb.OleDbDataReader = command2.ExecuteReader()

            Dim contalinee As Int32
            ' Grid columns are filled from fixed field positions in Anagrafica, not in order: for
            ' example, column 5 takes field 21 and column 9 takes field 32. Any change to the
            ' table's column order changes what each grid column shows.
            For contalinee = 0 To numrec - 1
                reader2.Read()
                DataGridView1.Rows(contalinee).Cells(0).Value = reader2(0)
                DataGridView1.Rows(contalinee).Cells(1).Value = reader2(1).ToString()
                DataGridView1.Rows(contalinee).Cells(2).Value = reader2(2).ToString()
                DataGridView1.Rows(contalinee).Cells(3).Value = reader2(3).ToString()
                DataGridView1.Rows(contalinee).Cells(4).Value = reader2(4).ToString()
                DataGridView1.Rows(contalinee).Cells(5).Value = reader2(21).ToString()
                DataGridView1.Rows(contalinee).Cells(6).Value = reader2(24).ToString()
                DataGridView1.Rows(contalinee).Cells(7).Value = reader2(17).ToString()
                DataGridView1.Rows(contalinee).Cells(8).Value = reader2(12).ToString()
                DataGridView1.Rows(contalinee).Cells(9).Value = reader2(32).ToString()
                DataGridView1.Rows(contalinee).Cells(10).Value = reader2(13).ToString()
                DataGridView1.Rows(contalinee).Cells(11).Value = reader2(14).ToString()
                DataGridView1.Rows(contalinee).Cells(12).Value = reader2(15).ToString()
                DataGridView1.Rows(contalinee).Cells(13).Value = reader2(18).ToString()
            Next
            reader2.Close()
        End If

        ' The connection is closed on the normal path as well as in the error handler, so a failed
        ' search does not leave it open for the next one.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
' Shows the error number to the user, then appends a line to Error.log in the application folder.
' The line holds the day/month/year and hour:minute, the error number, Erl, the form name and the
' error description.
MyErrorHandler:
        MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\Error.log", True)
        objWriter.WriteLine(DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        objWriter.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
    End Sub

End Class
