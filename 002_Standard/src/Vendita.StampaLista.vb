' Records stock movements and sales in the local OleDb database and in a shared MySQL table, and
' prints the items in DataGridView1 as a paged report with a preview. movimento2 takes the grid's
' current row and writes a movement plus a log entry through objConnection. sincronizza adjusts
' the remote quantity for the barcode in TextBox1, the store name, and the table chosen by IDRete.
' Printing starts in Button15_Click, which sets the row and page counts; PrintDocument2_PrintPage
' is then called once per page and moves through the grid using fields shared between calls. The
' database routines open their connection on entry and close it before returning.
Imports System.Data.OleDb
Imports System.IO
Imports System.Globalization
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Partial Public Class Vendita
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PrintDocument2 is declared WithEvents so that PrintDocument2_PrintPage, bound through
    ''' Handles, runs for each page the preview or the printer requests.
    ''' </summary>
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog

    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from the MySQL host,
    ''' database, user and password in Principale. Later edits in Principale do not reach this
    ''' connection.
    ''' </summary>
    Dim objConnection3 As New MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' IDRete selects the remote table, named "TAB" followed by its value, and NomeLocale filters
    ''' that table's rows. Both values are read only at construction.
    ''' </summary>
    Dim IDRete As String = Principale.TextBoxROL.Text, NomeLocale As String = Principale.TextBoxLocal.Text
    ''' <summary>
    ''' Records a movement for the grid's current row in Movimenti, then logs a readable description
    ''' in Operazioni. A current row is required; without one, reading its Index raises an error
    ''' that goes to the handler.
    ''' </summary>
    Private Sub movimento2()
        'Trattazione errore
        On Error GoTo 62000
        Dim cmd, cmd2, cmd7 As OleDbCommand
        Dim sqlQuery, testoq As String
        Dim codBarOrig, qtOrig As String
        Dim dr As OleDbDataReader
        Dim da As OleDbDataAdapter
        Dim DataGridView1rigacorrente As Integer

        Dim ID1CHIAVE2 As Integer

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()
        End If
        '''''''''''''''''''''''
        DataGridView1rigacorrente = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value
        ''''''''''''''''
        '''''ID(chiave) magazzino: LOCALE PRINCIPALE#############################
        sqlQuery = "SELECT ID FROM Magazzino"

        ' Only the first row returned is read, and its key fills both Magazzino1 and Magazzino2.
        ' If Magazzino is empty, Read returns False and dr.Item throws, sending control to the
        ' handler.
        cmd = New OleDbCommand(sqlQuery, objConnection)

        dr = cmd.ExecuteReader()
        dr.Read()


        ID1CHIAVE2 = CType(dr.Item(0), Integer)

        dr.Close()
        '##############################################
        'INSERISCO DATA DA DB IN VARIABILE PER SQL  C/O #########################
        Dim d As Date
        ' d is today's date with no time part; it fills Data and is repeated in the log text.
        d = DateAndTime.Today
        d = d.Date
        '##################################

        ''INSERISCO IL MOVIMENTO

        sqlQuery = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (?,?,'CARICO',?,?,?)"
        cmd2 = New OleDbCommand(sqlQuery, objConnection)
        ' OleDb binds ? placeholders by position, so these calls must follow the order of the
        ' VALUES list; the @ names are not matched. Tipologia is the fixed literal CARICO.
        cmd2.Parameters.AddWithValue("@Merce", DataGridView1rigacorrente)
        cmd2.Parameters.AddWithValue("@Data", d)
        cmd2.Parameters.AddWithValue("@Quantita", DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value)
        cmd2.Parameters.AddWithValue("@Magazzino1", ID1CHIAVE2)
        cmd2.Parameters.AddWithValue("@Magazzino2", ID1CHIAVE2)

        da = cmd2.ExecuteScalar()


        ' The connection is closed and reopened between the two inserts. There is no shared
        ' transaction, so a failure in the second insert leaves the first in place.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        '-----------------manda operazione in tab operazioni-------------------
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The user stored in Operazioni comes from Principale.TextBox6.
        testoq = Principale.TextBox6.Text

        ' Quotes are doubled here and restored further down from the saved values, also when an
        ' insert in between fails.
        codBarOrig = TextBox1.Text
        qtOrig = TextBox13.Text
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox13.Text = TextBox13.Text.Replace("'", "''")

        ' Ora is hour and minute without zero padding, so 9:05 is written as "9:5". Testo and
        ' Utente then bind by position, in that order.
        sqlQuery = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?)"
        cmd7 = New OleDbCommand(sqlQuery, objConnection)
        cmd7.Parameters.AddWithValue("@Testo", "Movimento STORNO merce: " & DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value & "  Q.tà " & DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value & "  Data " & d & " Magazzino: " & ComboBox1.Text & " Dipendente: " & TextBox2.Text & " " & TextBox3.Text)
        cmd7.Parameters.AddWithValue("@Utente", testoq)
        da = cmd7.ExecuteScalar()

        TextBox1.Text = codBarOrig
        TextBox13.Text = qtOrig


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
62000:
        If Err.Number <> 0 Then

            ' The message is shown and the error is appended to Error.log in the application
            ' folder, with the date and time split into parts.
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            '#####SCRIVE LOG ERRORI############################
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " + CType(Err.Number, String) + " Line:" + CType(Erl(), String) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            '#############################################################
        End If
        ' codBarOrig is still Nothing when the failure happened before the boxes were saved; in
        ' that case the boxes were never changed and are left as they are.
        If codBarOrig IsNot Nothing Then
            TextBox1.Text = codBarOrig
            TextBox13.Text = qtOrig
        End If
        ' A reader left open by a failed read of Magazzino is closed before the connection.
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub


    ''' <summary>
    ''' Updates the remote quantity for the barcode in TextBox1 and store NomeLocale after selling
    ''' the amount in TextBox13. A row count picks the path: an existing row has the amount
    ''' subtracted, otherwise a new row stores the typed amount itself.
    ''' </summary>
    Private Sub sincronizza()
        ' This routine has no error handler. A failure propagates to the caller after
        ' objConnection3 is closed.
        If objConnection3.State = ConnectionState.Closed Then
            objConnection3.Open()
        End If
        Dim QUANTITAPRECDB As Double
        Dim sqlQuery As Object
        Dim cmd, cmd2 As MySql.Data.MySqlClient.MySqlCommand
        Dim dr As MySqlDataReader = Nothing
        Dim daA As MySqlDataAdapter
        Try

            sqlQuery = "SELECT count(*) FROM `TAB" & IDRete & "` WHERE `CodBar`=@CodBar AND `NomeLocale`=@NomeLocale"
            cmd = New MySqlCommand(sqlQuery, objConnection3)
            cmd.Parameters.AddWithValue("@CodBar", TextBox1.Text)
            cmd.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            dr = cmd.ExecuteReader()
            dr.Read()

            Dim i As Integer

            ' dr.Item(0) is the COUNT(*) result. Any value above zero, including duplicates of the
            ' same barcode and store, takes the update path.
            i = dr.Item(0)
            dr.Close()

            If i > 0 Then
                'qui codice se trovato
                'load qt PRECEDENTE
                sqlQuery = "SELECT Qt FROM `TAB" & IDRete & "` WHERE `CodBar`=@CodBar AND `NomeLocale`=@NomeLocale"
                cmd = New MySqlCommand(sqlQuery, objConnection3)
                cmd.Parameters.AddWithValue("@CodBar", TextBox1.Text)
                cmd.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                dr = cmd.ExecuteReader()
                dr.Read()


                ' With duplicate rows only the first Qt read is used, but the UPDATE rewrites
                ' every matching row with the same new value.
                QUANTITAPRECDB = dr.Item(0)
                dr.Close()
                ' TextBox13 must parse once commas become dots: "2,5" reads as 2.5. An empty box
                ' or "1.234,5" makes Double.Parse throw, and the error leaves through the Finally
                ' with no row written.
                Dim NEWQT As Double
                ' Subtracts the sold quantity from the stored one. The comma becomes a dot and the text
                ' is read as an invariant-culture number. For example, a stored 10 and a typed "2" give 8.
                NEWQT = QUANTITAPRECDB - Double.Parse(TextBox13.Text.Replace(",", "."), CultureInfo.InvariantCulture) * 1 'PRENDE VALORE com . da virgola chiudo con * 1 ' funziona
                '' update nuovo
                'aggiornamento memorizzazione record
                sqlQuery = "UPDATE `TAB" & IDRete & "` SET `Qt`='" & NEWQT.ToString(CultureInfo.InvariantCulture) & " ', Data='" & Date.Today.Year.ToString + "-" + Date.Today.Month.ToString + "-" + Date.Today.Day.ToString & "' WHERE `CodBar`=@CodBar AND `NomeLocale`= @NomeLocale"
                ' The new quantity enters the SQL text in invariant format, so 7.5 stays "7.5"
                ' under any Windows culture. Data is year-month-day without zero padding. CodBar
                ' and NomeLocale are matched by name by MySqlCommand.
                cmd2 = New MySqlCommand(sqlQuery, objConnection3)
                cmd2.Parameters.AddWithValue("@CodBar", TextBox1.Text)
                cmd2.Parameters.AddWithValue("@NomeLocale", NomeLocale)

                daA = cmd2.ExecuteScalar()

            Else
                '''''qui dati inseriti

                sqlQuery = "INSERT INTO `TAB" & IDRete & "` (`ID`, `Qt`, `CodBar`, `Desc`, `NomeLocale`, `Data`) VALUES " & "(NULL,'" & Double.Parse(TextBox13.Text.Replace(",", "."), CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture) & "',@CodBar,@Desc,@NomeLocale,'" & Date.Today.Year.ToString + "-" + Date.Today.Month.ToString + "-" & Date.Today.Day.ToString & "');"
                ' The stored Qt is the typed amount parsed and reformatted, so "3,0" is stored as
                ' "3". Desc comes from TextBox3.
                cmd2 = New MySqlCommand(sqlQuery, objConnection3)
                cmd2.Parameters.AddWithValue("@CodBar", TextBox1.Text)
                cmd2.Parameters.AddWithValue("@Desc", TextBox3.Text)
                cmd2.Parameters.AddWithValue("@NomeLocale", NomeLocale)

                daA = cmd2.ExecuteScalar()
            End If

        Finally
            ' The Finally runs on success and on any exception, so the reader and objConnection3
            ' are closed before an error reaches the caller.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If objConnection3.State = ConnectionState.Open Then
                objConnection3.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' When CheckBox2 is checked, focus returns to TextBox1, as it does after several other actions
    ''' on this form.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If CheckBox2.Checked Then
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sets the shared paging counts and opens a preview. NumPagine = Int(1 + rows/SRighe - 0.01).
    ''' With SRighe 20: 20 rows give Int(1.99)=1, 40 rows give 2, and 41 rows give Int(3.04)=3. The
    ''' 0.01 keeps an exact multiple from adding an empty page.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click

        ' An empty grid still yields one page, which prints no rows.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else


            NumeroRighe = DataGridView1.Rows.Count

            NumPagine = Int(1 + ((DataGridView1.Rows.Count / SRighe) - 0.01))
        End If


        ' A new dialog is created on each click and bound to the same PrintDocument2.
        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintPreviewDialog1.Document = PrintDocument2
        PrintPreviewDialog1.ShowDialog()
        If CheckBox2.Checked Then
            TextBox1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' These fields carry state between PrintPage calls: the current page, the half-open row range
    ''' [STARTC, ENDC), and the number of rows drawn. A new job needs them at 1, 0, 0 and 0; the
    ''' last page sets them back.
    ''' </summary>
    Private NumeroRighe As Integer
    Private NumPagParziale As Integer = 1
    Private STARTC, ENDC, NumPagine, RIGHEfatte As Integer
    ''' <summary>
    ''' SRighe is the number of grid rows per page. It has no declared type, so it is an Object
    ''' holding 20.
    ''' </summary>
    Private SRighe = 20 'di quanti decrementi (righe) in basso alla volta
    ''' <summary>
    ''' Runs once per page. It draws that page's grid rows, then either requests another page or
    ''' resets the shared state for the next job.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage

        Dim NumeroElem, k As Integer
        'Trattazione errore

        On Error GoTo 65000

        Dim testostampanome As String

        Dim cmdx As System.Data.OleDb.OleDbCommand

        cmdx = New System.Data.OleDb.OleDbCommand()

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()
        End If

        cmdx.Connection = objConnection

        k = 0

        Dim fontRK As New Font("Arial", 8)
        Dim fontZG As New Font("Arial", 9, FontStyle.Bold)
        Dim fontRT As New Font("Arial", 8)
        Dim fontRKx As New Font("Arial", 10, FontStyle.Bold)

        Dim myobj As Object
        myobj = 18
        testostampanome = (NumPagParziale & "/" & NumPagine)

        ' Each page starts where the previous one ended. With 45 rows and 3 pages, page 1 covers
        ' rows 0-19 and page 2 covers 20-39; the last page takes ENDC straight to NumeroRighe,
        ' covering 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + SRighe
        End If


        For k = STARTC To ENDC - 1
            ' This is the same as RIGHEfatte < NumeroRighe, so no row is drawn once all have been
            ' printed.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                testostampanome = "Prodotto:" & DataGridView1.Rows(k).Cells(1).Value
                ' The y position subtracts earlier pages' rows, so each page starts at 100 and
                ' steps 25 per row; row 20 on page 2 gives 100 + 500 - 500 = 100. The literal 20
                ' agrees with SRighe only while SRighe stays 20.
                e.Graphics.DrawString(testostampanome, fontRK, Brushes.Black, 100, 100 + (k * 25) - ((NumPagParziale - 1) * 20 * 25))
                testostampanome = "Qt.à:" & DataGridView1.Rows(k).Cells(2).Value
                e.Graphics.DrawString(testostampanome, fontRK, Brushes.Black, 450, 100 + (k * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Costo is the unit value in cell 3 times the quantity in cell 2, rounded to two
                ' decimals; for example, 1.333 times 3 prints as 4.
                testostampanome = "Costo:" & Math.Round(DataGridView1.Rows(k).Cells(3).Value * DataGridView1.Rows(k).Cells(2).Value, 2)
                e.Graphics.DrawString(testostampanome, fontRK, Brushes.Black, 550, 100 + (k * 25) - ((NumPagParziale - 1) * 20 * 25))

                RIGHEfatte = k + 1
            End If
        Next k

        If NumPagParziale >= NumPagine Then
            Dim tot As Double
            tot = 0

            Dim sumy As Double
            sumy = 0

            NumeroElem = 0


            Dim myArr1 As String
            myArr1 = ""
            Dim n As Integer
            n = 0

            ' HasMorePages False ends the job. The state is reset and the page count recomputed
            ' from the current grid, so printing again from the preview starts at the first row.
            e.HasMorePages = False

            'INIZIALIZZO
            STARTC = 0
            ENDC = 0

            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / SRighe) - 0.01))
            RIGHEfatte = 0
        Else
            ' HasMorePages True makes the print system call this handler again for the next page.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Fonts are created and released on each page.
        fontRK.Dispose()
        fontZG.Dispose()
        fontRT.Dispose()
        fontRKx.Dispose()
        Exit Sub
65000:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            '#####SCRIVE LOG ERRORI############################
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " + CType(Err.Number, String) + " Line:" + CType(Erl(), String) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            '#############################################################
        End If
        If fontRK IsNot Nothing Then fontRK.Dispose()
        If fontZG IsNot Nothing Then fontZG.Dispose()
        If fontRT IsNot Nothing Then fontRT.Dispose()
        If fontRKx IsNot Nothing Then fontRKx.Dispose()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub


    ''' <summary>
    ''' Clears the barcode, copies the ComboBox5 choice into TextBox2, selects RadioButton2 and runs
    ''' the refresh helpers in a fixed order. Setting ComboBox1.SelectedIndex to 0 needs at least
    ''' one item in ComboBox1, and calcolagiacenza runs only after that selection.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        'legge da anagrafica
        TextBox1.Text = ""


        TextBox2.Text = ComboBox5.Text
        RadioButton2.Checked = True

        riempicampidamerce2()
        provabottone()
        attivasecondostep()

        ComboBox1.SelectedIndex = 0

        calcolagiacenza()

        If CheckBox2.Checked Then
            TextBox1.Focus()
        End If

    End Sub


    ''' <summary>
    ''' controlloDS runs only when TextBox23 is not exactly empty; a box holding only spaces passes
    ''' this check.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        '''''controllo TESTRIGA
        If TextBox23.Text = "" Then
            MsgBox("Per Procedere è necessario inserire il numero dello scontrino.", MsgBoxStyle.Critical)
        Else
            controlloDS()
        End If

    End Sub
End Class
