' Lists the "Buste" envelope records of Table08 in a grid and proposes the next numbers for a new
' envelope, reading everything from a MySQL database over one shared connection. On load the form
' either copies client, lens and amount values from the client card or starts from zeros, then
' fills the grid and works out the numbering. riempilista loads the envelopes, filtered by the
' client chosen in ComboBox1 when there is one, and calls recuperaDati for each row to fill names
' and descriptions from other tables. Each method opens the shared connection when it is closed;
' riempilista and Calcolanumerazione close it at the end, while recuperaDati and NumeroClienti
' leave it open.
Imports System.Data.SqlClient
Imports System.ServiceModel.Channels
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Drawing.Drawing2D
Partial Public Class zStampabusta
    Inherits System.Windows.Forms.Form

    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

    ''' <summary>
    ''' Built once when the form object is created, from what the address, database, user and
    ''' password boxes on Principale hold at that moment; later edits there do not reach this
    ''' connection.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Client IDs in the same order as the ComboBox1 items: riempilista reads
    ''' CLIENTE(ComboBox1.SelectedIndex) to filter by the chosen client, so the array and the combo
    ''' must stay aligned.
    ''' </summary>
    Dim CLIENTE() As Integer

    Private Sub zStampabusta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Opened from the client card: values are copied from zSchedaCliente, empty numeric boxes
        ' fall back to "0", and the client combo and buttons 3 and 5 are locked.
        If Principale.BustaCLi.Text = "SchedaCliente" Then
            Me.TextBox1.Text = zSchedaCliente.TextBox35.Text
            Try
                ' Drops the first 14 characters and the last one of the combo text; a 20-character
                ' text yields characters 14 to 18. Text shorter than 15 characters makes Substring
                ' throw, and the box gets "0".
                Me.TextBox2.Text = zSchedaCliente.ComboBox2.Text.Substring(14, zSchedaCliente.ComboBox2.Text.ToString.Length - 15)
            Catch ex As Exception
                Me.TextBox2.Text = "0"
            End Try
            If zSchedaCliente.TextBox46.Text <> "" Then
                Me.TextBox12.Text = zSchedaCliente.TextBox46.Text
            Else
                Me.TextBox12.Text = "0"
            End If
            If zSchedaCliente.TextBox47.Text <> "" Then
                Me.TextBox4.Text = zSchedaCliente.TextBox47.Text
            Else
                Me.TextBox4.Text = "0"
            End If
            If zSchedaCliente.TextBox48.Text <> "" Then
                Me.TextBox5.Text = zSchedaCliente.TextBox48.Text
            Else
                Me.TextBox5.Text = "0"
            End If
            Me.Button3.Enabled = False
            Me.Button5.Enabled = False
            Me.Button4.Visible = True
            Me.Button6.Visible = False
            Me.ComboBox1.Enabled = False
            ' RadioButton4 checked on the card selects RadioButton6 here; any other state selects
            ' RadioButton7.
            If zSchedaCliente.RadioButton4.Checked = True Then
                Me.RadioButton6.Checked = True
            Else
                Me.RadioButton7.Checked = True
            End If
        Else
            ' Opened on its own: every value starts at "0" and RadioButton8 is selected.
            Me.TextBox1.Text = "0"
            Me.TextBox2.Text = "0"
            Me.TextBox12.Text = "0"
            Me.TextBox4.Text = "0"
            Me.TextBox5.Text = "0"
            Me.Button4.Visible = False
            Me.Button3.Enabled = False
            Me.Button5.Enabled = False
            Me.RadioButton8.Checked = True
        End If
        ' riempilista reads the ComboBox1 selection and Calcolanumerazione counts envelopes for
        ' the client in TextBox1, so both run only after the boxes above are set.
        riempicomboclienti()
        riempilista()
        Calcolanumerazione()
    End Sub

    Private Sub riempilista()
        DataGridView1.Rows.Clear()
        Dim query As String = ""
        Dim myCommand As MySqlCommand
        Dim reader0 As MySqlDataReader
        Dim queryCliente As String = ""
        queryCliente = ""
        Dim c As Integer
        ' With no selection (index -1) the filter stays empty and every envelope is listed.
        If ComboBox1.SelectedIndex <> -1 Then
            queryCliente = " AND CampoA1='" & CLIENTE(ComboBox1.SelectedIndex).ToString & "'"
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The count fixes how many grid rows are added and how many reads the loop makes, so it
        ' uses the same filter as the main query.
        query = "SELECT count(*) FROM Table08 WHERE CODICE='Buste'" & queryCliente
        myCommand = New MySqlCommand(query, objConnection)
        reader0 = myCommand.ExecuteReader()
        reader0.Read()
        c = reader0.Item(0)
        reader0.Close()
        If c > 0 Then
            query = "SELECT ID,CampoA17,CampoA18,Data01,CampoA1,"
            query = query & "CampoA2, CampoA5, CampoA3, CampoA4,"
            query = query & "CampoD1,CampoD2,CampoD3,CampoD4,CampoD5,CampoV1,"
            query = query & "CampoA7,CampoA8,CampoA9,CampoA10,"
            query = query & "CampoA11,CampoA12,CampoA13,CampoA14,CampoA15,CampoA16,"
            query = query & "Data02,Data03,Data04,CampoA6"
            query = query & " FROM Table08 WHERE CODICE='Buste'" & queryCliente
            Dim myCommand1 As MySqlCommand
            Dim reader As Common.DbDataReader
            myCommand1 = New MySqlCommand(query, objConnection)
            ' The envelopes are read whole first: recuperaDati runs its queries on the same connection.
            Dim Buste As New DataTable
            Buste.Load(myCommand1.ExecuteReader())
            reader = Buste.CreateDataReader()

            Dim g As Integer
            For g = 0 To c - 1
                reader.Read()
                With DataGridView1
                    .Rows.Add(1)
                    ' Columns 0 to 4 take ID, CampoA17, CampoA18, the trimmed Data01 and the
                    ' client ID CampoA1.
                    .Item(0, g).Value = reader.Item(0)
                    .Item(1, g).Value = reader.Item(1)
                    .Item(2, g).Value = reader.Item(2)
                    ' Keeps only the first 10 characters, which is the date part when the date is
                    ' written with a two-digit day and month and a four-digit year. A shorter text
                    ' is shown as it is.
                    .Item(3, g).Value = Strings.Left(reader.Item(3).ToString, 10)
                    .Item(4, g).Value = reader.Item(4)
                    ' Columns 5, 8, 10 and 12 are left out here; recuperaDati fills them with the
                    ' client name, frame model and right and left lens types.
                    .Item(6, g).Value = reader.Item(5)
                    .Item(7, g).Value = reader.Item(6)
                    .Item(9, g).Value = reader.Item(7)
                    .Item(11, g).Value = reader.Item(8)
                    .Item(11, g).Value = reader.Item(8)
                    ' Column 13 joins CampoD1 to CampoD5 with +, and column 14 is that total less
                    ' CampoV1; values 50, 120, 120, 0, 0 and 90 give 290 and 200.
                    .Item(13, g).Value = reader.Item(9) + reader.Item(10) + reader.Item(11) + reader.Item(12) + reader.Item(13)
                    .Item(14, g).Value = reader.Item(9) + reader.Item(10) + reader.Item(11) + reader.Item(12) + reader.Item(13) - reader.Item(14)
                    ' The status checks run in this order and each match overwrites column 15, so
                    ' the latest stage marked "Si" wins: CampoA7 and CampoA9 both "Si" show
                    ' "Rientrata". Columns 28 to 31 receive each flag only when it is "Si".
                    If reader.Item(15) = "Si" Then
                        .Item(15, g).Value = "Compilata"
                        .Item(28, g).Value = reader.Item(15)
                    End If
                    If reader.Item(16) = "Si" Then
                        .Item(15, g).Value = "Inviata"
                        .Item(29, g).Value = reader.Item(16)
                    End If
                    If reader.Item(17) = "Si" Then
                        .Item(15, g).Value = "Rientrata"
                        .Item(30, g).Value = reader.Item(17)
                    End If
                    If reader.Item(18) = "Si" Then
                        .Item(15, g).Value = "Ritirata"
                        .Item(31, g).Value = reader.Item(18)
                    End If
                    .Item(16, g).Value = reader.Item(19)
                    .Item(17, g).Value = reader.Item(20)
                    .Item(18, g).Value = reader.Item(21)
                    .Item(19, g).Value = reader.Item(22)
                    .Item(20, g).Value = reader.Item(23)
                    .Item(21, g).Value = reader.Item(24)
                    .Item(22, g).Value = reader.Item(9)
                    .Item(23, g).Value = reader.Item(10)
                    .Item(24, g).Value = reader.Item(11)
                    .Item(25, g).Value = reader.Item(12)
                    .Item(26, g).Value = reader.Item(13)
                    .Item(27, g).Value = reader.Item(14)
                    .Item(32, g).Value = reader.Item(25)
                    .Item(33, g).Value = reader.Item(26)
                    .Item(34, g).Value = reader.Item(27)
                    .Item(35, g).Value = reader.Item(28)
                    ' Passes CampoA1, CampoA5, CampoA3 and CampoA4 as the client, frame, right
                    ' lens and left lens IDs, with g as the grid row to fill.
                    recuperaDati(reader.Item(4), reader.Item(6), reader.Item(7), reader.Item(8), g)
                End With
            Next g
            reader.Close()
        End If
        ' recuperaDati leaves the connection open after each row, so it is closed once here when
        ' the loop ends.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Four independent lookups, each in its own Try: when no row matches, Read returns False and
    ''' reader.Item throws, so the cell gets "Sconosciuto" or "Sconosciuta" and the other lookups
    ''' still run. ii is the grid row written to.
    ''' </summary>
    Private Sub recuperaDati(ByVal IDCliente, ByVal IDMontatura, ByVal IDLenteDX, ByVal IDLenteSX, ByVal ii)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim reader As MySqlDataReader = Nothing
        Try
            Dim query As Object
            query = "SELECT Cognome,Nome FROM Anagrafica WHERE ID=@id"
            Dim myCommand As New MySqlCommand(query, objConnection)
            myCommand.Parameters.AddWithValue("@id", IDCliente)
            reader = myCommand.ExecuteReader()
            reader.Read()
            DataGridView1.Item(5, ii).Value = reader.Item(0) & " " & reader.Item(1)
            reader.Close()
        Catch ex As Exception
            ' The reader is closed before the next command runs, because the connection carries
            ' only one open reader at a time; the three blocks below follow the same rule.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            DataGridView1.Item(5, ii).Value = "Sconosciuto"
        End Try

        Try
            Dim query As Object
            query = "SELECT Modello FROM Montature WHERE ID=@id"
            Dim myCommand As New MySqlCommand(query, objConnection)
            myCommand.Parameters.AddWithValue("@id", IDMontatura)
            reader = myCommand.ExecuteReader()
            reader.Read()
            DataGridView1.Item(8, ii).Value = reader.Item(0)
            reader.Close()
        Catch ex As Exception
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            DataGridView1.Item(8, ii).Value = "Sconosciuta"
        End Try

        Try
            Dim query As Object
            query = "SELECT TipoLente FROM Dettagliolentedx WHERE Lente=@lente"
            Dim myCommand As New MySqlCommand(query, objConnection)
            myCommand.Parameters.AddWithValue("@lente", IDLenteDX)
            reader = myCommand.ExecuteReader()
            reader.Read()
            DataGridView1.Item(10, ii).Value = reader.Item(0)
            reader.Close()
        Catch ex As Exception
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            DataGridView1.Item(10, ii).Value = "Sconosciuta"
        End Try

        Try
            Dim query As Object
            query = "SELECT TipoLente FROM Dettagliolentesx WHERE Lente=@lente"
            Dim myCommand As New MySqlCommand(query, objConnection)
            myCommand.Parameters.AddWithValue("@lente", IDLenteSX)
            reader = myCommand.ExecuteReader()
            reader.Read()
            DataGridView1.Item(12, ii).Value = reader.Item(0)
            reader.Close()
        Catch ex As Exception
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            DataGridView1.Item(12, ii).Value = "Sconosciuta"
        End Try
    End Sub

    ''' <summary>
    ''' Fills TextBox3 with the next envelope number overall and TextBox13 with the next number of
    ''' the current year for the client in TextBox1.
    ''' </summary>
    Private Sub Calcolanumerazione()
        Dim query As String = ""
        Dim myCommand As MySqlCommand
        Dim reader0, reader As MySqlDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        query = "SELECT MAX(CampoA17) FROM Table08 WHERE CODICE='Buste'"
        myCommand = New MySqlCommand(query, objConnection)
        reader = myCommand.ExecuteReader()
        reader.Read()
        ' MAX over no matching rows returns NULL, whose text is empty, so the first envelope gets
        ' 1; otherwise a maximum of 41 gives 42, after Int drops any fraction.
        If reader.Item(0).ToString <> "" Then
            Me.TextBox3.Text = Int(reader.Item(0)) + 1
        Else
            Me.TextBox3.Text = "1"
        End If
        reader.Close()

        ' Both bounds are excluded: the last day of the previous year and the first day of the
        ' next, so only envelopes dated in the current year are counted.
        query = "SELECT Count(*) FROM Table08 WHERE CODICE='Buste' AND CampoA1=@cliente AND Data01>'" & Date.Now.AddYears(-1).Year & "-12-31' AND Data01<'" & Date.Now.AddYears(+1).Year & "-01-01'"
        myCommand = New MySqlCommand(query, objConnection)
        myCommand.Parameters.AddWithValue("@cliente", Me.TextBox1.Text)
        reader0 = myCommand.ExecuteReader()
        reader0.Read()
        If reader0.Item(0).ToString <> "" Then
            ' The + is evaluated before the & joins, so the count plus one is appended: three
            ' envelopes this year give "'YY - 4", where YY is the last two digits of the year.
            Me.TextBox13.Text = "'" & Date.Now.Year.ToString.Substring(2, 2) & " - " & Int(reader0.Item(0)) + 1
        Else
            Me.TextBox13.Text = "'" & Date.Now.Year.ToString.Substring(2, 2) & " - " & "1"
        End If
        reader0.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Counts every row of Anagrafica; it opens the shared connection when closed and returns
    ''' without closing it.
    ''' </summary>
    Function NumeroClienti()
        Dim reader As MySqlDataReader
        Dim myCommand1 As MySqlCommand
        Dim numerocliente As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim queryt As Object
        queryt = "SELECT Count(*) FROM Anagrafica"
        myCommand1 = New MySqlCommand(queryt, objConnection)
        reader = myCommand1.ExecuteReader()
        reader.Read()
        numerocliente = reader.Item(0)
        reader.Close()
        Return numerocliente
    End Function
End Class
