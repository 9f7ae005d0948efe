' Prepares the form for entering a new quote. On load it seeds the VAT summary grid and the totals
' grid with zero rows, fills combo boxes from the MySQL tables Anagrafica, Materiale and ARTIVA
' and from the four VAT rates on the Principale form, and proposes the next quote number for the
' current year. All queries share one connection field. Each fill routine opens that connection if
' it is closed, and most of them close it again when they finish, so the next routine reopens it.
' Errors in these routines show a message box and append a line to Error.log in the startup
' folder.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Windows.Forms


Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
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
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from the address,
    ''' database, user and password text boxes on Principale. Edits made to those boxes afterwards
    ''' are not seen by this form.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Holds Anagrafica IDs in the same order as the ComboBox1 items, so a combo index maps
    ''' directly to a customer ID. It stays unallocated until riempicomboclienti finds at least one
    ''' customer.
    ''' </summary>
    Dim CLIENTE() As Integer

    ''' <summary>
    ''' The calls run in a fixed order: seed the grids, fill the combos, compute the quote number,
    ''' then set default totals and today's date.
    ''' </summary>
    Private Sub zInsPreventivo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        ' Adds one row for each of the four VAT rates IVA1 to IVA4. Columns 0, 2 and 3 start at
        ' "0,00", using a comma as the decimal separator, and column 1 shows the rate label.
        DataGridView2.Rows.Add(4)
        For i As Integer = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    ' Only the first rate is checked for zero; a value of "0" is labelled "Esente"
                    ' instead of "0%".
                    If Principale.IVA1.Text = "0" Then
                        DataGridView2.Rows(i).Cells(1).Value = "Esente"
                    Else
                        DataGridView2.Rows(i).Cells(1).Value = Principale.IVA1.Text & "%"
                    End If
                Case 1
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        ' The totals grid has a single row, with both cells starting at zero.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva()
        riempiartiva()
        numerofattura()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        ' The date is assembled by hand as day/month/year with no zero padding, so day 5 of month
        ' 3 becomes "5/3/" followed by the year.
        TextBox2.Text = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year


        ' On success this jump skips the error handler, which otherwise would run by falling
        ' through.
        GoTo eseguiultimasoris
ErrorHandler:
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim filepath As String = Application.StartupPath & "\Error.log"
        ' Each log entry is one line holding the date, hour:minute, error number, Erl value, form
        ' name and error description, ended by CR LF.
        File.AppendAllText(filepath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
eseguiultimasoris:
    End Sub

    ''' <summary>
    ''' Returns the Anagrafica row count as an untyped Object. It opens the connection if needed and
    ''' leaves it open afterwards.
    ''' </summary>
    Public Function NumeroClienti()
        Dim NumeroClie As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim myquerycliente = "SELECT Count(*) FROM Anagrafica"
        Dim mycommandcliente As New MySqlCommand(myquerycliente, objConnection)

        Dim myReadercliente As MySqlDataReader
        myReadercliente = mycommandcliente.ExecuteReader()

        myReadercliente.Read()
        NumeroClie = myReadercliente(0)
        myReadercliente.Close()

        Return NumeroClie

    End Function

    ''' <summary>
    ''' Fills ComboBox6 with the ARTIVA column. It first counts the rows, then reads exactly that
    ''' many from a second query, and closes the connection at the end.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim myquerycliente = "SELECT count(*) FROM ARTIVA "

        Dim mycommandcliente As New MySqlCommand(myquerycliente, objConnection)
        Dim myReadercliente As MySqlDataReader

        Dim array As Integer
        myReadercliente = mycommandcliente.ExecuteReader()

        myReadercliente.Read()
        array = myReadercliente(0)
        myReadercliente.Close()

        myquerycliente = "SELECT ARTIVA FROM ARTIVA "
        Dim mycommand As New MySqlCommand(myquerycliente, objConnection)
        Dim myReader As MySqlDataReader
        Dim y As String
        myReader = mycommand.ExecuteReader()
        ' When the count is zero, no items are added, and the connection close below also ends the
        ' pending reader.
        If array > 0 Then
            For i = 0 To array - 1
                myReader.Read()
                y = myReader(0).ToString
                ComboBox6.Items.Add(y)
            Next
            myReader.Close()
        End If

        If Me.objConnection.State = ConnectionState.Open Then
            Me.objConnection.Close()
        End If



    End Sub

    ''' <summary>
    ''' Proposes the next quote number for the current calendar year, taken from the local clock.
    ''' With no rows it yields 1; otherwise it yields max(numero)+1. For example, existing numbers 3
    ''' and 10 give a count of 2 but a proposal of 11, because max is used, not count.
    ''' </summary>
    Private Sub numerofattura()
        On Error GoTo ErrorHandler
        Dim oggi As Date = Date.Now
        Dim dataoggi As Date = oggi.Date
        Dim anno As Integer = dataoggi.Year
        Dim mycommand As MySqlCommand
        Dim myreader As MySqlDataReader
        Dim myquery As String
        Dim myNumAtt As Integer
        Dim quanteRighe

        'Inizializzazione della connessione
        Dim myUpdateCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myUpdateCommand.Connection = objConnection


        'cerco l'ultimo numero dell'anno
        myquery = "SELECT count(*) FROM Preventivi WHERE Anno=" & anno & ""
        mycommand = New MySqlCommand(myquery, objConnection)
        myreader = mycommand.ExecuteReader()
        myreader.Read()
        quanteRighe = myreader(0)
        myreader.Close()
        ' The count check avoids reading max(numero) for an empty year. That query returns NULL
        ' there, and assigning NULL to an Integer would raise an error.
        If quanteRighe = 0 Then
            myNumAtt = quanteRighe
        Else

            myquery = "SELECT max(numero) FROM Preventivi WHERE Anno=" & anno & ""
            mycommand = New MySqlCommand(myquery, objConnection)
            myreader = mycommand.ExecuteReader()
            myreader.Read()
            myNumAtt = myreader(0)
            myreader.Close()

        End If

        ' The sum is implicitly converted to text for the text box.
        TextBox1.Text = (myNumAtt + 1)

        GoTo eseguiultimasoris
ErrorHandler:
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim filepath As String = Application.StartupPath & "\Error.log"
        File.AppendAllText(filepath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
eseguiultimasoris:
    End Sub

    ''' <summary>
    ''' Refills ComboBox5 with every CodInterno from Materiale. It clears the combo first, so
    ''' calling it again does not duplicate entries.
    ''' </summary>
    Private Sub riempicodici()

        On Error GoTo ErrorHandler


        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim myquerycliente = "SELECT count(*) FROM Materiale"
        Dim mycommandcliente As New MySqlCommand(myquerycliente, objConnection)

        Dim myReadercliente As MySqlDataReader
        Dim array As Integer
        myReadercliente = mycommandcliente.ExecuteReader()

        myReadercliente.Read()
        array = myReadercliente(0)
        myReadercliente.Close()
        If array > 0 Then
            myquerycliente = "SELECT CodInterno FROM Materiale"
            Dim mycommand As New MySqlCommand(myquerycliente, objConnection)
            Dim myReader As MySqlDataReader
            myReader = mycommand.ExecuteReader()
            For i = 0 To array - 1
                ' Stops early if the table now has fewer rows than were counted a moment before.
                If Not myReader.Read() Then Exit For
                ComboBox5.Items.Add(myReader(0))
            Next
            myReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        GoTo eseguiultimasoris

ErrorHandler:
        ' Closing the connection here lets the next routine's Closed check reopen it cleanly.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim filepath As String = Application.StartupPath & "\Error.log"
        File.AppendAllText(filepath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
eseguiultimasoris:
    End Sub

    ''' <summary>
    ''' Adds the four rates exactly as typed on Principale, with no "%" and no "Esente" label.
    ''' Nothing is cleared first, so a second call would duplicate them.
    ''' </summary>
    Private Sub riempiiva()

        ComboBox3.Items.Add(Principale.IVA1.Text)
        ComboBox3.Items.Add(Principale.IVA2.Text)
        ComboBox3.Items.Add(Principale.IVA3.Text)
        ComboBox3.Items.Add(Principale.IVA4.Text)

    End Sub

    ''' <summary>
    ''' Refills ComboBox1 with customer labels and rebuilds CLIENTE with the matching IDs, index for
    ''' index.
    ''' </summary>
    Private Sub riempicomboclienti()

        On Error GoTo ErrorHandler

        ComboBox1.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim myquerycliente = "SELECT count(*) FROM Anagrafica"
        Dim mycommandcliente As New MySqlCommand(myquerycliente, objConnection)

        Dim myReadercliente As MySqlDataReader
        Dim array As Integer
        myReadercliente = mycommandcliente.ExecuteReader()

        myReadercliente.Read()
        array = myReadercliente(0)
        myReadercliente.Close()
        If array > 0 Then
            ' Sorting by company name, then surname, then first name sets the order that both the
            ' combo and CLIENTE share.
            myquerycliente = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim mycommand As New MySqlCommand(myquerycliente, objConnection)
            Dim myReader As MySqlDataReader
            myReader = mycommand.ExecuteReader()
            ' The array is sized to the count read just before, so a customer added between the
            ' two queries is left out.
            ReDim CLIENTE(array - 1)
            For i = 0 To array - 1
                myReader.Read()
                ' A customer with a company name is shown as "Company (Surname Name)"; one without
                ' is shown as "Surname Name".
                If myReader(1).ToString <> "" Then

                    ComboBox1.Items.Add(myReader(1) & " (" & myReader(2) & " " & myReader(3) & ")")
                Else
                    ComboBox1.Items.Add(myReader(2) & " " & myReader(3))
                End If
                ' CLIENTE(i) receives the ID of the row whose label was just added as item i,
                ' which keeps the two aligned.
                CLIENTE(i) = myReader(0)

            Next
            myReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        GoTo eseguiultimasoris


ErrorHandler:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim filepath As String = Application.StartupPath & "\Error.log"
        File.AppendAllText(filepath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
eseguiultimasoris:
    End Sub


End Class
