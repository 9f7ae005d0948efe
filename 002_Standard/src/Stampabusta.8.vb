Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Threading.Thread
Imports excel = Microsoft.Office.Interop.Excel

Partial Public Class Stampabusta
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' When the form is opened from the customer card, it copies that customer's data and locks the
    ''' customer choice. Otherwise every field starts at "0" and the list shows all customers.
    ''' </summary>
    Private Sub Stampabusta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Principale.BustaCLi.Text = "SchedaCliente" Then

            TextBox1.Text = SchedaCliente.TextBox35.Text

            Try
                ' Drops the first 3 and the last character of the combo text. A 10-character text
                ' keeps characters 3 to 8. A text shorter than 4 characters throws, so the field
                ' falls back to "0".
                TextBox2.Text = SchedaCliente.ComboBox2.Text.Substring(3, SchedaCliente.ComboBox2.Text.ToString.Length - 4)
            Catch ex As Exception
                TextBox2.Text = "0"
            End Try

            ' Empty card fields become "0", so these boxes are never left blank.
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
            Button3.Enabled = False
            Button5.Enabled = False
            Button4.Visible = True
            Button6.Visible = False
            ' The list stays tied to the customer taken from the card.
            ComboBox1.Enabled = False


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
        ' riempilista reads ComboBox1's selection, so the combo is filled before the list.
        riempicomboclienti()
        riempilista()
        Calcolanumerazione()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the Buste rows of Table08, limited to the selected customer when
    ''' ComboBox1 has a selection.
    ''' </summary>
    Private Sub riempilista()

        Dim stringa2, Key As String
        Dim objcmdcount As OleDbCommand
        Dim objreadercount As OleDbDataReader
        Dim numerorighe As Integer
        Dim clienteFiltro As String = Nothing

        DataGridView1.Rows.Clear()
        'inizio conteggio
        stringa2 = ""
        Key = ""
        ' OleDb parameters are positional, so the "?" in Key gets its value from the parameter
        ' added to each command. The name "@CampoA1" is not used for matching.
        If ComboBox1.SelectedIndex <> -1 Then
            clienteFiltro = CLIENTE(ComboBox1.SelectedIndex).ToString
            Key = " AND CampoA1=?"
        End If


        ' The connection is opened only if closed, but it is always closed at the end, even if it
        ' was already open on entry.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The count fixes how many rows the loop below reads. This query and the SELECT must
        ' therefore use the same WHERE clause and parameter.
        stringa2 = "SELECT count(*) FROM Table08 WHERE CODICE='Buste'" & Key
        objcmdcount = New OleDbCommand(stringa2, objConnection)
        If clienteFiltro IsNot Nothing Then
            objcmdcount.Parameters.AddWithValue("@CampoA1", clienteFiltro)
        End If
        objreadercount = objcmdcount.ExecuteReader()
        objreadercount.Read()
        numerorighe = objreadercount(0)
        objreadercount.Close()

        If numerorighe > 0 Then

            ' Every objreader3.Item index below follows the order of this column list. Adding or
            ' moving a column shifts all of them.
            stringa2 = "SELECT ID,CampoA17,CampoA18,Data01,CampoA1,"
            stringa2 = stringa2 & "CampoA2, CampoA5, CampoA3, CampoA4,"
            stringa2 = stringa2 & "CampoD1,CampoD2,CampoD3,CampoD4,CampoD5,CampoV1,"
            stringa2 = stringa2 & "CampoA7,CampoA8,CampoA9,CampoA10,"
            stringa2 = stringa2 & "CampoA11,CampoA12,CampoA13,CampoA14,CampoA15,CampoA16,"
            stringa2 = stringa2 & "Data02,Data03,Data04,CampoA6"
            stringa2 = stringa2 & " FROM Table08 WHERE CODICE='Buste'" & Key

            Dim objcmd3 As New OleDbCommand(stringa2, objConnection)
            If clienteFiltro IsNot Nothing Then
                objcmd3.Parameters.AddWithValue("@CampoA1", clienteFiltro)
            End If
            Dim objreader3 As OleDbDataReader = objcmd3.ExecuteReader()

            For i As Integer = 0 To numerorighe - 1
                objreader3.Read()
                DataGridView1.Rows.Add(1)
                DataGridView1.Item(0, i).Value = objreader3.Item(0)
                DataGridView1.Item(1, i).Value = objreader3.Item(1)
                DataGridView1.Item(2, i).Value = objreader3.Item(2)
                ' Keeps the first 10 characters of the date text. A null Data01 gives an empty
                ' string, on which Substring throws.
                DataGridView1.Item(3, i).Value = objreader3.Item(3).ToString.Substring(0, 10)
                DataGridView1.Item(4, i).Value = objreader3.Item(4) 'cliente
                DataGridView1.Item(6, i).Value = objreader3.Item(5) 'numero riferimento
                DataGridView1.Item(7, i).Value = objreader3.Item(6) 'stato RAM
                DataGridView1.Item(9, i).Value = objreader3.Item(7) 'stato CTO
                DataGridView1.Item(11, i).Value = objreader3.Item(8) 'stato Fogli
                DataGridView1.Item(11, i).Value = objreader3.Item(8) 'stato Fogli

                ' Total lenses is the sum of the five type quantities, e.g. 2+1+0+3+0 = 6.
                DataGridView1.Item(13, i).Value = objreader3.Item(9) + objreader3.Item(10) _
                                                + objreader3.Item(11) + objreader3.Item(12) + objreader3.Item(13) 'quantità
                ' The same total minus CampoV1: with the numbers above and CampoV1 = 1, the value
                ' is 5.
                DataGridView1.Item(14, i).Value = objreader3.Item(9) + objreader3.Item(10) _
                                                + objreader3.Item(11) + objreader3.Item(12) + objreader3.Item(13) - objreader3.Item(14)

                ' The stage checks run in this order and each one overwrites column 15. The last
                ' flag set to "Si" wins, so a returned envelope shows "Rientrata" even though it
                ' was also filled in and sent. Only the exact text "Si" counts.
                If objreader3.Item(15) = "Si" Then
                    DataGridView1.Item(15, i).Value = "Compilata"
                    DataGridView1.Item(28, i).Value = objreader3.Item(15)
                End If
                If objreader3.Item(16) = "Si" Then
                    DataGridView1.Item(15, i).Value = "Inviata"
                    DataGridView1.Item(29, i).Value = objreader3.Item(16)
                End If
                If objreader3.Item(17) = "Si" Then
                    DataGridView1.Item(15, i).Value = "Rientrata"
                    DataGridView1.Item(30, i).Value = objreader3.Item(17)
                End If
                If objreader3.Item(18) = "Si" Then
                    DataGridView1.Item(15, i).Value = "Ritirata"
                    DataGridView1.Item(31, i).Value = objreader3.Item(18)
                End If

                DataGridView1.Item(16, i).Value = objreader3.Item(19) 'esito analisi
                DataGridView1.Item(17, i).Value = objreader3.Item(20) 'creazione xls
                DataGridView1.Item(18, i).Value = objreader3.Item(21) 'creazione pdf
                DataGridView1.Item(19, i).Value = objreader3.Item(22) 'creazione txt
                DataGridView1.Item(20, i).Value = objreader3.Item(23) 'creazione C++
                DataGridView1.Item(21, i).Value = objreader3.Item(24) 'numerazione

                DataGridView1.Item(22, i).Value = objreader3.Item(9) 'quantità standard
                DataGridView1.Item(23, i).Value = objreader3.Item(10) 'quantità premium
                DataGridView1.Item(24, i).Value = objreader3.Item(11) 'quantità trust
                DataGridView1.Item(25, i).Value = objreader3.Item(12) 'quantità photox
                DataGridView1.Item(26, i).Value = objreader3.Item(13) 'quantità solar
                DataGridView1.Item(27, i).Value = objreader3.Item(14) 'Busta Aperta

                DataGridView1.Item(32, i).Value = objreader3.Item(25) 'Data Compilazione
                DataGridView1.Item(33, i).Value = objreader3.Item(26) 'Data Invio
                DataGridView1.Item(34, i).Value = objreader3.Item(27) 'Data Rientro
                DataGridView1.Item(35, i).Value = objreader3.Item(28) 'Data Ritiro

                ' Gets the row index i, the row just added for this record.
                recuperaDati(objreader3.Item(4), objreader3.Item(6), objreader3.Item(7), objreader3.Item(8), i)

            Next
            objreader3.Close()
        End If

        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()
        End If

    End Sub

End Class
