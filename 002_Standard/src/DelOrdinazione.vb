' Builds the lookup data for an order screen from a Jet database whose file path is read from
' Principale.TextBox5. On Load it seeds a four-row VAT summary grid and a one-row totals grid,
' then fills combo boxes with suppliers, material codes, VAT rates, ARTIVA values and the distinct
' order years. The fill methods share objConnection: each opens it if closed, runs a count query,
' then reads exactly that many rows, and closes it at the end. Several fill methods trap errors
' with On Error, show a message and append a line to Error.log.
Imports System.Data.OleDb
Partial Public Class DelOrdinazione
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Built when the form instance is created, so Principale.TextBox5 must already hold the
    ''' database path at that moment; changing it later does not affect this form.
    ''' </summary>
    Private objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Supplier IDs, filled in the same loop as ComboBox8, so item i of the combo matches
    ''' CLIENTE(i).
    ''' </summary>
    Private CLIENTE() As Integer
    Private ARTIVA
    ''' <summary>
    ''' Integer copies of the four VAT rates set by riempiiva; the rate text is converted on
    ''' assignment, so non-numeric text raises a conversion error there.
    ''' </summary>
    Private FIVA1, FIVA2, FIVA3, FIVA4 As Integer
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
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

    ''' <summary>
    ''' Grids are seeded before the combos are filled; every fill method manages the connection
    ''' itself, so their order does not depend on the connection's state.
    ''' </summary>
    Private Sub DelOrdinazione_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' One row per VAT rate, with row 0 to 3 paired with IVA1 to IVA4; amount cells start as
        ' "0,00" with a comma decimal separator, and column 1 shows the rate with a percent sign,
        ' for example "22%".
        DataGridView2.Rows.Add(4)
        Dim I As Integer
        For I = 0 To 3
            DataGridView2.Rows(I).Cells(0).Value = "0,00"
            Select Case I
                Case Is = 0
                    DataGridView2.Rows(I).Cells(1).Value = Principale.IVA1.Text & "%"
                Case Is = 1
                    DataGridView2.Rows(I).Cells(1).Value = Principale.IVA2.Text & "%"
                Case Is = 2
                    DataGridView2.Rows(I).Cells(1).Value = Principale.IVA3.Text & "%"
                Case Is = 3
                    DataGridView2.Rows(I).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(I).Cells(2).Value = "0,00"
            DataGridView2.Rows(I).Cells(3).Value = "0,00"
        Next
        ' A single totals row whose two cells start at "0,00".
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()
        ' Starting values for the entry boxes: amounts at "0,00" and TextBox10 at "1".
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
    End Sub
    '---------------------------------------------------------------------CONTROLLA IL NUMERO TOTALE DI CLIENTI
    Function NumeroClienti()
        Dim dbNumero As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Query = "SELECT Count(*) FROM Fornitori"
        Dim objCommand As New OleDbCommand(Query, objConnection)
        Dim objReader As OleDbDataReader
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        dbNumero = objReader(0)
        objReader.Close()
        Return dbNumero
    End Function
    ''' <summary>
    ''' Lists every ARTIVA value in ComboBox6. It has no error handler, so a database error
    ''' propagates out to the Load handler.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The count is read first so the loop below knows how many Read calls to make.
        Dim Query = "SELECT count(*) FROM ARTIVA "
        Dim objCommand3 As New OleDbCommand(Query, objConnection)
        Dim objReader3 As OleDbDataReader
        objReader3 = objCommand3.ExecuteReader()
        objReader3.Read()
        Dim num As Integer
        num = objReader3(0)
        objReader3.Close()
        Query = "SELECT ARTIVA FROM ARTIVA "
        Dim objCommand As New OleDbCommand(Query, objConnection)
        Dim objReader As OleDbDataReader
        objReader = objCommand.ExecuteReader()
        Dim CAUS As String
        If num > 0 Then
            For i As Integer = 0 To num - 1
                objReader.Read()
                CAUS = objReader(0).ToString
                ComboBox6.Items.Add(CAUS)
            Next
            objReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Only delegates to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub
    ''' <summary>
    ''' Lists the distinct years found in Ordinazioni in ComboBox1, and enables or disables
    ''' ComboBox1, ComboBox9 and ComboBox7 together depending on whether any order exists.
    ''' </summary>
    Private Sub riempianni()
        ' Any runtime error jumps to salta and skips the remaining steps, including closing the
        ' connection. On success, execution also falls through to salta, but Err.Number is then 0,
        ' so nothing is reported.
        On Error GoTo salta
        Dim objCommand As OleDbCommand
        Dim conta As Integer
        Dim objReader As OleDbDataReader
        Dim objCommand2 As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand2.Connection = objConnection
        'stato aperto
        Dim strQuery As String = "SELECT count(*) FROM (SELECT DISTINCT Anno " & _
                             "FROM Ordinazioni)"
        ' The subquery collapses duplicate years before counting; three orders spread over two
        ' years give 2.
        objCommand = New OleDbCommand(strQuery, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read() 'Read reads the first record from a DataReader
        conta = objReader(0)
        objReader.Close()
        ' Cleared before refilling so that a repeated call does not duplicate the years.
        ComboBox1.Items.Clear()
        If conta <> 0 Then
            strQuery = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Ordinazioni)"
            Dim objCommand1 As New OleDbCommand(strQuery, objConnection)
            Dim objReader1 As OleDbDataReader
            objReader1 = objCommand1.ExecuteReader()
            For NI As Integer = 0 To conta - 1
                objReader1.Read()
                ComboBox1.Items.Add(objReader1(0))
            Next
            objReader1.Close()
            ' Prompt text shown in the combo; it is not added as an item.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
            ComboBox9.Enabled = True
            ComboBox7.Enabled = True
        Else
            ' With no orders, the message replaces the prompt and all three year-related combos
            ' stay disabled.
            ComboBox1.Text = "Nessuna ordinazione emessa"
            ComboBox1.Enabled = False
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
salta:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the application folder, creating the file
            ' if it is absent. Hour and minute are not zero-padded, so 9:05 is logged as 9:5.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Loads every CodInterno from Materiale into ComboBox5, using the same count-then-read pattern
    ''' and error handling as riempianni.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo salta
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Query As String = "SELECT count(*) FROM Materiale"
        Dim objCommand2 As New OleDbCommand(Query, objConnection)
        Dim objReader2 As OleDbDataReader
        objReader2 = objCommand2.ExecuteReader()
        objReader2.Read() 'Read reads the first record from a DataReader
        Dim num As Integer
        num = objReader2(0)
        objReader2.Close()
        If num > 0 Then
            Query = "SELECT CodInterno FROM Materiale"
            Dim objCommand As New OleDbCommand(Query, objConnection)
            Dim objReader As OleDbDataReader
            objReader = objCommand.ExecuteReader()
            For i As Integer = 0 To num - 1
                objReader.Read()
                ComboBox5.Items.Add(objReader(0))
            Next
            objReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
salta:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Parameters are untyped, so the rates go into ComboBox3 as passed (text from Principale)
    ''' while FIVA1 to FIVA4 receive Integer conversions of the same values.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        'IVA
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
    ''' <summary>
    ''' Loads suppliers into ComboBox8 sorted by RagioneSociale, Cognome, Nome, keeping their IDs in
    ''' CLIENTE at matching positions.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo salta
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Query As String = "SELECT count(*) FROM Fornitori"
        Dim objCommand2 As New OleDbCommand(Query, objConnection)
        Dim objReader2 As OleDbDataReader
        objReader2 = objCommand2.ExecuteReader()
        objReader2.Read() 'Read reads the first record from a DataReader
        Dim num As Integer
        num = objReader2(0)
        objReader2.Close()
        If num > 0 Then
            Query = "SELECT ID,RagioneSociale,Cognome,Nome " & _
                     "FROM Fornitori " & _
                     "ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCommand As New OleDbCommand(Query, objConnection)
            Dim objReader As OleDbDataReader
            objReader = objCommand.ExecuteReader()
            ' ReDim without Preserve resizes the array to the row count and discards the IDs from
            ' any earlier call.
            ReDim CLIENTE(num - 1)
            For i As Integer = 0 To num - 1
                objReader.Read()
                ' A company name R with surname C and first name N is shown as "R (C N)". An empty
                ' or null RagioneSociale, where a null value's ToString gives an empty string, is
                ' shown as "C N" instead.
                If objReader(1).ToString <> "" Then
                    ComboBox8.Items.Add(objReader(1).ToString & " (" & objReader(2).ToString & " " & objReader(3).ToString & ")")
                Else
                    ComboBox8.Items.Add(objReader(2).ToString & " " & objReader(3).ToString)
                End If
                ' Stored in the same iteration as the combo item, so a selected index maps
                ' straight to its supplier ID.
                CLIENTE(i) = objReader(0)
            Next
            objReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
salta:
        ' The connection is closed again here, so it ends closed on both the success path and the
        ' error path.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
End Class
