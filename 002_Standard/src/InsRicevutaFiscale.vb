' Sets up the receipt-issuing form: on load it seeds two summary grids with zero amounts and
' VAT-rate labels read from Principale. It then fills combo boxes from the Anagrafica, Materiale
' and ARTIVA tables and from the four rates, and proposes the next receipt number for the current
' year. It also sets default field text and adjusts the note length limit and window title. The
' database helpers share objConnection: each opens it only if closed, and all but NumeroClienti
' close it again on the success path. Failures in Load, numerofattura, riempicodici and
' riempicomboclienti go to an L0 handler that shows a message and appends a line to Error.log in
' the startup folder.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.VisualBasic
Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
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
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox

    Private Sub InsRicevutaFiscale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Errors raised inside the called helpers that lack their own handler (riempiartiva,
        ' riempiiva, controllomoduloPLUS) also land at L0 here, so every setup step after the
        ' failing one is skipped.
        On Error GoTo L0

        ' Four rows, one per VAT rate from Principale, with column 1 holding the rate label and
        ' the other cells starting at "0,00" in comma-decimal form.
        DataGridView2.Rows.Add(4)
        For X = 0 To 3
            DataGridView2.Rows(X).Cells(0).Value = "0,00"
            Select Case X
                Case 0
                    ' Only the first rate is turned into "Esente" when it is "0"; the other three
                    ' always get "%" appended, so a zero there shows as "0%".
                    If Principale.IVA1.Text = "0" Then
                        DataGridView2.Rows(X).Cells(1).Value() = "Esente"
                    Else
                        DataGridView2.Rows(X).Cells(1).Value() = Principale.IVA1.Text & "%"
                    End If
                Case 1
                    DataGridView2.Rows(X).Cells(1).Value() = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(X).Cells(1).Value() = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(X).Cells(1).Value() = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(X).Cells(2).Value() = "0,00"
            DataGridView2.Rows(X).Cells(3).Value() = "0,00"
        Next
        ' A single row whose two cells start at zero.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"


        ' The combos are filled before numerofattura. Each helper opens and closes the shared
        ' connection itself, so this order does not depend on the connection's prior state.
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
        ' Day and month are not zero-padded, so day 5 of month 3 gives "5/3/" followed by the
        ' year.
        TextBox2.Text = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
        ' Runs after the defaults so the title and note length follow Principale.TextBox7.
        controllomoduloPLUS()
        Exit Sub
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrorPathFile = Application.StartupPath & "\Error.log"
            ' AppendAllText creates Error.log if it does not exist. Each error adds one line with
            ' day/month/year and unpadded hour:minute, the error number, Erl and the description.
            File.AppendAllText(ErrorPathFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Returns the Anagrafica row count as an Object, because no return type is declared. If the
    ''' connection was closed it is opened here and left open.
    ''' </summary>
    Public Function NumeroClienti()
        Dim NC As Integer = 0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sqltxt = "SELECT Count(*) FROM Anagrafica"
        Dim CMD As New OleDbCommand(sqltxt, objConnection)
        Dim objReader As OleDbDataReader
        objReader = CMD.ExecuteReader()
        objReader.Read()
        NC = objReader(0)
        objReader.Close()
        Return NC
    End Function
    ''' <summary>
    ''' Only the exact texts "SI" and "NO" change anything; any other value keeps the designer's
    ''' MaxLength and title. "SI" allows 200 characters in TextBox11, while "NO" allows 36.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Me.Text = "Emissione Ricevuta Fiscale Plus"
        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Me.Text = "Emissione Ricevuta Fiscale"
        End If
    End Sub
    ''' <summary>
    ''' Items are added to ComboBox6 without clearing it first, unlike ComboBox5 and ComboBox1, so
    ''' each call appends the full list again.
    ''' </summary>
    Private Sub riempiartiva()
        Dim lungh, i As Integer
        Dim testo As String
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sqltxt1 = "SELECT count(*) FROM ARTIVA "
        Dim sqltxt = "SELECT ARTIVA FROM ARTIVA "
        Dim CMD1 As New OleDbCommand(sqltxt1, objConnection)
        Dim CMD2 As New OleDbCommand(sqltxt, objConnection)
        Dim objReader1 As OleDbDataReader
        Dim objReader2 As OleDbDataReader
        objReader1 = CMD1.ExecuteReader()
        objReader1.Read()
        ' The count from the first query fixes how many rows the second reader consumes. Rows
        ' beyond that count are not read.
        lungh = objReader1(0)
        objReader1.Close()
        objReader2 = CMD2.ExecuteReader()
        If lungh > 0 Then
            For i = 0 To lungh - 1
                objReader2.Read()
                testo = objReader2(0).ToString
                ComboBox6.Items.Add(testo)
            Next i
            objReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    Private Sub numerofattura()
        'GENERO AUTOMATICAMENTE IL NUMERO DI FATTURA
        On Error GoTo L0
        ' The year comes from the system clock, so numbering starts over in each new year.
        Dim Annodata As Integer = Date.Now.Date.Year
        Dim cmd1 As OleDbCommand
        Dim testo1 As String
        Dim cmd2 As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd2.Connection = objConnection
        ' The year is concatenated into the SQL as a bare number.
        testo1 = "SELECT count(*) FROM RicevuteFiscali WHERE Anno=" & Annodata & ""
        cmd1 = New OleDbCommand(testo1, objConnection)
        Dim reader1 As OleDbDataReader = cmd1.ExecuteReader
        reader1.Read()
        Dim Conta = reader1.Item(0)
        reader1.Close()
        Dim NumeroFattura As Integer
        ' With no receipts this year, NumeroFattura is 0 and the form shows 1. Otherwise it is
        ' max(numero): existing numbers 1, 2 and 5 give 5, so 6 is proposed and gaps are never
        ' reused.
        If Conta = 0 Then
            NumeroFattura = Conta
        Else
            testo1 = "SELECT max(numero) FROM RicevuteFiscali WHERE Anno=" & Annodata & ""
            Dim cmdMax As New OleDbCommand(testo1, objConnection)
            Dim ReaderMax = cmdMax.ExecuteReader
            ReaderMax.Read()
            NumeroFattura = ReaderMax.Item(0)
            ReaderMax.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' The Integer sum is converted implicitly to the text shown in TextBox1.
        TextBox1.Text = NumeroFattura + 1
        Exit Sub
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim ErrorPathFile = Application.StartupPath & "\Error.log"
        File.AppendAllText(ErrorPathFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Clears ComboBox5, then uses the same count-then-read pattern over Materiale.CodInterno.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo L0
        Dim nomealias As String
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
         Dim sqltxt As String = "SELECT count(*) FROM Materiale"

         Dim CMD As New OleDbCommand(sqltxt, objConnection)

         Dim objReader As OleDbDataReader

         objReader = CMD.ExecuteReader()

         objReader.Read()
        ' Integer.Parse receives the count as an Object, which VB converts to a string before
        ' parsing.
        Dim lungh As Integer = Integer.Parse(objReader.Item(0))

        objReader.Close()
        If lungh > 0 Then
            sqltxt = "SELECT CodInterno FROM Materiale"
            Dim CMD1 As New OleDbCommand(sqltxt, objConnection)
            Dim objReader1 As OleDbDataReader
            objReader1 = CMD1.ExecuteReader()
            For ii As Integer = 0 To lungh - 1
                objReader1.Read()
                ' Assigning the field to a String raises an error for a null CodInterno, which
                ' sends control to L0 and leaves the list partly filled.
                nomealias = objReader1.Item(0)
                ComboBox5.Items.Add(nomealias)

            Next ii
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrorPathFile = Application.StartupPath & "\Error.log"
            File.AppendAllText(ErrorPathFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Adds the four rates in order as raw text, with no "%" suffix and no "Esente" substitution,
    ''' unlike the rate grid.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add(Principale.IVA1.Text)
        ComboBox3.Items.Add(Principale.IVA2.Text)
        ComboBox3.Items.Add(Principale.IVA3.Text)
        ComboBox3.Items.Add(Principale.IVA4.Text)
    End Sub


    ''' <summary>
    ''' Fills ComboBox1 with customer labels and CLIENTE with their IDs in the same order, so combo
    ''' index ii maps to CLIENTE(ii).
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo L0
        Dim CodiceIDCliente As Integer
        Dim sqltxt As String
        Dim NomeCliente As String
        ComboBox1.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sqltxt1 As String = "SELECT count(*) FROM Anagrafica"
        Dim CMD As New OleDbCommand(sqltxt1, objConnection)
        Dim objReader As OleDbDataReader
        objReader = CMD.ExecuteReader()

        objReader.Read()
        Dim lungh As Integer = Integer.Parse(objReader.Item(0))
        objReader.Close()
        If lungh > 0 Then
            ' The ORDER BY sets the display order and also keeps the label list and the ID array
            ' aligned row for row.
            sqltxt = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim CMD1 As New OleDbCommand(sqltxt, objConnection)
            Dim objReader1 As OleDbDataReader
            objReader1 = CMD1.ExecuteReader()
            ' ReDim with lungh allocates lungh+1 slots, indexes 0 to lungh; the loop fills only 0
            ' to lungh-1.
            ReDim CLIENTE(lungh)
            For ii As Integer = 0 To lungh - 1
                objReader1.Read()
                ' When RagioneSociale is filled the label is "X (Y Z)", with the company name
                ' followed by surname and name in brackets. Otherwise it is just "Y Z", surname
                ' and name.
                If objReader1.Item(1).ToString <> "" Then
                    NomeCliente = objReader1.Item(1) & " (" & objReader1.Item(2) & " " & objReader1.Item(3) & ")"
                    ComboBox1.Items.Add(objReader1.Item(1) & " (" & objReader1.Item(2) & " " & objReader1.Item(3) & ")")
                Else
                    NomeCliente = objReader1.Item(2) & " " & objReader1.Item(3)
                    ComboBox1.Items.Add(objReader1.Item(2) & " " & objReader1.Item(3))
                End If
                CodiceIDCliente = objReader1.Item(0)
                ' Stored at the same index as the label added to the combo just above.
                CLIENTE(ii) = objReader1.Item(0)
            Next ii
            objReader1.Close()
        End If
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrorPathFile = Application.StartupPath & "\Error.log"
            File.AppendAllText(ErrorPathFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
End Class
