' Lists every quote in DataGridView4 and, on a row click, loads that quote's details through
' caricadatifattura. riempiGRIGLIAfatture reads Preventivi on objConnectionbis and keeps that
' reader open for the whole loop. Meanwhile it runs per-row lookups and inserts on objConnection.
' For each quote it makes sure a ClientePreventivo row and an IntestazionePreventivi row exist,
' inserting defaults when either is missing, and then shows the client's name. Both connections
' are shared with the rest of the class and are closed at the end of the method or in its error
' handler.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the grid from a row count taken first. The grid is pre-sized to that count and then
    ''' filled cell by cell, so the count and the ordered select below must see the same rows.
    ''' </summary>
    Private Sub riempiGRIGLIAfatture()
        On Error GoTo errGdv1
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sGetQueryCount As Object
        Dim cmdGetQueryCount As MySqlCommand
        Dim TotNumRec As Integer
        Dim bdrCounter As MySqlDataReader
        sGetQueryCount = "SELECT Count(*) FROM Preventivi"
        cmdGetQueryCount = New MySqlCommand(sGetQueryCount, objConnection)
        bdrCounter = cmdGetQueryCount.ExecuteReader
        bdrCounter.Read()
        TotNumRec = bdrCounter.Item(0)
        bdrCounter.Close()
        If TotNumRec <> 0 Then
            ' Rows.Add with an integer appends that many empty rows in one call; the loop then
            ' writes into them by index starting at 0.
            DataGridView4.Rows.Add(TotNumRec)
            Dim bdr As MySqlDataReader
            ' A second connection is needed because bdr stays open across the loop, and MySQL
            ' Connector allows only one open reader per connection; the per-row queries therefore
            ' all go through objConnection.
            If objConnectionbis.State = ConnectionState.Closed Then
                objConnectionbis.Open()
            End If
            sGetQueryCount = "SELECT * FROM Preventivi ORDER BY Anno,Numero"
            Dim cmd As MySqlCommand
            cmd = New MySqlCommand(sGetQueryCount, objConnectionbis)
            bdr = cmd.ExecuteReader()
            Dim indice As Integer = 0
            Dim nomefile As String
            Dim ciffatt As String
            Dim IndeF As String
            Dim NRif As String
            Dim CAPf As String
            Dim Cittaf As String
            Dim provf As String
            Dim Stf As String
            Dim Pivaf As String
            Dim CFf As String
            Dim Regf As String
            Dim Logof As String
            ' Runs exactly TotNumRec times, one Read per grid row.
            For indice = 0 To TotNumRec - 1
                bdr.Read()
                ' Grid cells 0 to 3 take reader columns 4 down to 1; column 0 is used only as the
                ' @Fattura key for the related tables.
                DataGridView4.Rows(indice).Cells(0).Value = bdr.Item(4).ToString 'Messo Qui Reale
                DataGridView4.Rows(indice).Cells(1).Value = bdr.Item(3).ToString
                DataGridView4.Rows(indice).Cells(2).Value = bdr.Item(2).ToString
                DataGridView4.Rows(indice).Cells(3).Value = bdr.Item(1).ToString
                sGetQueryCount = "SELECT count(*) FROM ClientePreventivo WHERE Fattura=@Fattura"
                Dim cmdSMS As MySqlCommand
                cmdSMS = New MySqlCommand(sGetQueryCount, objConnection)
                cmdSMS.Parameters.AddWithValue("@Fattura", bdr.Item(0))
                Dim bdrPiva As MySqlDataReader
                bdrPiva = cmdSMS.ExecuteReader
                bdrPiva.Read()
                Dim FattInt As Integer = bdrPiva.Item(0)
                bdrPiva.Close()
                ' A missing client gets a placeholder row with Intestazione 'R'. For example, a
                ' quote with no client row ends up showing 'Dati non corretti' in cell 4, because
                ' the 'R' flag sends the display code below to column 1.
                If FattInt <= 0 Then
                    sGetQueryCount = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (@Fattura,'Dati non corretti','Dati non corretti','Dati non corretti','','','','','','','','','R')"
                    Dim cmdx As MySqlCommand
                    cmdx = New MySqlCommand(sGetQueryCount, objConnection)
                    cmdx.Parameters.AddWithValue("@Fattura", bdr.Item(0))
                    Dim bdrx As MySqlDataAdapter
                    bdrx = cmdx.ExecuteScalar
                End If

                sGetQueryCount = "SELECT count(*) FROM IntestazionePreventivi WHERE Fattura=@Fattura"
                Dim cmdL As MySqlCommand
                cmdL = New MySqlCommand(sGetQueryCount, objConnection)
                cmdL.Parameters.AddWithValue("@Fattura", bdr.Item(0))
                Dim bdrL As MySqlDataReader
                bdrL = cmdL.ExecuteReader
                bdrL.Read()
                Dim LogoInt As Integer = bdrL.Item(0)
                bdrL.Close()

                ' A missing header row is built from Datipreventivi only when that table holds
                ' exactly one row; with zero or several rows a header with all fields empty is
                ' inserted instead.
                If LogoInt <= 0 Then
                    sGetQueryCount = "SELECT count(*) FROM Datipreventivi"
                    Dim cmdC As MySqlCommand
                    cmdC = New MySqlCommand(sGetQueryCount, objConnection)
                    Dim bdrC As MySqlDataReader
                    bdrC = cmdC.ExecuteReader
                    bdrC.Read()
                    Dim contRagSoc As Object = bdrC.Item(0)
                    bdrC.Close()
                    If contRagSoc = 1 Then
                        sGetQueryCount = "SELECT * FROM Datipreventivi"
                        Dim cmdC1 As MySqlCommand
                        cmdC1 = New MySqlCommand(sGetQueryCount, objConnection)
                        Dim bdrC1 As MySqlDataReader
                        bdrC1 = cmdC1.ExecuteReader
                        bdrC1.Read()
                        ' Ten fields are copied by position from the single Datipreventivi row and
                        ' bound below as parameters of the new header row.
                        nomefile = bdrC1.Item(1).ToString
                        Cittaf = bdrC1.Item(2).ToString
                        IndeF = bdrC1.Item(3).ToString
                        ciffatt = bdrC1.Item(4).ToString
                        provf = bdrC1.Item(5).ToString
                        NRif = bdrC1.Item(6).ToString
                        CAPf = bdrC1.Item(7).ToString
                        Stf = bdrC1.Item(8).ToString
                        Pivaf = bdrC1.Item(9).ToString
                        CFf = bdrC1.Item(10).ToString
                        bdrC1.Close()
                        sGetQueryCount = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (@Fattura,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
                        Dim cmdp As MySqlCommand
                        cmdp = New MySqlCommand(sGetQueryCount, objConnection)
                        cmdp.Parameters.AddWithValue("@Fattura", bdr.Item(0))
                        cmdp.Parameters.AddWithValue("@Nome", nomefile)
                        cmdp.Parameters.AddWithValue("@Via", Cittaf)
                        cmdp.Parameters.AddWithValue("@N", IndeF)
                        cmdp.Parameters.AddWithValue("@CAP", ciffatt)
                        cmdp.Parameters.AddWithValue("@Citta", provf)
                        cmdp.Parameters.AddWithValue("@Stato", NRif)
                        cmdp.Parameters.AddWithValue("@Piva", CAPf)
                        cmdp.Parameters.AddWithValue("@CF", Stf)
                        cmdp.Parameters.AddWithValue("@Reg", Pivaf)
                        cmdp.Parameters.AddWithValue("@Logo", CFf)
                        Dim bdrp As MySqlDataAdapter
                        bdrp = cmdp.ExecuteScalar
                    Else
                        sGetQueryCount = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (@Fattura,'','','','','','','','','','')"
                        Dim cmdp As MySqlCommand
                        cmdp = New MySqlCommand(sGetQueryCount, objConnection)
                        cmdp.Parameters.AddWithValue("@Fattura", bdr.Item(0))
                        Dim bdrp As MySqlDataAdapter
                        bdrp = cmdp.ExecuteScalar
                    End If
                End If

                ' The insert above guarantees a client row now exists, so this Read has a row to
                ' return.
                sGetQueryCount = "SELECT * FROM ClientePreventivo WHERE Fattura = @Fattura"
                Dim cmd1 As MySqlCommand
                cmd1 = New MySqlCommand(sGetQueryCount, objConnection)
                cmd1.Parameters.AddWithValue("@Fattura", bdr.Item(0))
                Dim bdrLUNA As MySqlDataReader
                bdrLUNA = cmd1.ExecuteReader
                bdrLUNA.Read()
                ' Column 12 equal to "R", or both columns 2 and 3 empty, shows column 1 alone;
                ' otherwise columns 2 and 3 are joined with a space, so "A" and "B" display as "A
                ' B".
                If bdrLUNA.Item(12) = "R" Or (bdrLUNA.Item(2).ToString = "" And bdrLUNA.Item(3).ToString = "") Then
                    DataGridView4.Rows(indice).Cells(4).Value = bdrLUNA.Item(1).ToString
                Else
                    DataGridView4.Rows(indice).Cells(4).Value = bdrLUNA.Item(2).ToString & " " & bdrLUNA.Item(3).ToString
                End If

                bdrLUNA.Close()

            Next
            ' The outer reader must be closed before objConnectionbis can be reused elsewhere.
            bdr.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If
        End If
        ' This close covers the path where TotNumRec is 0 and the loop block was skipped.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errGdv1:
        ' Err.Number is non-zero only when a failure jumped to the label; a normal run falls
        ' through here with 0 and skips the block.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim appLog As String = Application.StartupPath & "\Error.log"
            ' Date and time parts are written without padding, so 9:05 is logged as "Ora:9:5".
            File.AppendAllText(appLog, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            ' Closing each connection also closes any reader still open on it.
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            If objConnectionbis.State <> ConnectionState.Closed Then
                objConnectionbis.Close()
            End If
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Copies the clicked row's key fields into the combo boxes and then loads the quote's data.
    ''' </summary>
    Private Sub DataGridView4_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo errGdv2
        ' Acts only on left clicks on a non-empty grid; CurrentRow is the row the click made
        ' current.
        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value
            ' Setting ComboBox7.Text already raises TextChanged, which calls caricadatifattura, so
            ' when the text actually changes the data is loaded twice.
            caricadatifattura()
        End If

errGdv2:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim appLog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(appLog, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Any change to ComboBox7's text, typed or set in code, reloads the quote data.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged
        caricadatifattura()
    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

End Class
