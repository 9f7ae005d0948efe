' Shows an inventory of goods from a MySQL table whose name ends with a network ID taken from the
' main form, in a grid that can be limited to one store and to a LIKE search on one column. When
' the form is shown, the store combo box is filled with "Tutti" plus each distinct NomeLocale.
' Button1 clears the grid and runs RiempiTabella. Every query uses the one shared MySQL connection
' the same way: open it if closed, run a Count(*) that sizes the progress bar and the read loop,
' close it, reopen it, run the matching SELECT, then close it again.
Imports System.Runtime.InteropServices
Imports MySql.Data.MySqlClient

Public Class InventarioROL


    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Connection string is built once, when the form instance is created, from the main form's
    ''' MySQL text boxes, so later edits there are not seen by an already created InventarioROL.
    ''' </summary>
    Dim objConnection2 As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;")
    Dim StatoInternet As Integer
    Dim Connessione As Boolean
    ''' <summary>
    ''' Appended directly to the table names Table20OL and OcchialiOL, so an ID of "7" makes the
    ''' queries read Table20OL7 and OcchialiOL7.
    ''' </summary>
    Dim IDRete As String = Principale.TextBoxROL.Text

    ''' <summary>
    ''' Declares the wininet function, which returns True when the system reports an Internet
    ''' connection and writes its connection flags into Description.
    ''' </summary>
    <DllImport("wininet.dll", EntryPoint:="InternetGetConnectedState")>
    Private Shared Function InternetGetConnectedState(ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    End Function


    Private Sub InventarioROL_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub InventarioROL_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Runs on Shown rather than Load, so the form is already visible while the store query
        ' runs and any error box appears over it.
        RiempiPuntiVendita()
    End Sub



    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' RiempiTabella clears the rows again itself, so the grid is empty before each search
        ' whichever path calls it.
        clearlista()
        RiempiTabella()
    End Sub

    Private Sub clearlista()
        DataGridView1.Rows.Clear()
    End Sub


    Private Sub RiempiTabella()
        Dim contatore As Integer
        ' The bound comes from RigheMerce, which runs its own count query on the OcchialiOL table
        ' first; VB array bounds are upper indices, so a count of 10 gives 11 elements, and a
        ' failing count throws before the grid is touched.
        Dim lista(RigheMerce()) As Object
        Dim LimitazioneRicerca As String = ""
        Dim LimitazioneRicerca2 As String = ""
        Dim LimitazioneRicerca1 As String

        LimitazioneRicerca1 = ""

        DataGridView1.Rows.Clear()
        ProgressBar1.Value = 0

        ' Each radio check is an independent If, so if more than one were checked the later one,
        ' the barcode column, would overwrite the earlier clauses.
        If CheckBox16.Checked = True Then

            If RadioButton4.Checked = True Then ' RICERCA PER TIPOLOGIE
                LimitazioneRicerca = " AND CampoA10 LIKE @Filtro "
                LimitazioneRicerca1 = " WHERE "
            End If
            If RadioButton5.Checked = True Then ' RICERCA PER DESCRIZIONE
                LimitazioneRicerca = " AND CampoA3 LIKE @Filtro "
            End If
            If RadioButton6.Checked = True Then ' RICERCA PER LINEA
                LimitazioneRicerca = " AND CampoA6 LIKE @Filtro "
            End If
            If RadioButton1.Checked = True Then ' RICERCA COD. BARRE
                LimitazioneRicerca = " AND CampoA1 LIKE @Filtro "
            End If
        Else
            ' With the box unchecked LimitazioneRicerca stays empty; @Filtro is still added to
            ' each command but no SQL text refers to it, so every row matches.
            LimitazioneRicerca1 = ""
        End If

        Dim sql As String
        ' "Tutti" means all stores; any other combo text, including text typed in, becomes an
        ' exact NomeLocale match.
        If ComboBox1.Text = "Tutti" Then
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            ' MySQL treats WHERE 1 as always true, so the optional clause can start with AND; a
            ' description search for "abc" gives "SELECT Count(*) FROM Table20OL7 WHERE 1 AND
            ' CampoA3 LIKE @Filtro" with @Filtro = "%abc%".
            sql = "SELECT Count(*) FROM Table20OL" & IDRete & " WHERE 1 " & LimitazioneRicerca
            Dim objCommand2 As New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection2)
            ' The % wrapping makes a substring match; an empty search box gives "%%", which
            ' matches every non-null value in that column.
            objCommand2.Parameters.AddWithValue("@Filtro", "%" & TextBox14.Text & "%")
            Dim objReader2 As MySqlDataReader
            objReader2 = objCommand2.ExecuteReader

            objReader2.Read()

            contatore = objReader2(0)


            objReader2.Close()

            ' The connection is closed between the count and the select and reopened just below,
            ' so each query starts from the closed state.
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If

            If contatore > 0 Then
                ' Setting the maximum to the row count lets the one increment per row read bring
                ' the bar exactly to full.
                ProgressBar1.Maximum = contatore

                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If
                sql = "SELECT * FROM Table20OL" & IDRete & " WHERE 1 " & LimitazioneRicerca
                Dim objCommand6 As New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection2)
                objCommand6.Parameters.AddWithValue("@Filtro", "%" & TextBox14.Text & "%")
                Dim objReader6 As MySqlDataReader
                objReader6 = objCommand6.ExecuteReader

                ' The loop runs to the earlier count, and stops early if Read returns False
                ' because the select returned fewer rows than were counted.
                Try
                For i As Integer = 0 To contatore - 1
                    If Not objReader6.Read() Then Exit For
                    ProgressBar1.Value += 1

                    DataGridView1.Rows.Add(1)
                    ' Grid columns do not follow field order: grid column 2 takes field 26, column
                    ' 6 field 23, column 11 field 24, and column 15 joins fields 36 to 39 into one
                    ' string; fields are read by position, so a change to the table's column order
                    ' changes what the grid shows.
                    DataGridView1(0, DataGridView1.RowCount - 1).Value = objReader6(0)
                    DataGridView1(1, DataGridView1.RowCount - 1).Value = objReader6(1)
                    DataGridView1(2, DataGridView1.RowCount - 1).Value = objReader6(26)
                    DataGridView1(3, DataGridView1.RowCount - 1).Value = objReader6(3)
                    DataGridView1(4, DataGridView1.RowCount - 1).Value = objReader6(4)
                    DataGridView1(5, DataGridView1.RowCount - 1).Value = objReader6(5)
                    DataGridView1(6, DataGridView1.RowCount - 1).Value = objReader6(23)
                    DataGridView1(7, DataGridView1.RowCount - 1).Value = objReader6(6)
                    DataGridView1(8, DataGridView1.RowCount - 1).Value = objReader6(7)
                    DataGridView1(9, DataGridView1.RowCount - 1).Value = objReader6(8)
                    DataGridView1(10, DataGridView1.RowCount - 1).Value = objReader6(9)
                    DataGridView1(11, DataGridView1.RowCount - 1).Value = objReader6(24)
                    DataGridView1(12, DataGridView1.RowCount - 1).Value = objReader6(10)
                    DataGridView1(13, DataGridView1.RowCount - 1).Value = objReader6(11)
                    DataGridView1(14, DataGridView1.RowCount - 1).Value = objReader6(12)
                    DataGridView1(15, DataGridView1.RowCount - 1).Value = objReader6(36) & objReader6(37) & objReader6(38) & objReader6(39)
                    DataGridView1(16, DataGridView1.RowCount - 1).Value = objReader6(13)
                Next

                Finally
                ' Being in Finally, the reader and connection are closed even when a cell
                ' assignment throws, and the exception then continues to the caller.
                objReader6.Close()
                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If
                End Try

            Else
                ' A count of zero skips the select entirely and leaves the grid empty.
                MsgBox("Nessuna merce in magazzino.", MsgBoxStyle.Information)
            End If
        Else
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            ' Same pattern as the "Tutti" branch with an extra NomeLocale parameter; store
            ' "Centro" with a barcode search gives "WHERE NomeLocale=@NomeLocale AND CampoA1 LIKE
            ' @Filtro".
            sql = "SELECT Count(*) FROM Table20OL" & IDRete & " WHERE NomeLocale=@NomeLocale" & LimitazioneRicerca
            Dim objCommand2 As New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection2)
            objCommand2.Parameters.AddWithValue("@NomeLocale", ComboBox1.Text)
            objCommand2.Parameters.AddWithValue("@Filtro", "%" & TextBox14.Text & "%")
            Dim objReader2 As MySqlDataReader
            objReader2 = objCommand2.ExecuteReader

            objReader2.Read()

            contatore = objReader2(0)


            objReader2.Close()

            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If

            If contatore > 0 Then
                ProgressBar1.Maximum = contatore
                If objConnection2.State = ConnectionState.Closed Then
                    objConnection2.Open()
                End If
                sql = "SELECT * FROM Table20OL" & IDRete & " WHERE NomeLocale=@NomeLocale" & LimitazioneRicerca
                Dim objCommand6 As New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection2)
                objCommand6.Parameters.AddWithValue("@NomeLocale", ComboBox1.Text)
                objCommand6.Parameters.AddWithValue("@Filtro", "%" & TextBox14.Text & "%")
                Dim objReader6 As MySqlDataReader
                objReader6 = objCommand6.ExecuteReader

                Try
                ' The field-to-column mapping here repeats the one in the "Tutti" branch, so any
                ' change to one must be made in both.
                For i As Integer = 0 To contatore - 1
                    If Not objReader6.Read() Then Exit For
                    ProgressBar1.Value += 1
                    DataGridView1.Rows.Add(1)
                    DataGridView1(0, DataGridView1.RowCount - 1).Value = objReader6(0)
                    DataGridView1(1, DataGridView1.RowCount - 1).Value = objReader6(1)
                    DataGridView1(2, DataGridView1.RowCount - 1).Value = objReader6(26)
                    DataGridView1(3, DataGridView1.RowCount - 1).Value = objReader6(3)
                    DataGridView1(4, DataGridView1.RowCount - 1).Value = objReader6(4)
                    DataGridView1(5, DataGridView1.RowCount - 1).Value = objReader6(5)
                    DataGridView1(6, DataGridView1.RowCount - 1).Value = objReader6(23)
                    DataGridView1(7, DataGridView1.RowCount - 1).Value = objReader6(6)
                    DataGridView1(8, DataGridView1.RowCount - 1).Value = objReader6(7)
                    DataGridView1(9, DataGridView1.RowCount - 1).Value = objReader6(8)
                    DataGridView1(10, DataGridView1.RowCount - 1).Value = objReader6(9)
                    DataGridView1(11, DataGridView1.RowCount - 1).Value = objReader6(24)
                    DataGridView1(12, DataGridView1.RowCount - 1).Value = objReader6(10)
                    DataGridView1(13, DataGridView1.RowCount - 1).Value = objReader6(11)
                    DataGridView1(14, DataGridView1.RowCount - 1).Value = objReader6(12)
                    DataGridView1(15, DataGridView1.RowCount - 1).Value = objReader6(36) & objReader6(37) & objReader6(38) & objReader6(39)
                    DataGridView1(16, DataGridView1.RowCount - 1).Value = objReader6(13)

                Next

                Finally
                objReader6.Close()
                If objConnection2.State = ConnectionState.Open Then
                    objConnection2.Close()
                End If
                End Try
            Else
                MsgBox("Nessuna merce in magazzino.", MsgBoxStyle.Information)
            End If
        End If

    End Sub

    Private Sub RiempiPuntiVendita()
        ' "Tutti" is added first so it sits at index 0 and is matched by text in RiempiTabella to
        ' mean all stores.
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("Tutti")

        Dim contatore As Integer = 0
        Dim sqlC As String = ""

        Try
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            ' MySQL requires an alias on a derived table; the alias is T1 followed by the network
            ' ID.
            sqlC = "SELECT Count(*) FROM (SELECT distinct(NomeLocale) FROM Table20OL" & IDRete & ") AS T1" & IDRete
            Dim objCommand3 As New MySql.Data.MySqlClient.MySqlCommand(sqlC, objConnection2)
            Dim objReader3 As MySqlDataReader
            objReader3 = objCommand3.ExecuteReader
            objReader3.Read()
            contatore = objReader3(0)
            objReader3.Close()
        Catch ex As Exception
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            MsgBox("Impossibile trovare i Dati OnLine!" & vbCrLf & "Sincronizzare e riprovare.", MsgBoxStyle.Critical)
            Exit Sub
        End Try
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

        If contatore > 0 Then
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            ' The same distinct query is run again to read the names, which are added in the order
            ' the server returns them.
            sqlC = "SELECT * FROM (SELECT distinct(NomeLocale) FROM Table20OL" & IDRete & ") AS T1" & IDRete
            Dim objCommand3 As New MySql.Data.MySqlClient.MySqlCommand(sqlC, objConnection2)
            Dim objReader3 As MySqlDataReader
            objReader3 = objCommand3.ExecuteReader


            ' As in RiempiTabella, the reads stop at the preceding count or at the last row.
            For i As Integer = 0 To contatore - 1
                If Not objReader3.Read() Then Exit For
                ComboBox1.Items.Add(objReader3(0).ToString)
            Next
            objReader3.Close()

            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If

        End If

        ' The index comes from the caret position in the combo's edit text; when that is 0 this
        ' selects "Tutti".
        ComboBox1.SelectedIndex = ComboBox1.SelectionStart
    End Sub

    ''' <summary>
    ''' Has no declared return type, so it returns the count as an Object; it counts the rows in
    ''' OcchialiOL plus the network ID and, unlike RiempiPuntiVendita, does not catch a failing
    ''' query.
    ''' </summary>
    Private Function RigheMerce()
        Dim contatore As Integer = 0
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If
        Dim sql As String = "SELECT Count(*) FROM OcchialiOL" & IDRete
        Dim objCommand13 As New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection2)
        Dim objReader13 As MySqlDataReader
        objReader13 = objCommand13.ExecuteReader
        objReader13.Read()
        contatore = objReader13(0)
        objReader13.Close()
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
        Return contatore
    End Function

End Class
