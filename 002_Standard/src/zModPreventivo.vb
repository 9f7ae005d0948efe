' Builds a data-entry form backed by a MySQL database and prepares it for input. On load, it seeds
' two summary grids with zero amounts and the four VAT rates read from the Principale form. It
' then fills the selection combo boxes from the Anagrafica, Materiale, ARTIVA and Preventivi
' tables. Most fillers share objConnection: they open it if it is closed, run a count query, then
' read exactly that many rows from a second query, and close it at the end. Procedures with an On
' Error handler show a message and append a timestamped entry to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO
Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets procedures in this class bind to these controls' events through Handles
    ''' clauses, as the Load handler does for MyBase.
    ''' </summary>
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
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
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

    Private Sub zModPreventivo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any error jumps straight to errLabel, so the remaining initialisation steps are skipped.
        ' Errors raised inside called fillers that have no handler of their own, such as
        ' riempiartiva and riempiiva, also land here.
        On Error GoTo errLabel

        ' Adds four rows, one per VAT rate, indexed 0 to 3 by the loop below.
        DataGridView2.Rows.Add(4)

        Dim a As Integer


        For a = 0 To 3
            ' Amounts are stored as text with a comma decimal separator. For each row, columns 0,
            ' 2 and 3 start at "0,00", and column 1 shows the matching rate with a percent sign,
            ' for example "22%".
            DataGridView2.Rows(a).Cells(0).Value = "0,00"

            If a = 0 Then
                DataGridView2.Rows(a).Cells(1).Value = Principale.IVA1.Text & "%"
            ElseIf a = 1 Then
                DataGridView2.Rows(a).Cells(1).Value = Principale.IVA2.Text & "%"
            ElseIf a = 2 Then
                DataGridView2.Rows(a).Cells(1).Value = Principale.IVA3.Text & "%"
            ElseIf a = 3 Then
                DataGridView2.Rows(a).Cells(1).Value = Principale.IVA4.Text & "%"
            End If

            DataGridView2.Rows(a).Cells(2).Value = "0,00"
            DataGridView2.Rows(a).Cells(3).Value = "0,00"

        Next



        ' A single row holds two running totals, both starting at "0,00".
        DataGridView3.Rows.Add(1)

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()


        ' The same four rate texts that label the grid rows also feed ComboBox3 and the FIVA
        ' fields, so the grid rows and the combo entries line up one to one.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()

        riempicombofatture()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"

        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
' Without an error, execution falls through to this label with Err.Number equal to 0, so nothing
' is logged.
errLabel:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathfattura As String = Application.StartupPath & "\Error.log"
            ' The log line is appended, not overwritten. It holds the day/month/year, the hour and
            ' minute, the error number, Err.Erl and the description.
            File.AppendAllText(pathfattura, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else

        End If
    End Sub
    ''' <summary>
    ''' Returns the number of rows in Anagrafica. No As clause is declared, so the Integer comes
    ''' back as an Object. It opens the connection if needed but does not close it afterwards.
    ''' </summary>
    Public Function NumeroClienti()
        Dim contocliente As Integer = 0
        Dim objCmd As MySqlCommand
        Dim objReader As MySqlDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim strQuery As Object = "SELECT Count(*) FROM Anagrafica"
        objCmd = New MySqlCommand(strQuery, objConnection)
        objReader = objCmd.ExecuteReader()
        objReader.Read()

        contocliente = objReader(0)
        objReader.Close()

        Return (contocliente)
    End Function

    ''' <summary>
    ''' Fills ComboBox6 with every ARTIVA value. It has no error handler, so failures propagate to
    ''' the caller.
    ''' </summary>
    Private Sub riempiartiva()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim NumArtIva As Integer
        Dim ArtIva As String

        Dim strQuery As Object = "SELECT count(*) FROM ARTIVA "
        Dim objcmd1 As MySqlCommand = New MySqlCommand(strQuery, objConnection)
        Dim objreader1 As MySqlDataReader = objcmd1.ExecuteReader()
        objreader1.Read()

        ' The count decides how many Read calls the loop makes. When it is 0, the second reader is
        ' never read from or explicitly closed in this procedure.
        NumArtIva = objreader1(0)
        objreader1.Close()

        strQuery = "SELECT ARTIVA FROM ARTIVA "
        Dim objcmd As MySqlCommand = New MySqlCommand(strQuery, objConnection)
        Dim objreader As MySqlDataReader = objcmd.ExecuteReader()

        If NumArtIva > 0 Then
            Dim i As Integer
            For i = 0 To NumArtIva - 1
                objreader.Read()
                ArtIva = objreader(0).ToString
                ' Items are appended to whatever ComboBox6 already holds, because the list is not
                ' cleared first.
                ComboBox6.Items.Add(ArtIva)


            Next
            objreader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only forwards to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub
    ''' <summary>
    ''' Lists the distinct years found in Preventivi in ComboBox1. It enables the combo box only
    ''' when at least one year exists.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo errLabel

        Dim objcmd As New MySqlCommand
        Dim objcmd1 As MySqlCommand
        Dim objReader1 As MySqlDataReader
        Dim objreader As MySqlDataReader
        Dim numeroanni As Integer


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objcmd.Connection = objConnection


        ' Counting over the same DISTINCT subquery gives exactly the number of rows the second
        ' query returns, which the loop relies on.
        Dim strquery As String = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Preventivi) as T1"
        objcmd1 = New MySqlCommand(strquery, objConnection)
        objReader1 = objcmd1.ExecuteReader()
        objReader1.Read()
        numeroanni = objReader1(0)
        objReader1.Close()

        ' Clearing first keeps repeated calls from duplicating years.
        ComboBox1.Items.Clear()

        If numeroanni <> 0 Then
            strquery = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Preventivi) as T1"
            Dim objcmdano As MySqlCommand
            objcmdano = New MySqlCommand(strquery, objConnection)
            objreader = objcmdano.ExecuteReader()

            For a As Integer = 0 To numeroanni - 1
                objreader.Read()
                ComboBox1.Items.Add(objreader(0))

            Next

            objreader.Close()
            ' Setting Text shows a prompt without selecting an item. With no years, the box is
            ' disabled and shows a notice instead.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessun preventivo emesso"
            ComboBox1.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
errLabel:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathfattura As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pathfattura, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else

        End If
    End Sub
    ''' <summary>
    ''' Loads every CodInterno from Materiale into ComboBox5, clearing it first. It uses the same
    ''' count-then-read pattern as the other fillers.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errLabel
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objReader1 As MySqlDataReader
        Dim objcmd1 As MySqlCommand
        Dim serviziocliente As Integer


        Dim strquery As String = "SELECT count(*) FROM Materiale"
        objcmd1 = New MySqlCommand(strquery, objConnection)
        objReader1 = objcmd1.ExecuteReader()
        objReader1.Read()
        serviziocliente = objReader1(0)
        objReader1.Close()

        If serviziocliente > 0 Then
            strquery = "SELECT CodInterno FROM Materiale"
            Dim objcmd2 As MySqlCommand
            objcmd2 = New MySqlCommand(strquery, objConnection)
            Dim objreader As MySqlDataReader = objcmd2.ExecuteReader()

            For a As Integer = 0 To serviziocliente - 1
                objreader.Read()
                ComboBox5.Items.Add(objreader(0))
            Next

            objreader.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errLabel:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathfattura As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pathfattura, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else

        End If
    End Sub
    ''' <summary>
    ''' Puts the four rate texts into ComboBox3 in order and stores them as integers in FIVA1 to
    ''' FIVA4. CInt needs numeric text, for example "22" becomes 22. Any conversion error reaches
    ''' the caller's handler, because this procedure has none.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)


        FIVA1 = CInt(iva1)
        FIVA2 = CInt(iva2)
        FIVA3 = CInt(iva3)
        FIVA4 = CInt(iva4)


    End Sub
    ''' <summary>
    ''' Fills ComboBox8 with customer display names and fills CLIENTE with the matching IDs, so that
    ''' item index a in the combo box maps to CLIENTE(a).
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo errLabel
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objReader1 As MySqlDataReader
        Dim objcmd1 As MySqlCommand
        Dim serviziocliente As Integer

        Dim strquery As String = "SELECT count(*) FROM Anagrafica"
        objcmd1 = New MySqlCommand(strquery, objConnection)
        objReader1 = objcmd1.ExecuteReader()
        objReader1.Read()
        serviziocliente = objReader1(0)
        objReader1.Close()

        If serviziocliente > 0 Then
            ' Sorting here fixes the combo order, and the ID array is filled in the same order.
            strquery = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim objcmd2 As MySqlCommand
            objcmd2 = New MySqlCommand(strquery, objConnection)
            Dim objreader As MySqlDataReader = objcmd2.ExecuteReader()

            ' The array is sized from the count, so its upper bound is count minus 1. With 3
            ' customers, CLIENTE has indexes 0 to 2.
            ReDim CLIENTE(serviziocliente - 1)
            For a As Integer = 0 To serviziocliente - 1
                objreader.Read()
                ' With both RagioneSociale and Cognome present, the display is "RagioneSociale
                ' (Cognome Nome)". For example, "ABC Srl", "Surname", "Name" gives "ABC Srl
                ' (Surname Name)".
                If objreader(1).ToString <> "" And objreader(2).ToString <> "" Then
                    ComboBox8.Items.Add(objreader(1).ToString & " (" & objreader(2).ToString & " " & objreader(3).ToString & ")")
                Else
                    ' With no RagioneSociale but a Cognome, the display is "Cognome Nome". In
                    ' every other case, RagioneSociale alone is shown, even if it is empty.
                    If objreader(1).ToString = "" And objreader(2).ToString <> "" Then
                        ComboBox8.Items.Add(objreader(2).ToString & " " & objreader(3).ToString)
                    Else
                        ComboBox8.Items.Add(objreader(1).ToString)
                    End If
                End If
                ' The ID is stored whichever display branch was taken, which keeps the array
                ' aligned with the combo items.
                CLIENTE(a) = objreader(0)
            Next

            objreader.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errLabel:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathfattura As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pathfattura, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else

        End If
    End Sub

End Class
