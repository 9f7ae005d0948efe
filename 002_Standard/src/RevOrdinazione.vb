' Prepares a form with two summary grids and a set of drop-down lists, filled from an Access
' database through Jet OLE DB. On load, the form seeds the grids with zero values and then calls
' the fill helpers in a fixed order. All helpers share the single connection field. Each one opens
' the connection if it is closed, runs a Count(*) query to learn how many rows exist, reads
' exactly that many rows from a second query, and closes the connection again. Errors are shown in
' a message box and appended to Error.log in the startup folder.
Imports System.Data.OleDb
Partial Public Class RevOrdinazione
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
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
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
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' The connection string is built when the form instance is created, so Principale.TextBox5
    ''' must already hold the database file path by then. Changing that text box later does not
    ''' affect this instance.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' Only FIVA1 to FIVA4 are Integer; ARTIVA has its own As Object clause. The four integers are
    ''' set by riempiiva from the rate texts.
    ''' </summary>
    Private ARTIVA As Object, FIVA1, FIVA2, FIVA3, FIVA4 As Integer

    Private Sub RevOrdinazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Errors inside the fill helpers that lack their own handler also jump here. The label is
        ' reached in normal flow as well, so the Err.Number test is what separates success from
        ' failure.
        On Error GoTo errore
        ' Adds four rows, one per VAT rate, indexed 0 to 3 by the loop below.
        DataGridView2.Rows.Add(4)

        For i As Integer = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    ' Column 1 shows the rate with a percent sign, so an IVA1 text of "22" becomes
                    ' "22%". Columns 0, 2 and 3 start as the comma-decimal text "0,00".
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA1.Text & "%"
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
        ' A single row holds the grand totals, both starting at "0,00".
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' Each helper manages the shared connection itself, so the order of these calls does not
        ' depend on the connection being left open.
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        ' Passes the four rate texts from Principale, which riempiiva both lists and stores as
        ' integers.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()
        ' Default values are written only after every list has been filled.
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"


' When Err.Number is zero (normal completion), nothing below runs.
errore:
        If Err.Number <> 0 Then
            ' A helper interrupted mid-query may have left the connection open, so it is closed
            ' here before reporting.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf _
                        & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error, with unpadded day/month/year and hour:minute.
            ' AppendAllText creates the file if it does not exist.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Has no As clause, so it returns Object. It counts the rows of the Fornitori table and does
    ''' not close the connection afterwards.
    ''' </summary>
    Public Function NumeroClienti()
        Dim num As Integer = 0
        Dim comando As OleDbCommand
        Dim dr As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As Object
        sql = "SELECT Count(*) FROM Fornitori"
        comando = New OleDbCommand(sql, objConnection)
        dr = comando.ExecuteReader
        dr.Read()
        ' Count(*) arrives as a numeric value and is converted to Integer on assignment.
        num = dr(0)
        dr.Close()
        Return num
    End Function

    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim comando, comando2 As OleDbCommand
        Dim dr, dr2 As OleDbDataReader
        Dim out As String
        Dim sql As Object
        Dim numero As Integer
        ' The count is read first, and the loop below reads exactly that many rows from the second
        ' query. The two queries must run on the same table with no filter so the numbers match.
        sql = "SELECT count(*) FROM ARTIVA "
        comando2 = New OleDbCommand(sql, objConnection)
        dr2 = comando2.ExecuteReader
        dr2.Read()
        numero = dr2(0)
        dr2.Close()
        sql = "SELECT ARTIVA FROM ARTIVA "
        comando = New OleDbCommand(sql, objConnection)
        dr = comando.ExecuteReader
        ' With numero 3, the loop runs for ii = 0, 1 and 2, reading one row each time. With numero
        ' 0, the loop is skipped and the reader is closed unread.
        If numero > 0 Then
            For ii As Integer = 0 To numero - 1
                dr.Read()
                ' ToString turns each cell into text, so a DBNull value becomes an empty string.
                out = dr(0).ToString
                ComboBox6.Items.Add(out)
            Next
        End If
        dr.Close()
        ' This helper has no handler of its own, so an error here propagates to
        ' RevOrdinazione_Load's handler, which closes the connection.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub riempicombofatture()
        ' The invoice-combo step consists only of filling the list of years.
        riempianni()
    End Sub

    Private Sub riempianni()
        On Error GoTo errore
        Dim com As New OleDbCommand
        com.Connection = objConnection
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As Object
        Dim Maxnumero As Integer

        ' Jet SQL has no COUNT(DISTINCT ...), so the distinct years are counted through a derived
        ' table.
        sql = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Ordinazioni)"
        Dim comando = New OleDbCommand(sql, objConnection)
        Dim dr = comando.ExecuteReader
        dr.Read()
        Maxnumero = dr(0)
        dr.Close()
        ' The list is cleared before filling, so calling this again does not duplicate years.
        ComboBox1.Items.Clear()
        If Maxnumero <> 0 Then
            sql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Ordinazioni)"
            Dim comando2 As New OleDbCommand(sql, objConnection)
            Dim dr1 As OleDbDataReader
            dr1 = comando2.ExecuteReader
            For q As Integer = 0 To Maxnumero - 1
                dr1.Read()
                ComboBox1.Items.Add(dr1(0))
            Next
            dr1.Close()
            ' The combo shows a prompt until a year is picked. With no orders (count 0), it is
            ' disabled and shows a message instead.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuna ordinazione emessa"
            ComboBox1.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf _
                        & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    Private Sub riempicodici()
        On Error GoTo errore
        ' The list is cleared first for the same reason as the year list, so refills do not
        ' duplicate codes.
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim numero As Integer
        Dim sql As Object
        sql = "SELECT count(*) FROM Materiale"
        Dim comando1 = New OleDbCommand(sql, objConnection)
        Dim dr1 = comando1.ExecuteReader
        dr1.Read()
        numero = dr1(0)
        dr1.Close()
        If numero > 0 Then
            sql = "SELECT CodInterno FROM Materiale"
            Dim comando3 As OleDbDataReader
            Dim comando2 As New OleDbCommand(sql, objConnection)
            comando3 = comando2.ExecuteReader
            ' Reads as many rows as the preceding count reported and adds each CodInterno value as
            ' its raw object.
            For q As Integer = 0 To numero - 1
                comando3.Read()
                ComboBox5.Items.Add(comando3(0))
            Next
            comando3.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf _
                        & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' The parameters have no type, so they are Object. The combo receives the values as passed,
    ''' the rate texts from Principale.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        ' Assigning to the Integer fields converts the text, so "10" becomes 10. A non-numeric
        ' rate raises an error, which is handled by the caller's handler because this method has
        ' none.
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub


End Class
