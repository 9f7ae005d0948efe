' Shows a grid of records with CODICE 'Buste' from Table08 and prepares header values for a new
' one, all over the shared objConnection. The load handler fills the text boxes either from the
' SchedaCliente form or with zeros. riempilista reads the matching records, optionally filtered by
' the client chosen in ComboBox1, and calls recuperaDati once per grid row to turn the stored IDs
' into names. Calcolanumerazione works out the next overall number and a per-client sequence for
' the year in NumericUpDown1. Each method opens objConnection if it is closed; riempilista and
' Calcolanumerazione close it at the end, while recuperaDati and NumeroClienti leave it open.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO.File
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Math.Round
Imports Microsoft.Office.Interop

Partial Public Class Stampabusta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid columns and controls are declared WithEvents so that handlers elsewhere in the class
    ''' can attach to them with Handles.
    ''' </summary>
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column29 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column30 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column31 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column32 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column33 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column34 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column35 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column36 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox

    Private Sub Stampabusta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form is opened from the client card only when Principale.BustaCLi holds
        ' "SchedaCliente"; any other text takes the blank path with zeros.
        If Principale.BustaCLi.Text = "SchedaCliente" Then
            TextBox1.Text = SchedaCliente.TextBox35.Text
            Try
                ' Drops the first three characters and the last one of the combo text, so "ID 42)"
                ' gives "42". Text shorter than four characters makes Substring throw, and
                ' TextBox2 then falls back to "0".
                TextBox2.Text = SchedaCliente.ComboBox2.Text.Substring(3, SchedaCliente.ComboBox2.Text.ToString.Length - 4)
            Catch ex As Exception
                TextBox2.Text = "0"
            End Try
            ' Empty fields on the client card become "0" so that later code always finds a value.
            If SchedaCliente.TextBox46.Text <> "" Then
                TextBox12.Text = SchedaCliente.TextBox46.Text
            Else
                TextBox12.Text = "0"
            End If
            If SchedaCliente.TextBox47.Text <> "" Then
                TextBox4.Text = SchedaCliente.TextBox47.Text
            Else
                TextBox4.Text = "0"
            End If
            If SchedaCliente.TextBox48.Text <> "" Then
                TextBox5.Text = SchedaCliente.TextBox48.Text
            Else
                TextBox5.Text = "0"
            End If
            ' When the form is opened from the client card, the client is fixed, so the client
            ' combo and two buttons are disabled and Button4 is shown in place of Button6.
            Button3.Enabled = False
            Button5.Enabled = False
            Button4.Visible = True
            Button6.Visible = False
            ComboBox1.Enabled = False

            ' RadioButton4 on the client card maps to RadioButton6; any other state maps to
            ' RadioButton7.
            If SchedaCliente.RadioButton4.Checked = True Then
                RadioButton6.Checked = True
            Else
                RadioButton7.Checked = True
            End If
        Else
            TextBox1.Text = "0"
            TextBox2.Text = "0"
            TextBox12.Text = "0"
            TextBox4.Text = "0"
            TextBox5.Text = "0"
            Button4.Visible = False
            Button3.Enabled = False
            Button5.Enabled = False
            RadioButton8.Checked = True
        End If

    End Sub
    ''' <summary>
    ''' Fills DataGridView1 with one row per record and computes totals and a status for each row.
    ''' It then calls recuperaDati, which writes the names into columns 5, 8, 10 and 12.
    ''' </summary>
    Private Sub riempilista()
        Dim sqlStringa As String
        Dim cmd1 As OleDbCommand
        Dim myReader1 As OleDbDataReader
        Dim conta As Integer
        Dim sql As String = ""
        Dim recordaggiunto As Integer
        Dim ID As Integer
        Dim DataC As String
        Dim DataR As String
        Dim giorn As String
        Dim mes As String
        Dim cliente As String
        Dim lente As String
        Dim montatura As String
        Dim estensione As String
        Dim defl As String
        ' Clearing first makes new rows start at index 0, so the loop counter ii is also the grid
        ' row index.
        DataGridView1.Rows.Clear()
        Dim strCliente As String = ""
        Dim valoreCliente As String = ""
        ' TRASCRIZIONE
        Dim rowCount As Integer
        sql = ""
        strCliente = ""
        ' CLIENTE is indexed by the combo's selected position. With nothing selected, no client
        ' filter is added and every 'Buste' record is listed.
        If (ComboBox1.SelectedIndex <> -1) Then
            valoreCliente = Me.CLIENTE(ComboBox1.SelectedIndex).ToString
            strCliente = " AND CampoA1=?"
        End If

        'valuta l'aggiunta del criterio cliente
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' The count is taken first with the same filter and parameter. It decides whether the full
        ' query runs at all and how many times the loop reads.
        sql = "SELECT count(*) FROM Table08 WHERE CODICE='Buste'" & strCliente

        Dim cmd5 As OleDbCommand
        cmd5 = New OleDbCommand(sql, objConnection)
        If strCliente <> "" Then
            cmd5.Parameters.AddWithValue("?", valoreCliente)
        End If

        Dim myReader5 As OleDbDataReader
        myReader5 = cmd5.ExecuteReader

        myReader5.Read()
        rowCount = myReader5(0)
        myReader5.Close()
        If rowCount > 0 Then
            sql = "SELECT ID,CampoA17,CampoA18,Data01,CampoA1,"
            sql = sql & "CampoA2, CampoA5, CampoA3, CampoA4,"
            sql = sql & "CampoD1,CampoD2,CampoD3,CampoD4,CampoD5,CampoV1,"
            sql = sql & "CampoA7,CampoA8,CampoA9,CampoA10,"
            sql = sql & "CampoA11,CampoA12,CampoA13,CampoA14,CampoA15,CampoA16,"
            sql = sql & "Data02,Data03,Data04,CampoA6"


            sql = sql & " FROM Table08 WHERE CODICE='Buste'" & strCliente
            Dim cmd3 As OleDbCommand
            cmd3 = New OleDbCommand(sql, objConnection)
            If strCliente <> "" Then
                cmd3.Parameters.AddWithValue("?", valoreCliente)
            End If

            Dim myReader3 As OleDbDataReader
            myReader3 = cmd3.ExecuteReader
            Try
            ' The loop reads exactly rowCount rows, so the grid size comes from the count query
            ' rather than from Read's return value.
            For ii = 0 To rowCount - 1
                myReader3.Read()
                ' Appends one row, which lands at index ii.
                DataGridView1.Rows.Add(1)
                DataGridView1(0, ii).Value = myReader3.Item(0)
                DataGridView1(1, ii).Value = myReader3.Item(1)
                DataGridView1(2, ii).Value = myReader3.Item(2)
                ' Keeps the first 10 characters of the date text. A shorter or empty text is
                ' shown as it is.
                DataGridView1(3, ii).Value = Strings.Left(myReader3.Item(3).ToString, 10)
                DataGridView1(4, ii).Value = myReader3.Item(4)
                DataGridView1(6, ii).Value = myReader3.Item(5)
                DataGridView1(7, ii).Value = myReader3.Item(6)
                DataGridView1(9, ii).Value = myReader3.Item(7)
                DataGridView1(11, ii).Value = myReader3.Item(8)
                DataGridView1(11, ii).Value = myReader3.Item(8)

                ' Column 13 is the sum of CampoD1 to CampoD5. Column 14 is that sum less CampoV1;
                ' for example 10+20+30+0+0 = 60, and with CampoV1 = 15 it shows 45.
                DataGridView1(13, ii).Value = myReader3.Item(9) + myReader3.Item(10) + myReader3.Item(11) + myReader3.Item(12) + myReader3.Item(13)
                DataGridView1(14, ii).Value = myReader3.Item(9) + myReader3.Item(10) + myReader3.Item(11) + myReader3.Item(12) + myReader3.Item(13) - myReader3.Item(14)
                ' The four flags are tested in order, and each "Si" overwrites column 15. The last
                ' one set wins: with both Inviata and Rientrata at "Si", the status reads
                ' "Rientrata". Columns 28 to 31 keep each flag on its own.
                If myReader3.Item(15) = "Si" Then
                    DataGridView1(15, ii).Value = "Compilata"
                    DataGridView1(28, ii).Value = myReader3.Item(15)
                End If
                If myReader3.Item(16) = "Si" Then
                    DataGridView1(15, ii).Value = "Inviata"
                    DataGridView1(29, ii).Value = myReader3.Item(16)
                End If
                If myReader3.Item(17) = "Si" Then
                    DataGridView1(15, ii).Value = "Rientrata"
                    DataGridView1(30, ii).Value = myReader3.Item(17)
                End If
                If myReader3.Item(18) = "Si" Then
                    DataGridView1(15, ii).Value = "Ritirata"
                    DataGridView1(31, ii).Value = myReader3.Item(18)
                End If
                DataGridView1(16, ii).Value = myReader3.Item(19)
                DataGridView1(17, ii).Value = myReader3.Item(20)
                DataGridView1(18, ii).Value = myReader3.Item(21)
                DataGridView1(19, ii).Value = myReader3.Item(22)
                DataGridView1(20, ii).Value = myReader3.Item(23)
                DataGridView1(21, ii).Value = myReader3.Item(24)



                ' Columns 22 to 27 keep the raw CampoD1 to CampoD5 and CampoV1 values next to the
                ' totals computed above.
                DataGridView1(22, ii).Value = myReader3.Item(9)
                DataGridView1(23, ii).Value = myReader3.Item(10)
                DataGridView1(24, ii).Value = myReader3.Item(11)
                DataGridView1(25, ii).Value = myReader3.Item(12)
                DataGridView1(26, ii).Value = myReader3.Item(13)
                DataGridView1(27, ii).Value = myReader3.Item(14)
                DataGridView1(32, ii).Value = myReader3.Item(25)
                DataGridView1(33, ii).Value = myReader3.Item(26)
                DataGridView1(34, ii).Value = myReader3.Item(27)
                DataGridView1(35, ii).Value = myReader3.Item(28)

                'Valuta i dati
                recuperaDati(myReader3.Item(4), myReader3.Item(6), myReader3.Item(7), myReader3.Item(8), ii)
            Next
            Finally
                ' The Finally closes the reader and the connection even when a row fails. The
                ' connection was left open by recuperaDati during the loop.
                myReader3.Close()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try

        End If

        ' Covers the path where rowCount is 0 and the Finally above never ran.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Each of the four lookups has its own Try. A missing row makes Item throw after Read returns
    ''' False, and the cell then gets "Sconosciuto" or "Sconosciuta" without stopping the others.
    ''' The ID is joined straight into the SQL text, so it must be a value that forms a valid
    ''' literal.
    ''' </summary>
    Private Sub recuperaDati(ByVal IDCliente As Object, ByVal IDMontatura As Object, ByVal IDLenteDX As Object, ByVal IDLenteSX As Object, ByVal ii As Object)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' ricavo il cliente
        Try
            Dim sqlStringa As Object
            Dim cmd1 As OleDbCommand
            Dim myReader1 As OleDbDataReader
            sqlStringa = "SELECT Cognome,Nome FROM Anagrafica WHERE ID=" & IDCliente
            cmd1 = New OleDbCommand(sqlStringa, objConnection)
            myReader1 = cmd1.ExecuteReader
            Try
                myReader1.Read()
                DataGridView1(5, ii).Value = myReader1.Item(0) & " " & myReader1.Item(1)
            Finally
                myReader1.Close()
            End Try
        Catch ex As Exception
            DataGridView1(5, ii).Value = "Sconosciuto"
        End Try

        '' ricavo il montatura

        Try
            Dim sqlStringa As Object
            Dim cmd1 As OleDbCommand
            Dim myReader1 As OleDbDataReader
            sqlStringa = "SELECT Modello FROM Montature WHERE ID=" & IDMontatura
            cmd1 = New OleDbCommand(sqlStringa, objConnection)
            myReader1 = cmd1.ExecuteReader
            Try
                myReader1.Read()

                DataGridView1(8, ii).Value = myReader1.Item(0)
            Finally
                myReader1.Close()
            End Try
        Catch ex As Exception
            DataGridView1(8, ii).Value = "Sconosciuta"
        End Try

        '' ricavo il lente dx

        Try
            Dim sqlStringa As Object
            Dim cmd1 As OleDbCommand
            Dim myReader1 As OleDbDataReader
            ' Lens lookups match on the Lente column of the right and left detail tables, not on
            ' ID.
            sqlStringa = "SELECT TipoLente FROM Dettagliolentedx WHERE Lente=" & IDLenteDX
            cmd1 = New OleDbCommand(sqlStringa, objConnection)
            myReader1 = cmd1.ExecuteReader
            Try
                myReader1.Read()
                DataGridView1(10, ii).Value = myReader1.Item(0)
            Finally
                myReader1.Close()
            End Try
        Catch ex As Exception
            DataGridView1(10, ii).Value = "Sconosciuta"
        End Try

        '' ricavo il lente sx

        Try
            Dim sqlStringa As Object
            Dim cmd1 As OleDbCommand
            Dim myReader1 As OleDbDataReader
            sqlStringa = "SELECT TipoLente FROM Dettagliolentesx WHERE Lente=" & IDLenteSX
            cmd1 = New OleDbCommand(sqlStringa, objConnection)
            myReader1 = cmd1.ExecuteReader
            Try
                myReader1.Read()
                DataGridView1(12, ii).Value = myReader1.Item(0)
            Finally
                myReader1.Close()
            End Try
        Catch ex As Exception
            DataGridView1(12, ii).Value = "Sconosciuta"
        End Try
    End Sub
    ''' <summary>
    ''' Sets TextBox3 to the next overall number and TextBox13 to the client's next sequence within
    ''' the chosen year.
    ''' </summary>
    Private Sub Calcolanumerazione()
        Dim cmd As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim ID As Integer
        Dim sqlStringa As String
        Dim sql As String = ""

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' MAX is DBNull when there are no 'Buste' records, and its ToString is empty, so numbering
        ' then starts at 1. Otherwise a maximum of 41 gives 42.
        sql = "SELECT MAX(CampoA17) FROM Table08 WHERE CODICE='Buste'"
        cmd = New OleDbCommand(sql, objConnection)
        myReader = cmd.ExecuteReader
        myReader.Read()
        If myReader(0).ToString <> "" Then
            TextBox3.Text = Int(myReader(0)) + 1
        Else
            TextBox3.Text = "1"
        End If
        myReader.Close()

        'ricerca indice utente

        Dim cmd2 As OleDbCommand
        Dim myReader2 As OleDbDataReader

        ' The bounds are 12/31 of the year before and 01/01 of the year after the value in
        ' NumericUpDown1, which limits the count to records whose Data01 falls in that year.
        sql = "SELECT Count(*) FROM Table08 WHERE CODICE='Buste' AND CampoA1=? AND Data01>#12/31/" & NumericUpDown1.Value - 1 & "# AND Data01<#01/01/" & NumericUpDown1.Value + 1 & "#"
        cmd2 = New OleDbCommand(sql, objConnection)
        ' The client is the ID in TextBox1, which the load handler sets to "0" when the form is
        ' not opened from the client card.
        cmd2.Parameters.AddWithValue("?", TextBox1.Text)
        myReader2 = cmd2.ExecuteReader
        myReader2.Read()
        If myReader2(0).ToString <> "" Then
            ' Substring(2, 2) keeps the last two digits of a four-digit year. A count of 4 records
            ' gives "'YY - 5", where YY is those two digits.
            TextBox13.Text = "'" & NumericUpDown1.Value.ToString.Substring(2, 2) & " - " & Int(myReader2(0)) + 1
        Else
            TextBox13.Text = "'" & NumericUpDown1.Value.ToString.Substring(2, 2) & " - 1"
        End If
        myReader2.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns the number of rows in Anagrafica, read from the first column of the count query. It
    ''' does not close the connection.
    ''' </summary>
    Public Function NumeroClienti()
        Dim rowCount As Integer
        Dim sqlStringa As Object
        Dim cmd1 As OleDbCommand
        Dim myReader1 As OleDbDataReader
        rowCount = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sqlStringa = "SELECT Count(*) FROM Anagrafica"
        cmd1 = New OleDbCommand(sqlStringa, objConnection)
        myReader1 = cmd1.ExecuteReader
        myReader1.Read()
        rowCount = myReader1.Item(0)
        myReader1.Close()
        Return rowCount
    End Function
End Class
