' Runs a sales form that reads warehouses from a database file and hands the actual sale and
' saving work to other methods. The connection is built from the file path in Principale.TextBox5
' and is opened and closed within riempicombomagazzini, which fills ComboBox1 with warehouse names
' and MAGAZZINO with their IDs at matching indexes. Loading the form calls ControllaROL, then
' shows or hides the admin-only controls based on the user text in Principale.TextBox1. Button1
' calls Vendi, and closing the form calls SalvaListaVendite only when DataGridView1 has rows.
Imports MySql.Data.MySqlClient
Imports System.Data.Odbc
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Net
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D


Partial Public Class Vendita
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label


#Region "DECLARATION"
    ''' <summary>
    ''' The path is read once, when the form object is constructed, so changing Principale.TextBox5
    ''' afterwards does not affect this instance.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Public WithEvents TCP00 As WebClient

    ''' <summary>
    ''' Index i holds the ID of the warehouse shown at ComboBox1 index i. For example, names sorted
    ''' as "Centrale", "Nord" with IDs 7 and 3 give MAGAZZINO(1) = 3 for the second entry.
    ''' </summary>
    Dim MAGAZZINO() As Integer
#End Region

    Private Sub Vendita_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' With an empty grid, closing skips the save entirely.
        If Me.DataGridView1.Rows.Count > 0 Then
            SalvaListaVendite()
        End If

    End Sub


    Private Sub Vendita_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ControllaROL()

        ' Only the exact text "Amministratore" shows TextBox4, Label4 and CheckBox1. TextBox9 is
        ' enabled only in the admin branch, and otherwise keeps its designer state.
        If Principale.TextBox1.Text <> "Amministratore" Then

            Me.TextBox4.Visible = False
            Me.Label4.Visible = False
            Me.CheckBox1.Visible = False

        Else

            Me.TextBox4.Visible = True
            Me.Label4.Visible = True
            Me.TextBox9.Enabled = True
            Me.CheckBox1.Visible = True

        End If

        ' These defaults are set after the role check, so every user starts with RadioButton1
        ' selected and TextBox13 at "0".
        Me.RadioButton1.Checked = True
        Me.TextBox13.Text = "0"

    End Sub

    Private Sub riempicombomagazzini()
        On Error GoTo errorHandler

        ComboBox1.Items.Clear()
        Dim intI As Integer
        Dim strSql As String

        ' The method opens the connection only if it is closed, and closes it again before the
        ' normal exit.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        'Determino il numero di utenze inserite
        strSql = ("SELECT count(*) FROM Magazzino")
        Dim objCommand As New OleDbCommand(strSql, objConnection)
        Dim objReader As OleDbDataReader = objCommand.ExecuteReader()
        objReader.Read()
        ' This count both sizes the ID array and bounds the read loop below, so exactly that many
        ' rows are read from the second query.
        Dim intNumUtenze As Integer = objReader.Item(0)
        objReader.Close()

        ' With no warehouses, the user is told to add one and the form closes, because a sale
        ' needs a source warehouse.
        If intNumUtenze > 0 Then
            ComboBox1.Enabled = True
            ComboBox1.Text = ""
            strSql = "SELECT ID,Nome FROM Magazzino ORDER BY Nome"
            Dim objCommand2 As New OleDbCommand(strSql, objConnection)
            Dim objReader2 As OleDbDataReader = objCommand2.ExecuteReader()
            ' Reallocating discards the IDs of any earlier fill, keeping the array in step with
            ' the cleared combo items.
            ReDim MAGAZZINO(intNumUtenze)
            For intI = 0 To intNumUtenze - 1
                objReader2.Read()
                ComboBox1.Items.Add(objReader2.Item(1))
                ' The name is added to the combo and its ID is stored at the same position, which
                ' keeps the two lists aligned.
                MAGAZZINO(intI) = objReader2.Item(0)
            Next
            objReader2.Close()

        Else
            ComboBox1.Enabled = False
            ComboBox1.Text = "Nessun magazzino"
            MsgBox("Prima di poter scaricare la merce" & vbCr & "bisogna inserire almeno un magazzino" & vbCr & "e quindi procedere al carico merce.", MsgBoxStyle.Information)
            ' Close does not stop execution here, so the connection is still closed on the line
            ' after this block.
            Me.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' This exit keeps the normal path from falling into the error handler.
        Exit Sub
        Dim strMsg As String
errorHandler:

        If Err.Number <> 0 Then
            ' Open resources are released first, so a failed query does not leave the database
            ' file held open.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection IsNot Nothing AndAlso objConnection.State <> ConnectionState.Closed Then objConnection.Close()
            strMsg = "Unexpected error" + Err.Number.ToString & " in Form " + Me.Name.ToString + ControlChars.NewLine + "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(strMsg)

            ' Each error appends one line to Error.log in the program folder. Parts of the time
            ' are not zero-padded, so 9:05 is written as "9:5".
            File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description & ControlChars.NewLine)

            Exit Sub
        End If
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        ' Only digits and backspace (character code 8) get through: '5' passes, while 'a', '-' and
        ' '.' are blocked.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Vendi()

        ' When CheckBox2 is ticked, focus goes back to TextBox1 after each sale.
        If CheckBox2.Checked = True Then

            TextBox1.Focus()

        End If

    End Sub

End Class
