' Fills DataGridView4 with one row per record of Preventivi, sorted by Anno and Numero. For each
' record it makes sure a ClientePreventivo row and an IntestazionePreventivi row exist for its key
' (column 0), inserting default rows when either is missing, and then shows the customer name. The
' shared objConnection is opened on demand and closed at the end. Clicking a grid row copies three
' of its cells into combo boxes and calls caricadatifattura, which also runs on every ComboBox7
' text change. Errors are shown in a message box and appended to Error.log beside the executable.
Imports System.IO

Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    Private Sub riempiGRIGLIAfatture()
      
        On Error GoTo errorHandler
        ' objConnection is a form-level connection shared with other methods, so it is opened only
        ' when it is found closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSQL
        Dim objCommand As OleDb.OleDbCommand
        Dim objReader As OleDb.OleDbDataReader
        ' The count is read first because Rows.Add(NumRighe) appends that many empty rows, which
        ' the loop then fills by index, reading exactly NumRighe records.
        sSQL = "SELECT Count(*) FROM Preventivi"
        objCommand = New OleDb.OleDbCommand(sSQL, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim NumRighe As Integer = CInt(objReader(0))
        objReader.Close()
        ' With an empty table no rows are added and the method falls through to the close at the
        ' end.
        If NumRighe <> 0 Then
            DataGridView4.Rows.Add(NumRighe)
            sSQL = "SELECT * FROM Preventivi ORDER BY Anno,Numero"
            Dim objcommand1 As OleDb.OleDbCommand
            Dim objreader1 As OleDb.OleDbDataReader
            objcommand1 = New OleDb.OleDbCommand(sSQL, objConnection)
            objreader1 = objcommand1.ExecuteReader()
            For i As Integer = 0 To NumRighe - 1
                objreader1.Read()
                ' Cells 0 to 3 take columns 4, 3, 2 and 1 in reverse order; column 0 is only used
                ' as the Fattura key in the lookups below.
                DataGridView4.Rows(i).Cells(0).Value = objreader1(4).ToString
                DataGridView4.Rows(i).Cells(1).Value = objreader1(3).ToString
                DataGridView4.Rows(i).Cells(2).Value = objreader1(2).ToString
                DataGridView4.Rows(i).Cells(3).Value = objreader1(1).ToString

                sSQL = "SELECT count(*) FROM ClientePreventivo WHERE Fattura=?"
                Dim objcommandA As OleDb.OleDbCommand
                Dim objreaderA As OleDb.OleDbDataReader
                objcommandA = New OleDb.OleDbCommand(sSQL, objConnection)
                objcommandA.Parameters.AddWithValue("?", objreader1(0))
                objreaderA = objcommandA.ExecuteReader()
                objreaderA.Read()
                Dim NumRigheA As Integer = CInt(objreaderA(0))
                objreaderA.Close()
                ' When no customer row exists, a placeholder is inserted with Intestazione 'R'.
                ' The SELECT further down then always finds a row, and the 'R' makes the grid show
                ' its RagSociale text.
                If NumRigheA <= 0 Then
                    sSQL = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (?,'Dati non corretti','Dati non corretti','Dati non corretti','','','','','','','','','R')"
                    Dim objC As OleDb.OleDbCommand
                    Dim objR As OleDb.OleDbDataAdapter
                    objC = New OleDb.OleDbCommand(sSQL, objConnection)
                    objC.Parameters.AddWithValue("?", objreader1(0))
                    objR = objC.ExecuteScalar
                End If
                sSQL = "SELECT count(*) FROM IntestazionePreventivi WHERE Fattura=?"
                Dim objcommandD As OleDb.OleDbCommand
                Dim objreaderD As OleDb.OleDbDataReader
                objcommandD = New OleDb.OleDbCommand(sSQL, objConnection)
                objcommandD.Parameters.AddWithValue("?", objreader1(0))
                objreaderD = objcommandD.ExecuteReader()
                objreaderD.Read()
                Dim NumRigheD As Integer = CInt(objreaderD(0))
                objreaderD.Close()
                ' A missing header row is created from Datipreventivi, so after this block every
                ' listed record has one.
                If NumRigheD <= 0 Then
                    sSQL = "SELECT count(*) FROM Datipreventivi"
                    Dim objcommandE As OleDb.OleDbCommand
                    Dim objreaderE As OleDb.OleDbDataReader
                    objcommandE = New OleDb.OleDbCommand(sSQL, objConnection)
                    objreaderE = objcommandE.ExecuteReader()
                    objreaderE.Read()
                    Dim NumRigheE As Object
                    NumRigheE = objreaderE(0)
                    objreaderE.Close()
                    ' The values are copied only when Datipreventivi holds exactly one row; zero
                    ' or several rows produce the blank header below. NumRigheE is an Object, so
                    ' this comparison is late-bound.
                    If NumRigheE = 1 Then
                        sSQL = "SELECT * FROM Datipreventivi"
                        Dim objcomman1 As OleDb.OleDbCommand
                        Dim objread1_ As OleDb.OleDbDataReader
                        objcomman1 = New OleDb.OleDbCommand(sSQL, objConnection)
                        objread1_ = objcomman1.ExecuteReader()
                        objread1_.Read()
                        ' Single quotes are doubled because these values are concatenated into
                        ' quoted SQL literals, while Fattura still goes in as a parameter.
                        Dim RagSoc As String = objread1_(1).ToString.Replace("'", "''")
                        Dim VS As String = objread1_(2).ToString.Replace("'", "''")
                        Dim Cit As String = objread1_(3).ToString.Replace("'", "''")
                        Dim Via As String = objread1_(4).ToString.Replace("'", "''")
                        Dim Prv As String = objread1_(5).ToString.Replace("'", "''")
                        Dim Stato As String = objread1_(6).ToString.Replace("'", "''")
                        Dim Cap As String = objread1_(7).ToString.Replace("'", "''")
                        Dim Num As String = objread1_(8).ToString.Replace("'", "''")
                        Dim PI As String = objread1_(9).ToString.Replace("'", "''")
                        Dim CF As String = objread1_(10).ToString.Replace("'", "''")
                        objread1_.Close()
                        ' The mapping is positional: Nome gets column 1, Via gets column 2, and so
                        ' on up to Logo, which gets column 10, exactly in the order the variables
                        ' appear.
                        sSQL = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (?,'" & RagSoc & "','" & VS & "','" & Cit & "','" & Via & "','" & Prv & "','" & Stato & "','" & Cap & "','" & Num & "','" & PI & "','" & CF & "')"
                        Dim objCommand_2 As OleDb.OleDbCommand
                        Dim objReader_2 As OleDb.OleDbDataAdapter
                        objCommand_2 = New OleDb.OleDbCommand(sSQL, objConnection)
                        objCommand_2.Parameters.AddWithValue("?", objreader1(0))
                        objReader_2 = objCommand_2.ExecuteScalar
                    Else
                        sSQL = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (?,'','','','','','','','','','')"
                        Dim objCommand_2 As OleDb.OleDbCommand
                        Dim objReader_2 As OleDb.OleDbDataAdapter
                        objCommand_2 = New OleDb.OleDbCommand(sSQL, objConnection)
                        objCommand_2.Parameters.AddWithValue("?", objreader1(0))
                        objReader_2 = objCommand_2.ExecuteScalar
                    End If
                End If

                ' Read is called without checking its result, relying on the insert above having
                ' guaranteed a row for this key.
                sSQL = "SELECT * FROM ClientePreventivo WHERE Fattura = ?"
                Dim objCommandCli As OleDb.OleDbCommand
                Dim objReaderCli As OleDb.OleDbDataReader
                objCommandCli = New OleDb.OleDbCommand(sSQL, objConnection)
                objCommandCli.Parameters.AddWithValue("?", objreader1(0))
                objReaderCli = objCommandCli.ExecuteReader()
                objReaderCli.Read()
                ' Column 1 is shown when column 12 is "R" or when columns 2 and 3 are both empty;
                ' otherwise columns 2 and 3 are joined with a space, so "A" and "B" give "A B". Or
                ' does not short-circuit, so both sides are always evaluated.
                If objReaderCli.Item(12) = "R" Or (objReaderCli.Item(2).ToString = "" And objReaderCli.Item(3).ToString = "") Then
                    DataGridView4.Rows(i).Cells(4).Value = objReaderCli.Item(1).ToString
                Else
                    DataGridView4.Rows(i).Cells(4).Value = objReaderCli.Item(2).ToString & " " & objReaderCli.Item(3).ToString
                End If
                objReaderCli.Close()
            Next
            objreader1.Close()
            ' Closing here and again below is harmless, because each close is guarded by a State
            ' check; the second one covers the NumRighe = 0 path.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Log lines are written as day/month/year, then " Ora:" with hour:minute without zero
            ' padding, so 9:05 is written as "9:5".
            File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub
' Any runtime error after On Error jumps here. The connection is closed before the message so the
' next call can reopen it.
errorHandler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
    End Sub

    Private Sub DataGridView4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo errorHandler
        ' Only left clicks on a non-empty grid are handled, and CurrentRow has already moved to
        ' the clicked row by the time MouseClick fires.
        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value
            ' If this assignment changes ComboBox7's text, its TextChanged handler runs
            ' caricadatifattura once, and the explicit call below then runs it again.
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value
            caricadatifattura()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
errorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Every change of ComboBox7's text, whether typed or set in code, reloads through
    ''' caricadatifattura.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged
        caricadatifattura()
    End Sub
End Class
