Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.IO
Partial Public Class InsPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Sets up the totals grids with zero values, fills the lists, and seeds the header fields. Any
    ''' error jumps to ErrorHandler and skips the remaining steps.
    ''' </summary>
    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ErrorHandler
        Dim c As Integer
        ' Adds exactly four rows, one for each configured VAT rate. The loop below indexes rows 0
        ' to 3, so both counts must match.
        Me.DataGridView2.Rows.Add(4)

        For c = 0 To 3 Step 1

            Me.DataGridView2.Rows.Item(c).Cells(0).Value = "0,00"

            Select Case c
                Case 0
                ' Only the first rate is shown as "Esente" when its text is exactly "0". The other
                ' three always get a "%" suffix, even when they are zero.
                If Principale.IVA1.Text = "0" Then

                    Me.DataGridView2.Rows.Item(c).Cells(1).Value = "Esente"
                    Else

                    Me.DataGridView2.Rows.Item(c).Cells(1).Value = Principale.IVA1.Text & "%"
                    End If
                    
                    
                Case 1
                    Me.DataGridView2.Rows.Item(c).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    Me.DataGridView2.Rows.Item(c).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    Me.DataGridView2.Rows.Item(c).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            Me.DataGridView2.Rows.Item(c).Cells(2).Value = "0,00"
            Me.DataGridView2.Rows.Item(c).Cells(3).Value = "0,00"

        Next

        ' A single row holds the two overall totals, both starting at "0,00".
        Me.DataGridView3.Rows.Add(1)


        Me.DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
        Me.DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"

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

        ' Day and month are not zero-padded, so single-digit values appear as one digit.
        Me.TextBox2.Text = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
        Exit Sub
ErrorHandler:
        ' Any nonzero error number counts as true here.
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log is appended in the application folder, and the file is created if it is
            ' missing. Erl reports only numbered source lines, so for this code it is 0.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub
    ''' <summary>
    ''' Returns the row count of Anagrafica. It opens the shared connection if it is closed and
    ''' leaves it open.
    ''' </summary>
    Public Function NumeroClienti()
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim strQuery As Object
        Dim intNumClienti As Integer
        intNumClienti = 0

        ' State 0 is ConnectionState.Closed.
        If objConnection.State = 0 Then
            objConnection.Open()
        End If
        strQuery = "SELECT Count(*) FROM Anagrafica"
        objCommand = New OleDbCommand(strQuery, objConnection)

        objReader = objCommand.ExecuteReader()
        ' Count(*) always yields one row, so this Read always finds data.
        objReader.Read()
        intNumClienti = objReader.Item(0)
        objReader.Close()
        Return intNumClienti
    End Function
    ''' <summary>
    ''' Fills ComboBox6 with every ARTIVA value. The rows are counted first, and exactly that many
    ''' are then read.
    ''' </summary>
    Private Sub riempiartiva()

        If objConnection.State = 0 Then
            objConnection.Open()
        End If
        Dim strQuery As Object
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim sTipoPagamento As String
        Dim i As Integer
        Dim numpag As Integer
        strQuery = "SELECT count(*) FROM ARTIVA "
        Dim objCommand1 As OleDbCommand
        Dim objReader1 As OleDbDataReader
        objCommand1 = New OleDbCommand(strQuery, objConnection)

        objReader1 = objCommand1.ExecuteReader()
        objReader1.Read()
        numpag = objReader1.Item(0)
        objReader1.Close()
        strQuery = "SELECT ARTIVA FROM ARTIVA "
        objCommand = New OleDbCommand(strQuery, objConnection)

        objReader = objCommand.ExecuteReader()
        If numpag > 0 Then
            For i = 0 To numpag - 1 Step 1
                objReader.Read()
                sTipoPagamento = objReader.Item(0).ToString
                ComboBox6.Items.Add(sTipoPagamento)

            Next
            objReader.Close()
        End If
        ' State 1 is Open. This closes the shared connection, so later callers must reopen it.
        If objConnection.State = 1 Then
            objConnection.Close()
        End If

    End Sub


End Class
