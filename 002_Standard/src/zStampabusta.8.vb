Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System
Imports excel = Microsoft.Office.Interop.Excel

Partial Public Class zStampabusta
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column36 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label

    Private Sub Stampabusta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The caption of BustaCLi picks the mode. "SchedaCliente" means the form was opened from a
        ' customer card, so the card's fields are copied in. Any other caption opens the form with
        ' every field set to "0".
        If My.Forms.Principale.BustaCLi.Text = "SchedaCliente" Then
            TextBox1.Text = My.Forms.zSchedaCliente.TextBox35.Text
            Try
                ' This drops the first 14 characters and the last one. For example, a 20-character
                ' text keeps 5 characters starting at index 14. Text shorter than 15 characters
                ' throws, and the catch turns that into "0".
                TextBox2.Text = My.Forms.zSchedaCliente.ComboBox2.Text.Substring(14, My.Forms.zSchedaCliente.ComboBox2.Text.ToString.Length - 15)
            Catch ex As Exception
                TextBox2.Text = "0"
            End Try
            If My.Forms.SchedaCliente.TextBox46.Text <> "" Then
                TextBox12.Text = My.Forms.zSchedaCliente.TextBox46.Text
            Else
                TextBox12.Text = "0"
            End If
            If My.Forms.SchedaCliente.TextBox47.Text <> "" Then
                TextBox4.Text = My.Forms.zSchedaCliente.TextBox47.Text
            Else
                TextBox4.Text = "0"
            End If
            If My.Forms.SchedaCliente.TextBox48.Text <> "" Then
                TextBox5.Text = My.Forms.zSchedaCliente.TextBox48.Text
            Else
                TextBox5.Text = "0"
            End If
            Button3.Enabled = False
            Button5.Enabled = False
            Button4.Visible = True
            Button6.Visible = False
            ' In this mode the customer filter is locked, so the list cannot be switched to
            ' another customer.
            ComboBox1.Enabled = False
            If My.Forms.SchedaCliente.RadioButton4.Checked Then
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
        ' riempilista reads ComboBox1 and CLIENTE, so the customer combo is filled before the
        ' list.
        riempicomboclienti()
        riempilista()
        Calcolanumerazione()
    End Sub

    Private Sub riempilista()
        Dim STRINGAQuery1 As String
        Dim cmd1 As MySqlCommand
        Dim Dr1 As MySqlDataReader
        Dim CONT As Integer
        Dim Ind As Integer
        Dim STRINGAQuery As String = ""
        Dim STRINGACLIENTE As String = ""

        ' Rows are addressed by index starting at 0, so the grid must be empty before rows are
        ' added.
        DataGridView1.Rows.Clear()

        ' With no customer selected, the filter is left off and every envelope is listed.
        If ComboBox1.SelectedIndex <> -1 Then
            STRINGACLIENTE = " AND CampoA1=@cliente"
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The count decides how many rows the loop reads. This WHERE clause must stay identical to
        ' the one in the main query.
        STRINGAQuery1 = "SELECT count(*) FROM Table08 WHERE CODICE='Buste'" & STRINGACLIENTE
        cmd1 = New MySqlCommand(STRINGAQuery1, objConnection)
        If ComboBox1.SelectedIndex <> -1 Then
            ' CLIENTE is indexed in step with the combo items.
            cmd1.Parameters.AddWithValue("@cliente", CLIENTE(ComboBox1.SelectedIndex).ToString)
        End If
        Dr1 = cmd1.ExecuteReader()
        Dr1.Read()
        CONT = Dr1(0)
        Dr1.Close()
        If CONT > 0 Then
            STRINGAQuery = "SELECT ID,CampoA17,CampoA18,Data01,CampoA1,"
            STRINGAQuery = STRINGAQuery & "CampoA2, CampoA5, CampoA3, CampoA4,"
            STRINGAQuery = STRINGAQuery & "CampoD1,CampoD2,CampoD3,CampoD4,CampoD5,CampoV1,"
            STRINGAQuery = STRINGAQuery & "CampoA7,CampoA8,CampoA9,CampoA10,"
            STRINGAQuery = STRINGAQuery & "CampoA11,CampoA12,CampoA13,CampoA14,CampoA15,CampoA16,"
            STRINGAQuery = STRINGAQuery & "Data02,Data03,Data04,CampoA6"
            STRINGAQuery += " FROM Table08 WHERE CODICE='Buste'" & STRINGACLIENTE

            Dim cmd As MySqlCommand = New MySqlCommand(STRINGAQuery, objConnection)
            If ComboBox1.SelectedIndex <> -1 Then
                cmd.Parameters.AddWithValue("@cliente", CLIENTE(ComboBox1.SelectedIndex).ToString)
            End If
            Dim Dr As MySqlDataReader

            Dr = cmd.ExecuteReader()
            For Ind = 0 To CONT - 1
                Dr.Read()
                DataGridView1.Rows.Add(1)
                DataGridView1.Item(0, Ind).Value = Dr(0)
                DataGridView1.Item(1, Ind).Value = Dr(1)
                DataGridView1.Item(2, Ind).Value = Dr(2)
                ' Only the first 10 characters of the date-time text are kept. Shorter text makes
                ' Substring throw.
                DataGridView1.Item(3, Ind).Value = Dr(3).ToString.Substring(0, 10)
                DataGridView1.Item(4, Ind).Value = Dr(4)
                DataGridView1.Item(6, Ind).Value = Dr(5)
                DataGridView1.Item(7, Ind).Value = Dr(6)
                DataGridView1.Item(9, Ind).Value = Dr(7)
                DataGridView1.Item(11, Ind).Value = Dr(8)

                DataGridView1.Item(11, Ind).Value = Dr(8)

                ' The total is the sum of the five amounts, CampoD1 to CampoD5. For example,
                ' 100+50+0+0+0 = 150.
                DataGridView1.Item(13, Ind).Value = Dr(9) + Dr(10) + Dr(11) + Dr(12) + Dr(13)
                ' The balance is the total minus CampoV1. For example, 150 - 30 = 120.
                DataGridView1.Item(14, Ind).Value = Dr(9) + Dr(10) + Dr(11) + Dr(12) + Dr(13) - Dr(14)

                ' The flags are tested in workflow order, so each later "Si" overwrites the
                ' status. The column shows the furthest stage reached. A row with no "Si" flag
                ' leaves the status and columns 28-31 empty.
                If Dr(15) = "Si" Then
                    DataGridView1.Item(15, Ind).Value = "Compilata"
                    DataGridView1.Item(28, Ind).Value = Dr(15)
                End If
                If Dr(16) = "Si" Then
                    DataGridView1.Item(15, Ind).Value = "Inviata"
                    DataGridView1.Item(29, Ind).Value = Dr(16)
                End If
                If Dr(17) = "Si" Then
                    DataGridView1.Item(15, Ind).Value = "Rientrata"
                    DataGridView1.Item(30, Ind).Value = Dr(17)
                End If
                If Dr(18) = "Si" Then
                    DataGridView1.Item(15, Ind).Value = "Ritirata"
                    DataGridView1.Item(31, Ind).Value = Dr(18)
                End If
                DataGridView1.Item(16, Ind).Value = Dr(19)
                DataGridView1.Item(17, Ind).Value = Dr(20)
                DataGridView1.Item(18, Ind).Value = Dr(21)
                DataGridView1.Item(19, Ind).Value = Dr(22)
                DataGridView1.Item(20, Ind).Value = Dr(23)
                DataGridView1.Item(21, Ind).Value = Dr(24)
                ' Columns 22-27 keep the individual amounts next to the computed total and
                ' balance.
                DataGridView1.Item(22, Ind).Value = Dr(9)
                DataGridView1.Item(23, Ind).Value = Dr(10)
                DataGridView1.Item(24, Ind).Value = Dr(11)
                DataGridView1.Item(25, Ind).Value = Dr(12)
                DataGridView1.Item(26, Ind).Value = Dr(13)
                DataGridView1.Item(27, Ind).Value = Dr(14)

                DataGridView1.Item(32, Ind).Value = Dr(25)
                DataGridView1.Item(33, Ind).Value = Dr(26)
                DataGridView1.Item(34, Ind).Value = Dr(27)
                DataGridView1.Item(35, Ind).Value = Dr(28)

                recuperaDati(Dr(4), Dr(6), Dr(7), Dr(8), Ind)

            Next
            Dr.Close()
        End If
        ' The shared connection is closed again only after both readers are closed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

End Class
