Imports MySql.Data.MySqlClient

Partial Public Class zDelFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox

    Private Sub DelFattura_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Text is converted to a number for this comparison; only a nonzero value means online
        ' invoices are in use and locks may be held.
        If Principale.TextBoxFOL.Text <> 0 Then
            ' The modify and insert invoice forms use the same locks, so they are released only
            ' when neither of those forms is still open.
            If zModFattura.Visible = False And zInsFattura.Visible = False Then
                SbloccaFattureOnline()
            End If
        End If
    End Sub

    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Four rows, one per VAT rate; row index p maps to IVA1 through IVA4.
        DataGridView2.Rows.Add(4)
        Dim p As Integer
        For p = 0 To 3
            ' Amounts use a comma as the decimal separator, for example "0,00".
            DataGridView2.Rows(p).Cells(0).Value = "0,00"
            If p = 0 Then
                DataGridView2.Rows(p).Cells(1).Value = Principale.IVA1.Text & "%"
            End If
            If p = 1 Then
                DataGridView2.Rows(p).Cells(1).Value = Principale.IVA2.Text & "%"
            End If
            If p = 2 Then
                DataGridView2.Rows(p).Cells(1).Value = Principale.IVA3.Text & "%"
            End If
            If p = 3 Then
                DataGridView2.Rows(p).Cells(1).Value = Principale.IVA4.Text & "%"
            End If
            DataGridView2.Rows(p).Cells(2).Value = "0,00"
            DataGridView2.Rows(p).Cells(3).Value = "0,00"
        Next

        ' Single totals row, zeroed until amounts are entered.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()

        ' The rates are passed in the same order as the summary grid rows.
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
        ' Must run after riempicombonumerazione, because it sets whether ComboBox10 is enabled and
        ' would otherwise be overridden.
        controllomoduloPLUS()
    End Sub
    Private Sub riempicombonumerazione()
        ComboBox10.Items.Clear()
        ' The blank entry at index 0 is the default numbering series.
        ComboBox10.Items.Add(" ")
        ComboBox10.Items.Add("A")
        ComboBox10.Items.Add("B")
        ComboBox10.Items.Add("C")
        ComboBox10.Items.Add("D")
        ComboBox10.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Count(*) always returns one row; the connection is left open for the caller.
    ''' </summary>
    Function NumeroClienti()
        Dim objCount As MySqlCommand
        Dim objCountReader As MySqlDataReader

        Dim Count As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim CountString = "SELECT Count(*) FROM Anagrafica"
        objCount = New MySqlCommand(CountString, objConnection)
        objCountReader = objCount.ExecuteReader
        objCountReader.Read()
        Count = CInt(objCountReader.Item(0))
        objCountReader.Close()
        Return Count

    End Function
    Private Sub controllomoduloPLUS()
        ' Only the exact texts "SI" and "NO" are handled; any other value keeps the designer's
        ' title, length limit and control states.
        If Principale.TextBox7.Text = "SI" Then
            ' The plus mode allows 200 characters here, against 36 in the standard mode.
            TextBox11.MaxLength() = 200
            Label33.Visible = True
            ComboBox10.Enabled = True
            Me.Text = "iNet - Elimina Fattura Plus"
        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength() = 36
            Label33.Visible = False
            ComboBox10.Enabled = False
            Me.Text = "iNet - Elimina Fattura"
        End If
    End Sub
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCom As MySqlCommand
        Dim objcom2 As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim objReader2 As MySqlDataReader
        Dim t As String
        Dim j As Integer
        Dim Dim_string

        Dim_string = ("SELECT count(*) FROM ARTIVA ")
        objcom2 = New MySqlCommand(Dim_string, objConnection)
        objReader2 = objcom2.ExecuteReader
        objReader2.Read()
        j = objReader2.Item(0)
        objReader2.Close()


        Dim_string = ("SELECT ARTIVA FROM ARTIVA ")
        objCom = New MySqlCommand(Dim_string, objConnection)
        objReader = objCom.ExecuteReader

        ' The loop reads exactly the count taken by the first query, one row per iteration.
        If j > 0 Then
            For i As Integer = 0 To j - 1
                objReader.Read()
                t = objReader.Item(0).ToString
                ComboBox6.Items.Add(t)
            Next
            objReader.Close()
        End If

        ' Each fill routine opens the connection itself if it is closed, so closing it here does
        ' not break the routines called after this one.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub riempicombofatture()
        riempianni()
    End Sub

End Class
