' Handles a sales receipt form: it saves grid lines to the database, checks whether a receipt
' already exists, switches the operation type and its related fields, and exports the built XML
' text to a folder the user picks. The radio-button handlers set the shared Operazione letter and
' the two button captions, then call VisualScontrino and VisualXML, as do the refund-field
' handlers. Button10_Click reads Operazione, TestoXML and the text boxes, validates them in a
' fixed order, writes a temporary file for ValidateXML, then exports and saves. Database methods
' share objConnection, opening it only when closed and closing it before they return. A separate
' function checks a 16-character code by weighted sums of its characters.
Partial Public Class SistemaTSRapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Operation ID shared by every row one SalvaVariazione call inserts: one more than the largest
    ''' SistemaTSGestione.ID, or 1 when that table has no rows.
    ''' </summary>
    Dim NewIDL As Integer

    ''' <summary>
    ''' Saves the current receipt lines into StoricoListaVenditeVariazione as one operation, in one
    ''' transaction. The customer lookup is done once, before the row loop; the material lookup is
    ''' done for each row.
    ''' </summary>
    Private Sub SalvaVariazione()

        Dim cmd As OleDb.OleDbCommand
        Dim CBox8 As String = ""
        Dim rdr As OleDb.OleDbDataReader
        Dim IVA As String = ""
        Dim CodiceSpesa As Integer = 0


        Dim cmdText As String = ""

        ' Opens the shared connection only when it is closed, so a caller that already opened it
        ' is not disturbed; the method closes it again at the end.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        CodiceSpesa = 0

        'Operazioni PRE-SALVATAGGIO RIGHE
        'Recupero ID

        cmdText = "SELECT max(ID) FROM SistemaTSGestione"

        cmd = New OleDb.OleDbCommand(cmdText, objConnection)
        ' An aggregate without GROUP BY always yields exactly one row, so the Read below always
        ' succeeds; on an empty table the value is DBNull. For example, a max of 41 gives NewIDL
        ' 42.
        rdr = cmd.ExecuteReader()

        'HO ESTRATTO AlmenoUNA RIGA
        rdr.Read()

        If IsDBNull(rdr(0)) Then
            NewIDL = 1
        Else
            NewIDL = rdr(0) + 1
        End If

        rdr.Close()

            ' Customer lookup by the text in TextBox20. If it finds no row or throws, the
            ' exception is swallowed and CodiceSpesa stays 0, which is then stored as IDCliente.
            Try

                cmdText = "SELECT ID FROM Anagrafica WHERE CoficeFiscale=?"

                Dim cmd38 As New OleDb.OleDbCommand(cmdText, objConnection)
                cmd38.Parameters.AddWithValue("?", TextBox20.Text)
                Dim rdr38 As OleDb.OleDbDataReader = cmd38.ExecuteReader()

                ' Only the first matching row is used when several share the same value.
                If rdr38.Read() Then CodiceSpesa = rdr38(0)

                rdr38.Close()

            Catch ex As Exception

            End Try

            ' One INSERT per grid row. Column 1 is the description, 2 the quantity, 3 the unit
            ' price, 4 the expense type and 5 the goods ID. If an insert fails, none is kept.
            Dim tr As OleDb.OleDbTransaction = objConnection.BeginTransaction()
            Try
            For i As Integer = 0 To DataGridView2.Rows.Count - 1
                ' If no Materiale row matches the row's goods, CBox8 and IVA stay "".
                CBox8 = ""
                IVA = ""
                ' The command must carry tr: OleDb refuses to execute a command on a connection
                ' with a pending local transaction unless the command is enlisted in it.
                Dim cmd38 As New OleDb.OleDbCommand("SELECT CodInterno,IVAConsigliata FROM Materiale WHERE Merce=?", objConnection, tr)
                cmd38.Parameters.AddWithValue("?", Convert.ToString(Me.DataGridView2.Item(5, i).Value))
                Dim rdr38 As OleDb.OleDbDataReader = cmd38.ExecuteReader()
                If rdr38.Read() Then
                    CBox8 = rdr38(0)
                    IVA = rdr38(1)
                End If
                rdr38.Close()

                cmdText = "INSERT INTO StoricoListaVenditeVariazione (IDOperazione,IDMerce,Descrizione,"
                cmdText += "Qta,PrezzoUnitario,CodiceInterno,"
                cmdText += "CH,IVA,DataLista,ModPag,"
                cmdText += "NumScontrino,IDCliente,TesseraSanitaria,TipoSpesa,NumeroCassa) VALUES "

                cmdText += "(?,?,?,"
                cmdText += "?,?,"
                cmdText += "?,"
                Dim data As String
                ' Date text is the first ten characters of the date's default string form, so its
                ' layout follows the current culture's short date format.
                data = Me.DateTimePicker1.Value.Date.ToString.Substring(0, 10)
            ' CH is fixed to 'S' and ModPag to 'Contanti' as literals, so only 13 placeholders
            ' remain; OleDb binds "?" by position, so the AddWithValue calls below must stay in
            ' exactly this column order.
            cmdText += "'S',?,?,'Contanti',"
            cmdText += "?,?,?,?,?)"
                cmd = New OleDb.OleDbCommand(cmdText, objConnection, tr)
                cmd.Parameters.AddWithValue("?", NewIDL)
                cmd.Parameters.AddWithValue("?", Convert.ToString(Me.DataGridView2.Item(5, i).Value))
                cmd.Parameters.AddWithValue("?", Me.DataGridView2.Item(1, i).Value.ToString())
                ' Quantity is passed as the raw cell value with its own type, while the other grid
                ' cells are converted to strings first.
                cmd.Parameters.AddWithValue("?", Me.DataGridView2.Item(2, i).Value)
                cmd.Parameters.AddWithValue("?", Convert.ToString(Me.DataGridView2.Item(3, i).Value))
                cmd.Parameters.AddWithValue("?", CBox8)
                cmd.Parameters.AddWithValue("?", IVA)
                cmd.Parameters.AddWithValue("?", data)
                cmd.Parameters.AddWithValue("?", Me.TextBox23.Text)
                cmd.Parameters.AddWithValue("?", CodiceSpesa)
                cmd.Parameters.AddWithValue("?", Me.TextBox20.Text)
                cmd.Parameters.AddWithValue("?", Convert.ToString(Me.DataGridView2.Item(4, i).Value))
                cmd.Parameters.AddWithValue("?", Me.TextBox21.Text)
                Dim RIS As OleDb.OleDbDataAdapter
                RIS = cmd.ExecuteScalar()
            Next
            tr.Commit()
            Catch
                tr.Rollback()
                objConnection.Close()
                Throw
            End Try

        ' Reached only after a successful commit, since the failure path rethrows.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Returns True when StoricoListaVendite already has at least one row with the receipt number
    ''' in TextBox23, the date in DateTimePicker1 and the register number in TextBox21. It opens and
    ''' closes the shared connection itself.
    ''' </summary>
    Function GiàEmesso() As Boolean

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim cmdText As String
        Dim cmd As OleDb.OleDbCommand
        Dim rdr As OleDb.OleDbDataReader

        ' Built as month/day/year because an Access #...# date literal is read in that order
        ' whatever the machine's culture is. For example, day 5 of month 3 becomes "3/5/" followed
        ' by the year.
        Dim DataInput As String = DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year
        ' Values are put straight into the SQL text, with each single quote doubled so a quote
        ' typed in a box cannot end the string literal early.
        cmdText = "SELECT Count(*) FROM StoricoListaVendite WHERE NumScontrino='" &
                                         Me.TextBox23.Text.Replace("'", "''") & "' AND DataLista=#" & DataInput & "# AND NumeroCassa='" + Me.TextBox21.Text.Replace("'", "''") + "'"


        cmd = New OleDb.OleDbCommand(cmdText, objConnection)
        rdr = cmd.ExecuteReader()

        'HO ESTRATTO AlmenoUNA RIGA
        rdr.Read()

        Dim RISULTATO As Integer
        ' Count(*) always returns one row, so the value is read without checking Read's result.
        RISULTATO = rdr(0)

        rdr.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If RISULTATO > 0 Then
            'è già Presente
            Return True
        End If

        'Non è presente
        Return False

    End Function

    ''' <summary>
    ''' CheckedChanged fires both for the button being checked and for the one being unchecked, so
    ''' switching options runs the refresh calls from both handlers.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged

        If RadioButton1.Checked = True Then
            Operazione = "I"
            ' Chr(13) & Chr(10) puts each part of the caption on its own line of the button.
            Button5.Text = "(INVIO DIRETTO)" & Chr(13) & Chr(10) & "SALVA SCONTRINO VENDITA E" & Chr(13) & Chr(10) & "INVIA COME PRIMO INSERIMENTO"
            Button10.Text = "(INVIO TRAMITE DELEGATO)" & Chr(13) & Chr(10) & "SALVA SCONTRINO VENDITA E" & Chr(13) & Chr(10) & "ESPORTA FILE <XML> PER DELEGATO"
        End If

        ' Called after Operazione and the captions are set, and also when the button is unchecked.
        Call VisualScontrino()
        Call VisualXML()

    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked = True Then
            Operazione = "C"
            Button5.Text = "(INVIO DIRETTO)" & Chr(13) & Chr(10) & "SALVA OPERAZIONE" & Chr(13) & Chr(10) & "INVIA COME CANCELLAZIONE"
            Button10.Text = "(INVIO TRAMITE DELEGATO)" & Chr(13) & Chr(10) & "SALVA OPERAZIONE" & Chr(13) & Chr(10) & "ESPORTA FILE <XML> PER DELEGATO"
        End If
        Call VisualScontrino()
        Call VisualXML()
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            Operazione = "V"
            Button5.Text = "(INVIO DIRETTO)" & Chr(13) & Chr(10) & "SALVA OPERAZIONE" & Chr(13) & Chr(10) & "INVIA COME VARIAZIONE"
            Button10.Text = "(INVIO TRAMITE DELEGATO)" & Chr(13) & Chr(10) & "SALVA OPERAZIONE" & Chr(13) & Chr(10) & "ESPORTA FILE <XML> PER DELEGATO"
        End If
        Call VisualScontrino()
        Call VisualXML()
    End Sub

    ''' <summary>
    ''' Besides setting "R", shows the refund document fields and prefills TextBox13 with PivaP. The
    ''' Else branch hides them again when another option takes the check, because this handler also
    ''' fires on uncheck.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked = True Then
            Operazione = "R"
            Button5.Text = "(INVIO DIRETTO)" & Chr(13) & Chr(10) & "SALVA OPERAZIONE" & Chr(13) & Chr(10) & "INVIA COME RIMBORSO"
            Button10.Text = "(INVIO TRAMITE DELEGATO)" & Chr(13) & Chr(10) & "SALVA OPERAZIONE" & Chr(13) & Chr(10) & "ESPORTA FILE <XML> PER DELEGATO"
            TextBox13.Text = PivaP
            DateTimePicker2.Visible = True
            TextBox9.Visible = True
            TextBox11.Visible = True
            Label9.Visible = True
            Label8.Visible = True
            Label10.Visible = True
            Label11.Visible = True
            Label12.Visible = True
            TextBox13.Visible = True
        Else
            DateTimePicker2.Visible = False
            TextBox9.Visible = False
            TextBox11.Visible = False
            Label9.Visible = False
            Label8.Visible = False
            Label10.Visible = False
            Label11.Visible = False
            Label12.Visible = False
            TextBox13.Visible = False
        End If
        Call VisualScontrino()
        Call VisualXML()
    End Sub

    Private Sub DateTimePicker2_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        Call VisualScontrino()
        Call VisualXML()
    End Sub

    Private Sub TextBox9_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox9.TextChanged
        ' Any non-numeric content clears the whole box, not just the last key. For example, "12a"
        ' becomes "". Clearing raises TextChanged again; that nested run finds "" still not
        ' numeric, sets the same value without raising another event, and refreshes once more.
        If Not IsNumeric(TextBox9.Text) Then
            TextBox9.Text = ""
        End If
        Call VisualScontrino()
        Call VisualXML()
    End Sub

    Private Sub TextBox11_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox11.TextChanged
        Call VisualScontrino()
        Call VisualXML()
    End Sub


    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        ' Runs before the checks, so it happens even when a check below stops the click.
        Call VisualXML()
        ' The checks run in order, and the first failure shows a message and stops: empty grid,
        ' then TextBox20, TextBox23 and TextBox21.
        If Me.DataGridView2.RowCount = 0 Then
            MsgBox("Impossibile procedere. Lo scontrino è vuoto!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If Me.TextBox20.Text = "" Then

            MsgBox("Impossibile procedere. Nessuna Tessera Sanitaria Inserita!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If Me.TextBox23.Text = "" Then
            MsgBox("Impossibile procedere. Inserire il Numero dello Scontrino!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If Me.TextBox21.Text = "" Then
            MsgBox("Impossibile procedere. Inserire il Numero della Cassa!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Refund-only checks: TextBox9, TextBox11 and TextBox13 must all be filled, TextBox13 must
        ' be exactly 11 characters, and a value different from PivaP needs an explicit Yes to go
        ' on.
        If Operazione = "R" Then
            If Me.TextBox9.Text = "" Or Me.TextBox11.Text = "" Or Me.TextBox13.Text = "" Then
                MsgBox("Impossibile procedere. Inserire i dati del documento da Rimborsare!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If Not Me.TextBox13.Text.Length = 11 Then
                MsgBox("Impossibile procedere. Il valore della P.Iva del Documento da Rimborsare non è valido!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If Not Me.TextBox13.Text = PivaP Then
                If MsgBox("Attenzione! La P.Iva del Documento da Rimborsare è differente dalla P.Iva del Documento che si vuole Salvare ed Esportare!" & Chr(13) & Chr(10) & "Procedere ugualmente?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If
        End If

        ' The file is deleted first because AppendAllText would otherwise add TestoXML after the
        ' contents of an earlier run.
        Dim filename As String = System.Windows.Forms.Application.StartupPath & "\tempXML.xml"
        If System.IO.File.Exists(filename) = True Then
            System.IO.File.Delete(filename)
        End If
        System.IO.File.AppendAllText(filename, TestoXML)

        ' Validation reads the written file, so the export below goes ahead only when ValidateXML
        ' returns True for it.
        If Not ValidateXML(filename) Then
            MsgBox("File XML non conforme, controllare i dati inseriti!", MsgBoxStyle.Critical)
            Exit Sub
        End If


        ' When the main form's DEMO box holds "1", nothing is exported or saved and the form is
        ' not reset.
        If Standard.Principale.TextBoxDEMO.Text = "1" Then
            MsgBox("Nella Versione DEMO non è consentito Procedere all'esportazione.", MsgBoxStyle.Information)
        Else
            ' Set before the dialog and restored below; in the DEMO branch the restore just sets
            ' the default cursor that was already there.
            Me.Cursor = Cursors.WaitCursor
            ' A cancelled dialog or an empty path skips the export and the saves, but the form is
            ' still reset below.
            If Me.FolderBrowserDialog1.ShowDialog() = DialogResult.OK AndAlso Not Me.FolderBrowserDialog1.SelectedPath = "" Then
                ' File name is TextBox20_Operazione_TextBox23_TextBox21_date.xml, with "/" in the
                ' date replaced by "-" because "/" cannot appear in a file name. For example, a
                ' card "X", operation "I", receipt "15" and register "2" give "X_I_15_2_" followed
                ' by the date.
                System.IO.File.WriteAllText(Me.FolderBrowserDialog1.SelectedPath & "\" & Me.TextBox20.Text & "_" & Operazione & "_" & Me.TextBox23.Text & "_" & Me.TextBox21.Text & "_" & Me.DateTimePicker1.Value.ToString.Substring(0, 10).Replace("/", "-") & ".xml", TestoXML)
                ' Only a first insertion ("I") also calls SalvaVendita; every operation type is
                ' passed to SalvaOperazione with 99.
                If Operazione = "I" Then
                    Call SalvaVendita()
                End If
                Call SalvaOperazione(99)
                MsgBox("File Esportato.", MsgBoxStyle.Information)
            End If
            Call Resetstart()
        End If

        Me.Cursor = Cursors.Default


    End Sub
    ''' <summary>
    ''' Checks a 16-character uppercase code and returns True or False, typed as Object because no
    ''' return type is declared. Characters at zero-based odd positions 1 to 13 are weighted by one
    ''' table and those at even positions 0 to 14 by another. The remainder of the total divided by
    ''' 26 picks a letter (0 is A, 1 is B and so on up to 25 is Z), which must equal the character
    ''' at position 15. A string shorter than 16 characters throws IndexOutOfRangeException.
    ''' Lowercase or other characters match no Case and add nothing.
    ''' </summary>
    Public Function controlloCODFISC(ByVal stringa As String)
        Dim somma As Integer = 0
        Dim sommax As Integer = 0
        Dim somma1 As Integer = 0
        Dim ris As Integer = 0
        Dim c As Integer
        ' Odd positions: digits 0 to 9 and letters A to J add 0 to 9, and K to Z add 10 to 25.
        For c = 1 To 13 Step 2
            Select Case stringa(c)
                Case "0"
                    somma = somma + 0
                Case "1"
                    somma = somma + 1
                Case "2"
                    somma = somma + 2
                Case "3"
                    somma = somma + 3
                Case "4"
                    somma = somma + 4
                Case "5"
                    somma = somma + 5
                Case "6"
                    somma = somma + 6
                Case "7"
                    somma = somma + 7
                Case "8"
                    somma = somma + 8
                Case "9"
                    somma = somma + 9

                Case "A"
                    somma = somma + 0
                Case "B"
                    somma = somma + 1
                Case "C"
                    somma = somma + 2
                Case "D"
                    somma = somma + 3
                Case "E"
                    somma = somma + 4
                Case "F"
                    somma = somma + 5
                Case "G"
                    somma = somma + 6
                Case "H"
                    somma = somma + 7
                Case "I"
                    somma = somma + 8
                Case "J"
                    somma = somma + 9

                Case "K"
                    somma = somma + 10
                Case "L"
                    somma = somma + 11
                Case "M"
                    somma = somma + 12
                Case "N"
                    somma = somma + 13
                Case "O"
                    somma = somma + 14
                Case "P"
                    somma = somma + 15
                Case "Q"
                    somma = somma + 16
                Case "R"
                    somma = somma + 17
                Case "S"
                    somma = somma + 18
                Case "T"
                    somma = somma + 19
                Case "U"
                    somma = somma + 20
                Case "V"
                    somma = somma + 21
                Case "W"
                    somma = somma + 22
                Case "X"
                    somma = somma + 23
                Case "Y"
                    somma = somma + 24
                Case "Z"
                    somma = somma + 25

            End Select
        Next

        ' Even positions use a separate weight table, where a digit and the letter in the same
        ' place of A to J get the same weight.
        For c = 0 To 14 Step 2
            Select Case stringa(c)
                Case "0"
                    sommax = sommax + 1
                Case "1"
                    sommax = sommax + 0
                Case "2"
                    sommax = sommax + 5
                Case "3"
                    sommax = sommax + 7
                Case "4"
                    sommax = sommax + 9
                Case "5"
                    sommax = sommax + 13
                Case "6"
                    sommax = sommax + 15
                Case "7"
                    sommax = sommax + 17
                Case "8"
                    sommax = sommax + 19
                Case "9"
                    sommax = sommax + 21

                Case "A"
                    sommax = sommax + 1
                Case "B"
                    sommax = sommax + 0
                Case "C"
                    sommax = sommax + 5
                Case "D"
                    sommax = sommax + 7
                Case "E"
                    sommax = sommax + 9
                Case "F"
                    sommax = sommax + 13
                Case "G"
                    sommax = sommax + 15
                Case "H"
                    sommax = sommax + 17
                Case "I"
                    sommax = sommax + 19
                Case "J"
                    sommax = sommax + 21

                Case "K"
                    sommax = sommax + 2
                Case "L"
                    sommax = sommax + 4
                Case "M"
                    sommax = sommax + 18
                Case "N"
                    sommax = sommax + 20
                Case "O"
                    sommax = sommax + 11
                Case "P"
                    sommax = sommax + 3
                Case "Q"
                    sommax = sommax + 6
                Case "R"
                    sommax = sommax + 8
                Case "S"
                    sommax = sommax + 12
                Case "T"
                    sommax = sommax + 14
                Case "U"
                    sommax = sommax + 16
                Case "V"
                    sommax = sommax + 10
                Case "W"
                    sommax = sommax + 22
                Case "X"
                    sommax = sommax + 25
                Case "Y"
                    sommax = sommax + 24
                Case "Z"
                    sommax = sommax + 23

            End Select
        Next

        somma1 = somma + sommax
        ' DivRem stores the remainder in ris. The sums are never negative, so ris falls in 0 to
        ' 25. For example, a total of 27 gives 1, so position 15 must be "B".
        Math.DivRem(somma1, 26, ris)
        Select Case ris
            Case 0
                If stringa(15) = "A" Then
                    Return True
                End If

                Return False
            Case 1
                If stringa(15) = "B" Then
                    Return True
                End If

                Return False
            Case 2
                If stringa(15) = "C" Then
                    Return True
                End If

                Return False
            Case 3
                If stringa(15) = "D" Then
                    Return True
                End If

                Return False
            Case 4
                If stringa(15) = "E" Then
                    Return True
                End If

                Return False
            Case 5
                If stringa(15) = "F" Then
                    Return True
                End If

                Return False
            Case 6
                If stringa(15) = "G" Then
                    Return True
                End If

                Return False
            Case 7
                If stringa(15) = "H" Then
                    Return True
                End If

                Return False
            Case 8
                If stringa(15) = "I" Then
                    Return True
                End If

                Return False
            Case 9
                If stringa(15) = "J" Then
                    Return True
                End If

                Return False
            Case 10
                If stringa(15) = "K" Then
                    Return True
                End If

                Return False
            Case 11
                If stringa(15) = "L" Then
                    Return True
                End If

                Return False
            Case 12
                If stringa(15) = "M" Then
                    Return True
                End If

                Return False
            Case 13
                If stringa(15) = "N" Then
                    Return True
                End If

                Return False
            Case 14
                If stringa(15) = "O" Then
                    Return True
                End If

                Return False
            Case 15
                If stringa(15) = "P" Then
                    Return True
                End If

                Return False
            Case 16
                If stringa(15) = "Q" Then
                    Return True
                End If

                Return False
            Case 17
                If stringa(15) = "R" Then
                    Return True
                End If

                Return False
            Case 18
                If stringa(15) = "S" Then
                    Return True
                End If


                Return False
            Case 19
                If stringa(15) = "T" Then
                    Return True
                End If

                Return False
            Case 20
                If stringa(15) = "U" Then
                    Return True
                End If

                Return False
            Case 21
                If stringa(15) = "V" Then
                    Return True
                End If


                Return False
            Case 22
                If stringa(15) = "W" Then
                    Return True
                End If


                Return False
            Case 23
                If stringa(15) = "X" Then
                    Return True
                End If


                Return False
            Case 24
                If stringa(15) = "Y" Then
                    Return True
                End If

                Return False
            Case 25
                If stringa(15) = "Z" Then
                    Return True
                End If


                Return False
            Case Else
                Return False

        End Select


    End Function

    Private Sub TextBox20_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        ' Character code 13 is the Enter key, so pressing Enter in TextBox20 calls
        ' InserisciTesseraSanitaria.
        If Asc(e.KeyChar) = 13 Then
            InserisciTesseraSanitaria()
        End If
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged

    End Sub

End Class
