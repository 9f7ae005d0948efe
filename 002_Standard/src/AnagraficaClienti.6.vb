Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports Microsoft
Imports Microsoft.Office.Interop
Imports System.Drawing.Font
Imports System.Drawing.FontFamily
Imports System.Windows
Imports System.IO

Partial Public Class AnagraficaClienti
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel

    ''' <summary>
    ''' The close sound is skipped when the form is closing because a client card is being opened,
    ''' which sets AperturaCliente to 1 first.
    ''' </summary>
    Private Sub AnagraficaClienti_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If AperturaCliente = 0 Then
            Principale.Audio("Close")
        End If
    End Sub
    Private Sub AnagraficaClienti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principale.Audio("Open")
        ' The administrator-only controls are shown or hidden by comparing against the user name
        ' in the main form.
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
        DataGridView1.Columns.Item(0).Visible = False
        TextBox1.Focus()
    End Sub
    Private Sub TextBox2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        If TextBox2.Text = "*Mostra Tutti*" Then
            TextBox2.Text = ""
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Character 13 is Enter. Pressing it runs the search for that text box.
        If Asc(e.KeyChar) = 13 Then
            clearlista()
            riempilistaNote()
        End If
    End Sub
    Private Sub TextBox2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.LostFocus
        If TextBox2.Text = "" Then
            TextBox2.Text = "*Mostra Tutti*"
        End If
    End Sub
    Private Sub TextBox1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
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
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        If TextBox1.Text = "" Then
            TextBox1.Text = "*Mostra Tutti*"
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Principale.Audio("Click")
        InsNuovo()
    End Sub
    ''' <summary>
    ''' Opens the new-client form as an MDI child, then closes this search form.
    ''' </summary>
    Private Sub InsNuovo()
        InsCliente.MdiParent = Principale
        InsCliente.Show()
        Me.Close()
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Principale.Audio("Click")
        clearlista()
        riempilista()
        EvidenziaLinea()
    End Sub
    Private Sub clearlista()
        DataGridView1.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Runs a count query first, adds that many empty grid rows, then fills them by index from a
    ''' second query with the same filter. Both queries must use the same WHERE text and parameters,
    ''' or the row count and the reader will not match.
    ''' </summary>
    Private Sub riempilista()
        On Error GoTo ErrormsgbiS

        Dim cmbSearchCmd As OleDbCommand
        Dim cmbSearchResults As OleDbDataReader

        Dim intRowsFound As Integer
        Dim SqlStringCerca As String
        Dim SqlCampo As String
        Dim SqlConfronto2 As String
        Dim SqlModello As String
        Dim SqlNote As String
        Dim nNota As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        SqlConfronto2 = ""
        SqlCampo = ""
        SqlModello = ""
        SqlNote = ""

        ' The "*Mostra Tutti*" placeholder counts as an empty term, so the pattern becomes "%" or
        ' "%%" and matches every non-null value of the chosen field.
        Dim SqlConfronto As String
        If TextBox1.Text = "*Mostra Tutti*" Then
            SqlConfronto = ""
        Else
            SqlConfronto = TextBox1.Text
        End If

        If RadioButton1.Checked = True Then SqlCampo = "RagioneSociale"
        If RadioButton2.Checked = True Then SqlCampo = "Cognome"
        If RadioButton3.Checked = True Then SqlCampo = "Nome"
        If RadioButton4.Checked = True Then SqlCampo = "CodiceFiscale"
        ' The notes search keeps Cognome as the first LIKE field but empties its term, so that
        ' pattern is only wildcards. The typed text goes into the four note patterns, always
        ' wrapped as "%text%" whatever match mode is chosen.
        If RadioButton10.Checked = True Then
            SqlCampo = "Cognome"
            SqlConfronto2 = " AND Nota1 LIKE ? "
            SqlConfronto2 = SqlConfronto2 & " OR Nota2 LIKE ? "
            SqlConfronto2 = SqlConfronto2 & " OR Nota3 LIKE ? "
            SqlConfronto2 = SqlConfronto2 & " OR Nota4 LIKE ? "
            SqlNote = "%" & SqlConfronto & "%"
            SqlConfronto = ""
        End If

        ' The three modes differ only in the pattern. With "Ros", starts-with gives "Ros%",
        ' contains gives "%Ros%" and ends-with gives "%Ros".
        If RadioButton17.Checked = True Then
            SqlStringCerca = "SELECT Count(*) FROM Anagrafica WHERE " & SqlCampo & " LIKE ?" & SqlConfronto2
            SqlModello = SqlConfronto & "%"
        End If
        If RadioButton18.Checked = True Then
            SqlStringCerca = "SELECT Count(*) FROM Anagrafica WHERE " & SqlCampo & " LIKE ?" & SqlConfronto2
            SqlModello = "%" & SqlConfronto & "%"
        End If
        If RadioButton19.Checked = True Then
            SqlStringCerca = "SELECT Count(*) FROM Anagrafica WHERE " & SqlCampo & " LIKE ?" & SqlConfronto2
            SqlModello = "%" & SqlConfronto
        End If
        cmbSearchCmd = New OleDbCommand(SqlStringCerca, objConnection)
        ' OleDb parameters are positional and the "?" name is ignored. The field pattern must be
        ' added first, then the four note patterns, matching the order of the placeholders in the
        ' SQL text.
        cmbSearchCmd.Parameters.AddWithValue("?", SqlModello)
        If SqlConfronto2 <> "" Then
            For nNota = 1 To 4
                cmbSearchCmd.Parameters.AddWithValue("?", SqlNote)
            Next
        End If
        cmbSearchResults = cmbSearchCmd.ExecuteReader

        cmbSearchResults.Read()
        intRowsFound = cmbSearchResults(0)
        cmbSearchResults.Close()
        ' With zero results no rows are added and Button2, Button3 and Button5 are disabled, since
        ' they would act on an empty grid.
        If intRowsFound > 1 Then
            ' Rows.Add with a count adds that many blank rows. The loop below writes into them by
            ' index.
            DataGridView1.Rows.Add(intRowsFound)
            Label3.Text = intRowsFound & " elementi trovati"
        ElseIf intRowsFound = 1 Then
            DataGridView1.Rows.Add(intRowsFound)
            Label3.Text = intRowsFound & " elemento trovato"
        Else
            Label3.Text = "Nessun elemento trovato"
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If
        If intRowsFound > 0 Then
            If RadioButton17.Checked = True Then
                ' ORDER BY applies only to the fill query. The count query has no order because it
                ' returns a single number.
                SqlStringCerca = "SELECT * FROM Anagrafica WHERE " & SqlCampo & " LIKE ? " & SqlConfronto2 & " ORDER BY Cognome,Nome"
            End If
            If RadioButton18.Checked = True Then
                SqlStringCerca = "SELECT * FROM Anagrafica WHERE " & SqlCampo & " LIKE ? " & SqlConfronto2 & " ORDER BY Cognome,Nome"
            End If
            If RadioButton19.Checked = True Then
                SqlStringCerca = "SELECT * FROM Anagrafica WHERE " & SqlCampo & " LIKE ? " & SqlConfronto2 & " ORDER BY Cognome,Nome"
            End If

            '****************************
            'Codice CMD + READER
            Dim cmbSearchCmd2 As OleDbCommand
            Dim cmbSearchResults2 As OleDbDataReader

            cmbSearchCmd2 = New OleDbCommand(SqlStringCerca, objConnection)
            cmbSearchCmd2.Parameters.AddWithValue("?", SqlModello)
            If SqlConfronto2 <> "" Then
                For nNota = 1 To 4
                    cmbSearchCmd2.Parameters.AddWithValue("?", SqlNote)
                Next
            End If
            cmbSearchResults2 = cmbSearchCmd2.ExecuteReader
            Dim i As Integer

            ' Values are read by column ordinal of SELECT *, so the grid mapping depends on the
            ' column order of the Anagrafica table. Cell 0 gets the first field and stays hidden
            ' by the Load handler.
            For i = 0 To intRowsFound - 1
                cmbSearchResults2.Read()
                DataGridView1.Rows.Item(i).Cells(0).Value = cmbSearchResults2(0)
                DataGridView1.Rows.Item(i).Cells(1).Value = cmbSearchResults2(1).ToString
                DataGridView1.Rows.Item(i).Cells(2).Value = cmbSearchResults2(2).ToString
                DataGridView1.Rows.Item(i).Cells(3).Value = cmbSearchResults2(3).ToString
                DataGridView1.Rows.Item(i).Cells(4).Value = cmbSearchResults2(4).ToString
                DataGridView1.Rows.Item(i).Cells(5).Value = cmbSearchResults2(21).ToString
                DataGridView1.Rows.Item(i).Cells(6).Value = cmbSearchResults2(24).ToString
                DataGridView1.Rows.Item(i).Cells(7).Value = cmbSearchResults2(17).ToString
                DataGridView1.Rows.Item(i).Cells(8).Value = cmbSearchResults2(12).ToString
                DataGridView1.Rows.Item(i).Cells(9).Value = cmbSearchResults2(32).ToString
                DataGridView1.Rows.Item(i).Cells(10).Value = cmbSearchResults2(13).ToString
                DataGridView1.Rows.Item(i).Cells(11).Value = cmbSearchResults2(14).ToString
                DataGridView1.Rows.Item(i).Cells(12).Value = cmbSearchResults2(15).ToString
                DataGridView1.Rows.Item(i).Cells(13).Value = cmbSearchResults2(18).ToString

            Next
            cmbSearchResults2.Close()
        End If
        '****************************
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' The normal path also reaches this label with Err.Number at 0, so nothing is shown or logged and
' the method exits.
CG:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorlog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(errorlog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
' The error handler shows a message and appends one line with the date, time, error number and
' description to Error.log in the application folder.
ErrormsgbiS:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorlog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(errorlog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Principale.Audio("Click")
        ApriSchedaCliente()
    End Sub
    Private Sub DataGridView1_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
        Principale.Audio("Click")
        ApriSchedaCliente()
    End Sub
    Private Sub ApriSchedaCliente()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQLstringOPE As String
        Dim cmbOPECommand, cmbOPECommand1 As OleDbCommand
        Dim cmbOPEResults As OleDbDataAdapter

        Dim AutoreSQL As String
        AutoreSQL = Principale.TextBox6.Text
        Dim TestoSQL As String
        ' The log text uses cells 1 to 3 of the current row. It is built before the index check
        ' below, so it needs a current row to exist.
        TestoSQL = "Aperta La Scheda Cliente " & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString & " " & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value.ToString & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value.ToString
        SQLstringOPE = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        cmbOPECommand1 = New OleDbCommand(SQLstringOPE, objConnection)
        cmbOPECommand1.Parameters.AddWithValue("?", CStr(Now.Date))
        ' Hour and minute are not zero-padded, so 9:05 is stored as "9:5".
        cmbOPECommand1.Parameters.AddWithValue("?", Now.Hour & ":" & Now.Minute)
        cmbOPECommand1.Parameters.AddWithValue("?", TestoSQL)
        cmbOPECommand1.Parameters.AddWithValue("?", AutoreSQL)
        cmbOPEResults = CType(cmbOPECommand1.ExecuteScalar, OleDbDataAdapter)

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' AperturaCliente is set before Me.Close so the FormClosing handler skips the close sound.
        ' Closing SchedaCliente first means an already open card is replaced by a new instance
        ' shown under the main form.
        If DataGridView1.CurrentRow.Index > -1 Then
            Principale.TextSchedaCli.Text = "1"
            AperturaCliente = 1
            SchedaCliente.Close()
            SchedaCliente.MdiParent = Principale
            SchedaCliente.Show()
            Me.Close()
        End If
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Principale.Audio("Click")
        ' Deletion runs only when the grid has at least one row.
        If DataGridView1.RowCount > 0 Then
            eliminaselezionato()
        End If
    End Sub
End Class
