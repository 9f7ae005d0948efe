Imports System.Math
Imports System.Data.OleDb

Partial Public Class DelFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

    Private Sub InsFattura_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Adds exactly four rows, one per configured VAT rate, so the loop below can address rows
        ' 0 to 3 by index.
        DataGridView2.Rows.Add(4)
        Dim Iga As Integer
        For Iga = 0 To 3
            ' Amounts are stored as text with a comma decimal separator, not as numbers.
            DataGridView2.Rows(Iga).Cells(0).Value = "0,00"
            Select Case Iga
                Case 0
                    DataGridView2.Rows(Iga).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(Iga).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(Iga).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(Iga).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(Iga).Cells(2).Value = "0,00"
            DataGridView2.Rows(Iga).Cells(3).Value = "0,00"
        Next Iga
        ' One totals row, starting at zero like the per-rate rows.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()

        ' Passes the same four rate texts that label the summary rows, so the rate list and the
        ' grid agree.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombonumerazione()
        riempicombofatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        ' Runs last so the edition layout decides the final title, the TextBox11 length limit and
        ' the visibility of the series selector.
        controllomoduloPLUS()
    End Sub

    Private Sub riempicombonumerazione()
        ComboBox10.Items.Clear()
        ' A single space is the first entry and is selected by default, so no letter series is
        ' preselected.
        ComboBox10.Items.Add(" ")
        ComboBox10.Items.Add("A")
        ComboBox10.Items.Add("B")
        ComboBox10.Items.Add("C")
        ComboBox10.Items.Add("D")
        ComboBox10.SelectedIndex = 0
    End Sub

    Public Function NumeroClienti()
        Dim mycommand As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim Tot As Integer = 0

        ' Opens the shared connection only when it is closed and leaves it open for the caller.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Counts rows in Fornitori, not in a customer table, whatever the function name says.
        Dim StringaSQL = "SELECT Count(*) FROM Fornitori"


        mycommand = New OleDbCommand(StringaSQL, objConnection)

        myReader = mycommand.ExecuteReader()
        myReader.Read()
        Tot = CInt(myReader(0))
        myReader.Close()

        Return Tot
    End Function


    Private Sub controllomoduloPLUS()
        ' Only the exact texts "SI" and "NO" change the layout. Any other value leaves the
        ' designer settings as they are.
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Label33.Visible = True
            ComboBox10.Visible = True
            Me.Text = "Elimina Fattura Registrata Plus"
        End If

        If Principale.TextBox7.Text = "NO" Then
            ' The standard edition limits TextBox11 to 36 characters and the Plus edition allows
            ' 200.
            TextBox11.MaxLength = 36
            Label33.Visible = False
            ComboBox10.Visible = False
            Me.Text = "Elimina Fattura Registrata"
        End If
    End Sub

    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim MyCommand2, MyCommand As OleDbCommand
        Dim myReader2, myReader As OleDbDataReader
        Dim cognomecliente As String
        Dim tot As Integer
        Dim sSql = "SELECT count(*) FROM ARTIVA "
        MyCommand2 = New OleDbCommand(sSql, objConnection)
        myReader2 = MyCommand2.ExecuteReader
        myReader2.Read()
        tot = CInt(myReader2(0))
        myReader2.Close()
        sSql = "SELECT ARTIVA FROM ARTIVA "
        MyCommand = New OleDbCommand(sSql, objConnection)
        myReader = MyCommand.ExecuteReader()

        If tot > 0 Then
            ' Reads exactly as many rows as the count query returned just before, so the count and
            ' this reader must see the same ARTIVA contents.
            For Iga As Integer = 0 To tot - 1
                myReader.Read()
                cognomecliente = myReader(0).ToString
                ComboBox6.Items.Add(cognomecliente)
            Next
            myReader.Close()
        End If

        ' Closes the shared connection, so any loader that runs afterwards must open it again
        ' itself.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub

    Private Sub riempicombofatture()
        riempianni()
    End Sub


End Class
