' Searches the Anagrafica table of a Jet OLE DB database and lists the matches in DataGridView1,
' from which the user can open, edit or delete the selected record. Search text from TextBox1 and
' the radio buttons for field and match mode build a Count(*) query, whose result sizes the grid
' before a second SELECT with the same WHERE clause fills it by index. Opening or deleting a
' record also appends a row to Operazioni, with the user text taken from Principale.TextBox6. Each
' method opens the shared objConnection only if it is closed, and closes it at the end.
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop


Partial Public Class AnagraficaOculista
  Inherits System.Windows.Forms.Form

  Friend WithEvents RadioButtonRicPrescrizione As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButtonRicVO As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButtonRicAE As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButtonRicEO As System.Windows.Forms.RadioButton
  Friend WithEvents ComboBoxRicEO As System.Windows.Forms.ComboBox
  Friend WithEvents Button20 As System.Windows.Forms.Button
  Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
  Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
  Friend WithEvents Panel5 As System.Windows.Forms.Panel
  Friend WithEvents CheckBoxPrivacyB As System.Windows.Forms.CheckBox
  ''' <summary>
  ''' Stays 0 unless ApriSchedaCliente sets it to 1 just before closing the form, which makes
  ''' FormClosing skip the "Close" audio call.
  ''' </summary>
  Dim AperturaCliente As Integer
  ''' <summary>
  ''' Built once when the form instance is created, so the database path is read from
  ''' Principale.TextBox5 at that moment; later edits to that box do not affect this connection.
  ''' </summary>
  Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
  Friend WithEvents Button2 As System.Windows.Forms.Button
  Friend WithEvents Button3 As System.Windows.Forms.Button
  Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
  Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
  Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
  Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
  Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton17 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton

  Private Sub AnagraficaOculista_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    If AperturaCliente = 0 Then
      Principale.Audio("Close")
    End If
  End Sub

  Private Sub AnagraficaOculista_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    Principale.Audio("Open")
    TextBox1.Focus()
  End Sub

  ''' <summary>
  ''' "*Mostra Tutti*" is a placeholder that is cleared on focus and restored on leave when the box
  ''' is empty; the search code treats it as an empty search string.
  ''' </summary>
  Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
    If TextBox2.Text = "*Mostra Tutti*" Then
      TextBox2.Text = ""
    End If
  End Sub


  ''' <summary>
  ''' Keys.Enter is 13, the same code as the carriage return char delivered by KeyPress, so pressing
  ''' Enter reruns the note search.
  ''' </summary>
  Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
    If Asc(e.KeyChar) = Keys.Enter Then
      clearlista()
      riempilistaNote()
    End If
  End Sub

  Private Sub TextBox2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.LostFocus
    If TextBox2.Text = "" Then
      TextBox2.Text = "*Mostra Tutti*"
    End If
  End Sub

  Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
    If TextBox1.Text = "*Mostra Tutti*" Then
      TextBox1.Text = ""
    End If
  End Sub


  Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
    If Asc(e.KeyChar) = Keys.Enter Then
      clearlista()
      riempilista()
    End If
  End Sub

  Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
    If TextBox1.Text = "" Then
      TextBox1.Text = "*Mostra Tutti*"
    End If
  End Sub

  ''' <summary>
  ''' Principale.TextBoxInsCli is set to "1" before the insert form opens, as a flag on the main
  ''' form.
  ''' </summary>
  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    Principale.TextBoxInsCli.Text = "1"
    Principale.Audio("Click")
    InsNuovo()
  End Sub

  ''' <summary>
  ''' InsCliente is shown as an MDI child of Principale before this list closes, so the insert form
  ''' stays open on its own.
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

  ''' <summary>
  ''' The fill methods add rows with Rows.Add(num) and write them by index from 0, so leftover rows
  ''' must be removed first or they would stay below the new results.
  ''' </summary>
  Private Sub clearlista()
    Me.DataGridView1.Rows.Clear()
  End Sub


  Private Sub riempilista()
    On Error GoTo errlabel
    Dim Sqlcmd As OleDbCommand
    Dim ReadSql As OleDbDataReader
    Dim i As Integer
    Dim MyComand As String = ""

    If objConnection.State = ConnectionState.Closed Then
      objConnection.Open()
    End If

    Dim ss1 As String
    Dim Ricerca As String = ""
    Dim ss2 As String = ""

    ' The placeholder becomes an empty pattern, so every LIKE mode reduces to '%' and matches any
    ' non-null value of the chosen field.
    If Me.TextBox1.Text = "*Mostra Tutti*" Then
      ss1 = ""
    Else
      ss1 = Me.TextBox1.Text
    End If

    ' The field name is taken from the checked radio button; the checks run in order, so a later
    ' match overwrites an earlier one.
    If Me.RadioButton1.Checked = True Then
      Ricerca = "RagioneSociale"
    End If
    If Me.RadioButton2.Checked = True Then
      Ricerca = "Cognome"
    End If
    If Me.RadioButton3.Checked = True Then
      Ricerca = "Nome"
    End If
    If Me.RadioButton4.Checked = True Then
      Ricerca = "CodiceFiscale"
    End If
    ' For the note search the typed text goes into ss2 and ss1 is emptied, so the field test
    ' matches anything. AND binds tighter than OR in SQL: with "abc" and prefix mode the WHERE
    ' reads Cognome LIKE '%' AND Nota1 LIKE '%abc%' OR Nota2 LIKE '%abc%' OR ...
    If Me.RadioButton10.Checked = True Then
      Ricerca = "Cognome"
      ss2 = " AND Nota1 LIKE '%" & ss1.Replace("'", "''") & "%' "
      ss2 = ss2 & " OR Nota2 LIKE '%" & ss1.Replace("'", "''") & "%' "
      ss2 = ss2 & " OR Nota3 LIKE '%" & ss1.Replace("'", "''") & "%' "
      ss2 = ss2 & " OR Nota4 LIKE '%" & ss1.Replace("'", "''") & "%' "
      ss1 = ""
    End If
    ' For the ID search a numeric text becomes an equality test placed in front of the LIKE. For
    ' example "5" in contains mode gives WHERE ID=5 AND ID LIKE '%5%'. Text that is not numeric is
    ' first replaced with 0, which also fires TextChanged.
    If Me.RadioButton20.Checked = True Then
      If Me.TextBox1.Text = "*Mostra Tutti*" Then
        Ricerca = "ID"
        ss1 = ""
      Else
        If IsNumeric(Me.TextBox1.Text) = False Then
          Me.TextBox1.Text = 0
        End If
        Ricerca = "ID=" & Me.TextBox1.Text & " AND ID "
      End If
    End If
    ' Doubling single quotes keeps the text inside the Jet string literal; the note clauses above
    ' were already escaped the same way.
    ss1 = ss1.Replace("'", "''")

    ' RadioButton17 matches a prefix (text%), RadioButton18 anywhere (%text%), and RadioButton19 a
    ' suffix (%text), using the % wildcard.
    If RadioButton17.Checked = True Then
      MyComand = "SELECT Count(*) FROM Anagrafica WHERE " & Ricerca & " LIKE '" & ss1 & "%'" & ss2
    End If
    If RadioButton18.Checked = True Then
      MyComand = "SELECT Count(*) FROM Anagrafica WHERE " & Ricerca & " LIKE '%" & ss1 & "%'" & ss2
    End If
    If RadioButton19.Checked = True Then
      MyComand = "SELECT Count(*) FROM Anagrafica WHERE " & Ricerca & " LIKE '%" & ss1 & "'" & ss2
    End If

    Sqlcmd = New OleDbCommand(MyComand, objConnection)

    ReadSql = Sqlcmd.ExecuteReader()

    ReadSql.Read()

    ' The count is read first because it sets how many grid rows are pre-added and how many times
    ' the second reader is advanced.
    Dim num As Integer = ReadSql(0)
    ReadSql.Close()

    ' The label is singular for exactly one row and plural above one. With zero hits the edit and
    ' delete buttons are disabled, because no row can be selected.
    If num > 1 Then
      Me.DataGridView1.Rows.Add(num)
      Me.Label3.Text = num & " elementi trovati"
    ElseIf num = 1 Then
      Me.DataGridView1.Rows.Add(num)
      Me.Label3.Text = num & " elemento trovato"
    Else
      Me.Label3.Text = "Nessun elemento trovato"
      Me.Button2.Enabled = False
      Me.Button3.Enabled = False
    End If


    ' The SELECT repeats the count's WHERE clause exactly, so the number of rows returned matches
    ' the rows already added to the grid; the results are sorted by Cognome and then Nome.
    If num > 0 Then

      If RadioButton17.Checked = True Then
        MyComand = "SELECT * FROM Anagrafica WHERE " & Ricerca & " LIKE '" & ss1 & "%' " & ss2 & " ORDER BY Cognome,Nome"
      End If
      If RadioButton18.Checked = True Then
        MyComand = "SELECT * FROM Anagrafica WHERE " & Ricerca & " LIKE '%" & ss1 & "%' " & ss2 & " ORDER BY Cognome,Nome"
      End If
      If RadioButton19.Checked = True Then
        MyComand = "SELECT * FROM Anagrafica WHERE " & Ricerca & " LIKE '%" & ss1 & "' " & ss2 & " ORDER BY Cognome,Nome"
      End If

      Sqlcmd = New OleDbCommand(MyComand, objConnection)

      ReadSql = Sqlcmd.ExecuteReader()

      ' The loop reads exactly num rows and fills grid row i from the i-th record.
      For i = 0 To num - 1
        ReadSql.Read()

        ' Grid columns are filled from reader ordinals by position, so they depend on the column
        ' order of Anagrafica. Column 0 keeps the raw ID that eliminaselezionato uses for its
        ' DELETE statements.
        Me.DataGridView1.Rows(i).Cells(0).Value = ReadSql(0)
        Me.DataGridView1.Rows(i).Cells(1).Value = ReadSql(1).ToString
        Me.DataGridView1.Rows(i).Cells(2).Value = ReadSql(2).ToString
        Me.DataGridView1.Rows(i).Cells(3).Value = ReadSql(3).ToString
        Me.DataGridView1.Rows(i).Cells(4).Value = ReadSql(4).ToString
        Me.DataGridView1.Rows(i).Cells(5).Value = ReadSql(21).ToString
        Me.DataGridView1.Rows(i).Cells(6).Value = ReadSql(24).ToString
        Me.DataGridView1.Rows(i).Cells(7).Value = ReadSql(17).ToString
        Me.DataGridView1.Rows(i).Cells(8).Value = ReadSql(12).ToString
        Me.DataGridView1.Rows(i).Cells(9).Value = ReadSql(32).ToString
        Me.DataGridView1.Rows(i).Cells(10).Value = ReadSql(13).ToString
        Me.DataGridView1.Rows(i).Cells(11).Value = ReadSql(14).ToString
        Me.DataGridView1.Rows(i).Cells(12).Value = ReadSql(15).ToString
        Me.DataGridView1.Rows(i).Cells(13).Value = ReadSql(18).ToString

      Next

      ReadSql.Close()
    End If

    ' On success the code falls through to errlabel; Err.Number is 0 there, so nothing is shown or
    ' logged.
    If objConnection.State = ConnectionState.Open Then
      objConnection.Close()
    End If

errlabel:
    If Err.Number <> 0 Then
      If objConnection.State = ConnectionState.Open Then objConnection.Close()
      MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
      Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
      ' The 18 pieces, indexes 0 to 17, are joined into one line of the form day/month/year
      ' Ora:hour:minute, then the error number, form name and description, and appended to
      ' Error.log in the startup folder.
      Dim Error1 As String() = New String(17) {}
      Error1(0) = Date.Now.Day.ToString
      Error1(1) = "/"
      Error1(2) = Date.Now.Month.ToString
      Error1(3) = "/"
      Error1(4) = Date.Now.Year.ToString
      Error1(5) = " Ora:"
      Error1(6) = Date.Now.Hour
      Error1(7) = ":"
      Error1(8) = Date.Now.Minute
      Error1(9) = " - Error Number: "
      Error1(10) = Err.Number
      Error1(11) = " Line:"
      Error1(12) = Err.Erl
      Error1(13) = " in Form "
      Error1(14) = Me.Name.ToString
      Error1(15) = " - Descrizione Tecnica: "
      Error1(16) = Err.Description
      Error1(17) = vbCrLf
      File.AppendAllText(FILE_NAME, String.Concat(Error1))
    End If

  End Sub

  ''' <summary>
  ''' Both double-click handlers play the click sound and then call ApriSchedaCliente.
  ''' </summary>
  Private Sub DataGridView1_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
    Principale.Audio("Click")
    ApriSchedaCliente()
  End Sub

  ''' <summary>
  ''' Writes an audit row naming columns 1 to 3 of the current grid row, then replaces any open
  ''' patient sheet with a new one and closes this list.
  ''' </summary>
  Private Sub ApriSchedaCliente()

    If objConnection.State = ConnectionState.Closed Then
      objConnection.Open()
    End If

    Dim Sqlcmd As OleDbCommand
    Dim ReadSql As OleDbDataAdapter
    Dim sSql As String
    Dim ss As String = Principale.TextBox6.Text

    Dim ss8 As String

    ss = ss.Replace("'", "''")
    ss8 = "Aperta La Scheda Cliente " & Me.DataGridView1.Item(1, Me.DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & " " & Me.DataGridView1.Item(2, Me.DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & " " & Me.DataGridView1.Item(3, Me.DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''")

    ' Ora is built without zero padding, so 9:05 is stored as "9:5"; Data is the current date
    ' converted to text.
    sSql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','" & ss8 & "','" & ss & "');"
    Sqlcmd = New OleDbCommand(sSql, objConnection)
    ReadSql = Sqlcmd.ExecuteScalar()


    If objConnection.State = ConnectionState.Open Then
      objConnection.Close()
    End If

    ' TextSchedaCli is set to "1" as a flag on the main form. AperturaCliente is set before
    ' Me.Close so the closing handler does not play "Close". SchedaPaziente is closed first so
    ' that the default instance referenced next is a fresh form.
    If DataGridView1.CurrentRow.Index > -1 Then
      Principale.TextSchedaCli.Text = "1"
      AperturaCliente = 1
      SchedaPaziente.Close()
      SchedaPaziente.MdiParent = Principale
      SchedaPaziente.Show()
      Me.Close()
    End If

  End Sub
  ''' <summary>
  ''' Deletion is only offered when the grid has at least one row.
  ''' </summary>
  Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
    Principale.Audio("Click")
    If Me.DataGridView1.RowCount > 0 Then
      eliminaselezionato()
    End If
  End Sub

  ''' <summary>
  ''' After a Yes on the confirmation, deletes the Anagrafica record by the ID in grid column 0 and
  ''' its TessereFidelity rows, logs the action, optionally calls the remote sync, and then reloads
  ''' the list.
  ''' </summary>
  Private Sub eliminaselezionato()
    On Error GoTo errlabel
    Dim MYcmd8 As String

    Dim Sqlcmd6 As OleDbCommand
    Dim ReadSql6 As OleDbDataAdapter

    Dim Sqlcmdd6 As OleDbCommand
    Dim ReadSqll6 As OleDbDataAdapter

    Dim MessaggioEliminaz As String

    MessaggioEliminaz = "Eliminare " & Me.DataGridView1.Item(1, Me.DataGridView1.CurrentRow.Index).Value & " " & Me.DataGridView1.Item(2, Me.DataGridView1.CurrentRow.Index).Value & " " & Me.DataGridView1.Item(3, Me.DataGridView1.CurrentRow.Index).Value & " ?"

    If MsgBox(MessaggioEliminaz, vbYesNo) = vbYes Then
      If objConnection.State = ConnectionState.Closed Then
        objConnection.Open()
      End If

      ' The ID is written unquoted here, as a number, but in the TessereFidelity statement below
      ' it is quoted, because IDCLIENTE is compared as text.
      MYcmd8 = "DELETE FROM Anagrafica WHERE ID = " & Me.DataGridView1.Item(0, Me.DataGridView1.CurrentRow.Index).Value & ""
      Sqlcmd6 = New OleDbCommand(MYcmd8, objConnection)
      ReadSql6 = Sqlcmd6.ExecuteScalar()

      MYcmd8 = "DELETE FROM TessereFidelity WHERE IDCLIENTE = '" & Me.DataGridView1.Item(0, Me.DataGridView1.CurrentRow.Index).Value & "'"
      Sqlcmdd6 = New OleDbCommand(MYcmd8, objConnection)
      ReadSqll6 = Sqlcmdd6.ExecuteScalar()


      ' The connection is closed after the deletes and reopened for the audit insert; each phase
      ' opens the connection only when it finds it closed.
      If objConnection.State = ConnectionState.Open Then
        objConnection.Close()
      End If


      'Scrittura Operazioni

      If objConnection.State = ConnectionState.Closed Then
        objConnection.Open()
      End If

      Dim Sqlcmd4 As OleDbCommand
      Dim ReadSql4 As OleDbDataAdapter
      Dim sSql As String
      Dim ss2 As String = Principale.TextBox6.Text

      ss2 = ss2.Replace("'", "''")

      ' The deleted row is still in the grid at this point, which is what lets its name columns be
      ' read for the log text and its ID for the sync call.
      sSql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Eliminato il paziente " & Me.DataGridView1.Item(1, Me.DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & " (" & Me.DataGridView1.Item(2, Me.DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & " " & Me.DataGridView1.Item(3, Me.DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & ") ','" & ss2 & "');"
      Sqlcmd4 = New OleDbCommand(sSql, objConnection)
      ReadSql4 = Sqlcmd4.ExecuteScalar()

      If objConnection.State = ConnectionState.Open Then
        objConnection.Close()
      End If

      ' The remote delete runs only when the main form's status label reads exactly "Rete On Line
      ' ON".
      If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then
        SincronizzaAOL.DelClienteAOL(Me.DataGridView1.Item(0, Me.DataGridView1.CurrentRow.Index).Value)
      End If

      ' The list is rebuilt only after the audit insert and the sync call, because both still read
      ' the current grid row.
      clearlista()
      riempilista()
    End If

errlabel:
    ' Unlike the handler in riempilista, this one shows and logs the error without closing the
    ' connection.
    If Err.Number <> 0 Then
      MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
      Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
      Dim Error1 As String() = New String(17) {}
      Error1(0) = Date.Now.Day.ToString
      Error1(1) = "/"
      Error1(2) = Date.Now.Month.ToString
      Error1(3) = "/"
      Error1(4) = Date.Now.Year.ToString
      Error1(5) = " Ora:"
      Error1(6) = Date.Now.Hour
      Error1(7) = ":"
      Error1(8) = Date.Now.Minute
      Error1(9) = " - Error Number: "
      Error1(10) = Err.Number
      Error1(11) = " Line:"
      Error1(12) = Err.Erl
      Error1(13) = " in Form "
      Error1(14) = Me.Name.ToString
      Error1(15) = " - Descrizione Tecnica: "
      Error1(16) = Err.Description
      Error1(17) = vbCrLf
      File.AppendAllText(FILE_NAME, String.Concat(Error1))
    End If

  End Sub

  ''' <summary>
  ''' The TextBoxModCli flag is set to "1" before the row check, so it changes even when the grid is
  ''' empty.
  ''' </summary>
  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    Principale.TextBoxModCli.Text = "1"
    Principale.Audio("Click")
    If Me.DataGridView1.RowCount > 0 Then
      modificacliente()
    End If
  End Sub

  ''' <summary>
  ''' The edit form opens as an MDI child while this list stays open, unlike InsNuovo, which closes
  ''' the list.
  ''' </summary>
  Private Sub modificacliente()
    ModCliente.MdiParent = Principale
    ModCliente.Show()
  End Sub

  ''' <summary>
  ''' Every row is first reset to white, so only the current row ends up yellow.
  ''' </summary>
  Private Sub EvidenziaLinea()
    If Me.DataGridView1.RowCount > 0 Then
      Dim i As Integer

      For i = 0 To (Me.DataGridView1.RowCount - 1)
        Me.DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.White
      Next

      Me.DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow

    End If

  End Sub

  Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
    EvidenziaLinea()
  End Sub

  Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

  End Sub

  ''' <summary>
  ''' Edit and delete are enabled only while the grid has a current row.
  ''' </summary>
  Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
    If Me.DataGridView1.CurrentRow IsNot Nothing Then
      Me.Button2.Enabled = True
      Me.Button3.Enabled = True
    Else
      Me.Button2.Enabled = False
      Me.Button3.Enabled = False
    End If
  End Sub


  Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
    Principale.Audio("Click")
    ApriSchedaCliente()
  End Sub

  ''' <summary>
  ''' Every change to the search text is copied to Principale.TextBoxREanagrafica, including the
  ''' placeholder text.
  ''' </summary>
  Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    Principale.TextBoxREanagrafica.Text = TextBox1.Text
  End Sub

  ''' <summary>
  ''' Runs the riempilista3 search and then highlights the current row, in the same way as Button4.
  ''' </summary>
  Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
    Principale.Audio("Click")
    clearlista()
    riempilista3()
    EvidenziaLinea()
  End Sub
End Class
