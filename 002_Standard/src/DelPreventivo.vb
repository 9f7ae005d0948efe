' Sets up a form that fills its grids and combo boxes from the Anagrafica, Materiale, ARTIVA and
' Preventivi tables through the shared objConnection, and previews a printout of DataGridView1. On
' load, it seeds the total grids with "0,00" and with the four rates from Principale, then runs
' the combo fillers one after another. Each filler opens objConnection if it is closed and closes
' it when done. Each one first runs a count query and then reads exactly that many rows from a
' second query. riempicomboclienti builds CLIENTE in step with the ComboBox8 items, and
' riempidaticlienti relies on that to turn the selected index back into a record ID.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class DelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the distinct Anno values from Preventivi. riempidaticlienti parses its text with CInt,
    ''' so the placeholder text set by riempianni fails that conversion.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Button7 replaces this instance with a new dialog on each click and disposes it after the
    ''' preview closes.
    ''' </summary>
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

    Private Sub DelPreventivo_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Rows.Add(4) appends four empty rows, so indexes 0 to 3 in the loop below are the rows it
        ' created. Running this a second time would add four more rows.
        DataGridView2.Rows.Add(4)
        Dim i As Integer
        For i = 0 To 3

            ' Zero values are stored as strings with a comma decimal separator, not as numbers.
            ' Any code that adds up these cells has to parse them in that form.
            DataGridView2.Rows.Item(i).Cells(0).Value = "0,00"
            If i = 0 Then
                ' Each row index is tied to one of the four rate text boxes on Principale. Row 0
                ' shows IVA1 with a "%" suffix, and so on through row 3 and IVA4.
                DataGridView2.Rows.Item(i).Cells(1).Value = Principale.IVA1.Text & "%"
            End If

            If i = 1 Then
                DataGridView2.Rows.Item(i).Cells(1).Value = Principale.IVA2.Text & "%"
            End If
            If i = 2 Then
                DataGridView2.Rows.Item(i).Cells(1).Value = Principale.IVA3.Text & "%"
            End If
            If i = 3 Then
                DataGridView2.Rows.Item(i).Cells(1).Value = Principale.IVA4.Text & "%"
            End If
            DataGridView2.Rows.Item(i).Cells(2).Value = "0,00"
            DataGridView2.Rows.Item(i).Cells(3).Value = "0,00"
        Next


        ' This grid has a single row whose two cells both start at "0,00".
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
        DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"


        ' Each filler manages the shared connection on its own, so the order of these calls
        ' matters only for which combo boxes are filled if one of them fails.
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()

        ' These are the same four Principale values used for the grid rows above, so ComboBox3 and
        ' the rows of DataGridView2 list the rates in the same order.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()

        TextBox12.Text = "0,00"

        TextBox14.Text = "0,00"

        ' TextBox10 starts at "1", while every other total box starts at "0,00".
        TextBox10.Text = "1"


        TextBox15.Text = "0,00"

        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

    End Sub
    ''' <summary>
    ''' Returns the row count of Anagrafica. It opens the shared connection if it is closed and
    ''' leaves it open afterwards. The function has no declared return type, so callers receive it
    ''' as Object.
    ''' </summary>
    Function NumeroClienti()
        Dim N As OleDb.OleDbCommand
        Dim A As OleDb.OleDbDataReader
        Dim NumCli As Integer
        NumCli = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Squery As String = "SELECT Count(*) FROM Anagrafica"
        N = New OleDb.OleDbCommand(Squery, objConnection)
        A = N.ExecuteReader()
        A.Read()
        ' Count(*) comes back as a single column in a single row, so Read is called once and
        ' column 0 is taken.
        NumCli = A(0)
        A.Close()
        Return NumCli
    End Function
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim ARTIVA As OleDb.OleDbCommand
        Dim C As OleDb.OleDbDataReader

        Dim NumARTIVA As OleDb.OleDbCommand
        Dim D As OleDb.OleDbDataReader

        Dim Squery As String
        Dim artiv As String
        Dim numa As Integer

        ' The count is fetched first because the loop below reads exactly numa rows rather than
        ' looping until Read returns False.
        Squery = "SELECT count(*) FROM ARTIVA "

        NumARTIVA = New OleDb.OleDbCommand(Squery, objConnection)
        D = NumARTIVA.ExecuteReader()


        D.Read()
        numa = D(0)
        D.Close()

        Squery = "SELECT ARTIVA FROM ARTIVA "

        ARTIVA = New OleDb.OleDbCommand(Squery, objConnection)
        C = ARTIVA.ExecuteReader()
        Dim i As Integer

        ' With zero rows the loop is skipped and ComboBox6 keeps whatever items it already had,
        ' because it is not cleared here.
        If numa > 0 Then

            For i = 0 To numa - 1
                C.Read()
                artiv = C(0).ToString
                ComboBox6.Items.Add(artiv)

            Next
            C.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub
    Private Sub riempicombofatture()
        riempianni()
    End Sub
    Private Sub riempianni()

        ' With On Error GoTo, any runtime error jumps to CheckError and skips the connection close
        ' below. A normal run also falls through to CheckError, where Err.Number is 0, so nothing
        ' is shown.
        On Error GoTo CheckError
        Dim Npre As OleDb.OleDbCommand
        Dim a As OleDb.OleDbDataReader
        Dim numpre As Integer
        Dim i As Integer
        Dim comand As New OleDbCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        comand.Connection = objConnection
        Dim SQuery As String
        ' The inner SELECT DISTINCT removes repeated years, so the outer count equals the number
        ' of items the loop below adds.
        SQuery = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Preventivi)"

        Npre = New OleDb.OleDbCommand(SQuery, objConnection)
        a = Npre.ExecuteReader()
        a.Read()

        numpre = a(0)
        a.Close()
        ' The combo is cleared only after the count succeeds, so an error in the count query
        ' leaves the old items in place.
        ComboBox1.Items.Clear()
        If numpre <> 0 Then
            SQuery = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Preventivi)"
            Dim sqlCommand1 As New OleDbCommand(SQuery, objConnection)
            Dim sqlReader1 As OleDbDataReader = sqlCommand1.ExecuteReader()
            For i = 0 To numpre - 1
                sqlReader1.Read()
                ComboBox1.Items.Add(sqlReader1(0))
            Next
            sqlReader1.Close()
            ' Setting Text after filling shows a prompt that is not one of the items. No item is
            ' selected until the user picks one.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
            ComboBox9.Enabled = True
            ComboBox7.Enabled = True
        Else
            ComboBox1.Text = "Nessun preventivo emesso"
            ComboBox1.Enabled = False
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False


        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
CheckError:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the startup folder. The line holds the
            ' date as day/month/year without zero padding, the hour and minute, Err.Number, Erl,
            ' the form name and Err.Description.
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    Private Sub riempicodici()

        On Error GoTo CheckError
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim NumMat As OleDb.OleDbCommand
        Dim B As OleDb.OleDbDataReader
        Dim Squery As String
        Dim nummateriali As Integer


        Squery = "SELECT count(*) FROM Materiale"

        NumMat = New OleDb.OleDbCommand(Squery, objConnection)
        B = NumMat.ExecuteReader()


        B.Read()

        nummateriali = B(0)
        B.Close()
        Dim codicemat As String
        If nummateriali > 0 Then
            Squery = "SELECT CodInterno FROM Materiale"
            Dim sqlCommand1 As New OleDbCommand(Squery, objConnection)
            Dim sqlReader1 As OleDbDataReader = sqlCommand1.ExecuteReader()
            Dim i As Integer
            For i = 0 To nummateriali - 1
                sqlReader1.Read()

                ' Assigning a field to a String gives a runtime error if CodInterno is null, and
                ' that error goes to CheckError.
                codicemat = sqlReader1(0)

                ComboBox5.Items.Add(codicemat)

            Next
            sqlReader1.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

CheckError:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' The parameters are untyped and so are passed as Object. The four values are stored in FIVA1
    ''' to FIVA4 as well as shown in ComboBox3, in the same order.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        ComboBox3.Items.Clear()


        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub
    Private Sub riempicomboclienti()

        On Error GoTo CheckError
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim NumClienti As OleDb.OleDbCommand
        Dim A As OleDb.OleDbDataReader
        Dim Squery As String
        Dim numcli As Integer


        Squery = "SELECT count(*) FROM Anagrafica"

        NumClienti = New OleDb.OleDbCommand(Squery, objConnection)
        A = NumClienti.ExecuteReader()


        A.Read()

        numcli = A(0)
        A.Close()
        Dim Ragsoc As String
        If numcli > 0 Then
            ' The sort order here sets both the display order of ComboBox8 and the order of
            ' CLIENTE. Each ID is stored at the same index as its text, which keeps the two in
            ' step.
            Squery = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim sqlCommand1 As New OleDbCommand(Squery, objConnection)
            Dim sqlReader1 As OleDbDataReader = sqlCommand1.ExecuteReader()
            Dim i As Integer
            ' ReDim drops any earlier contents and sizes CLIENTE to the count. For example, 3 rows
            ' give indexes 0 to 2.
            ReDim CLIENTE(numcli - 1)
            For i = 0 To numcli - 1
                sqlReader1.Read()

                Ragsoc = sqlReader1(1).ToString()

                ' A row with a company name shows as "Name (Surname First)". A row with an empty
                ' name shows as just "Surname First". For example, "" with "A" and "B" gives "A
                ' B".
                If Ragsoc <> "" Then
                    ComboBox8.Items.Add(sqlReader1(1).ToString() & " (" & sqlReader1(2).ToString() & " " & sqlReader1(3).ToString() & ")")
                Else
                    ComboBox8.Items.Add(sqlReader1(2).ToString & " " & sqlReader1(3).ToString)
                End If
                CLIENTE(i) = sqlReader1(0)
            Next
            sqlReader1.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
CheckError:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else
        End If
    End Sub
    Private Sub riempidaticlienti()

        On Error GoTo CheckError
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim ClienteCmd As OleDb.OleDbCommand
        Dim A As OleDb.OleDbDataReader
        Dim Squery As String
        ' The ID is looked up through the combo's selected index in CLIENTE. A SelectedIndex of -1
        ' would be out of range and jump to CheckError.
        Squery = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        ClienteCmd = New OleDb.OleDbCommand(Squery, objConnection)
        A = ClienteCmd.ExecuteReader()
        A.Read()

        ' The fields are read by position, so this mapping depends on the column order of
        ' Anagrafica: 1, 2 and 3 go to TextBox20, TextBox19 and TextBox21, then 7 to 11, 17, 4 and
        ' 31.
        TextBox20.Text = A.Item(1).ToString
        TextBox19.Text = A.Item(2).ToString
        TextBox21.Text = A.Item(3).ToString
        TextBox3.Text = A.Item(7).ToString()
        TextBox4.Text = A.Item(8).ToString()
        TextBox5.Text = A.Item(9).ToString()
        TextBox7.Text = A.Item(10).ToString()
        TextBox18.Text = A.Item(11).ToString()
        TextBox8.Text = A.Item(17).ToString()
        TextBox9.Text = A.Item(4).ToString()
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = A.Item(31).ToString

        A.Close()

        Dim IDP As Integer
        ' OleDb parameters are matched by position, not by name. The first AddWithValue fills
        ' Numero from ComboBox7 and the second fills Anno from ComboBox1, so their order must
        ' match the placeholders.
        Squery = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        Dim IDPreventivo As OleDb.OleDbCommand
        Dim IDPR As OleDb.OleDbDataReader
        IDPreventivo = New OleDb.OleDbCommand(Squery, objConnection)
        IDPreventivo.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        IDPreventivo.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        IDPR = IDPreventivo.ExecuteReader()
        IDPR.Read()
        IDP = CInt(IDPR(0))
        IDPR.Close()

        Dim INTEST As OleDb.OleDbCommand
        Dim Inte As OleDb.OleDbDataReader
        ' The ID of the Preventivi row found above is matched against the Fattura column of
        ' ClientePreventivo.
        Squery = "SELECT Intestazione FROM ClientePreventivo WHERE Fattura=" & IDP & ""
        INTEST = New OleDb.OleDbCommand(Squery, objConnection)
        Inte = INTEST.ExecuteReader()
        Inte.Read()
        ' An Intestazione of "R" selects RadioButton1, and any other value selects RadioButton2.
        ' The visibility checks below can override this choice.
        If Inte(0).ToString() = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        Inte.Close()

        ' The radio choice stays visible only when all three fields are filled. If TextBox20 is
        ' set but one of the others is empty, RadioButton1 is forced. If TextBox20 is empty,
        ' RadioButton2 is forced. Either way the value read from Intestazione is replaced.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

CheckError:
        If Err.Number <> 0 Then
            ' An error skips the normal closes above, so the handler closes the open reader and
            ' the connection itself before it reports.
            If IDPR IsNot Nothing AndAlso Not IDPR.IsClosed Then IDPR.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click

        ' NumeroRighe and NumPagine are set here for use during printing, before the preview
        ' starts.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0

        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' This gives 20 rows per page, rounded up. For 20 rows, 1 - 0.01 + 1 = 1.99 gives 1
            ' page. For 21 rows, 1.05 - 0.01 + 1 = 2.04 gives 2 pages. For 40 rows, 2.99 gives 2
            ' pages.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If

        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty TextBox8 on Principale keeps the document's current printer. Any other text is
        ' used as the printer name.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If



        ' ShowDialog blocks until the preview is closed, so Dispose runs only after the user is
        ' done with it.
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()


    End Sub
End Class
