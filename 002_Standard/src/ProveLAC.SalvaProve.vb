' Loads and saves the LAC trial records, one table per trial (ProvaLAC1 to ProvaLAC6), each row
' keyed by the form's IDCliente and Pagina. Every save first counts the matching rows, then sends
' an UPDATE when a row exists or an INSERT when none does. Trials 1 to 3 build that SQL by joining
' text, with quotes doubled. Trials 4 to 6 go through SalvaProva, which uses positional OleDb
' parameters. All paths share objConnection, opening it when it is closed and closing it when they
' finish. After each save the client card is refreshed, and Button24 previews the printout.
Imports System.Data.OleDb
Partial Public Class ProveLAC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the ProvaLAC6 fitting for the current IDCliente and Pagina, or resets its fields when
    ''' no row exists. The connection is opened if closed and always closed again on exit, so
    ''' callers cannot count on it staying open.
    ''' </summary>
    Private Sub CaricaProva6()
        ' The connection is opened here only when it is closed, so this runs the same whether or
        ' not an earlier call left objConnection open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSql As Object
        Dim NumeroElementi As Integer
        Dim da As OleDbCommand
        Dim dr As OleDbDataReader

        ' A count first, so the method can choose between reading the saved row and showing blank
        ' defaults instead of reading an empty result.
        strSql = "SELECT count(*) FROM ProvaLAC6 WHERE Cliente=" & IDCliente & " AND Pagina=" & Pagina
        da = New OleDbCommand(strSql, objConnection)
        dr = da.ExecuteReader()
        dr.Read()
        ' A count query returns exactly one row with one column, so Read and Item(0) always hold
        ' the count; 0 means no trial 6 is stored for this client and page.
        NumeroElementi = dr.Item(0)
        dr.Close()
        If NumeroElementi > 0 Then
            'Carica i dati del cliente selezionato
            strSql = "SELECT * FROM ProvaLAC6 WHERE Cliente=" & IDCliente & " AND Pagina=" & Pagina
            Dim daClient As New OleDbCommand(strSql, objConnection)
            Dim dr1 As OleDbDataReader = daClient.ExecuteReader()
            Try

            ' Read is called without checking its result, which is safe here only because the
            ' count above was greater than zero.
            dr1.Read()

            ' Columns are read by position: 2 holds the trial date and 3 to 21 hold the values in
            ' the same box order that Button10 passes to SalvaProva. Reordering the table's
            ' columns would shift every box. Each column must hold a value, because a DBNull
            ' cannot be converted into the picker's date or a box's text.
            DateTimePicker6.Value = dr1.Item(2)
            TextBox108.Text = dr1.Item(3)
            TextBox109.Text = dr1.Item(4)
            TextBox110.Text = dr1.Item(5)
            TextBox112.Text = dr1.Item(6)
            TextBox114.Text = dr1.Item(7)
            TextBox107.Text = dr1.Item(8)
            TextBox117.Text = dr1.Item(9)
            TextBox118.Text = dr1.Item(10)
            TextBox116.Text = dr1.Item(11)
            TextBox119.Text = dr1.Item(12)
            TextBox120.Text = dr1.Item(13)
            TextBox121.Text = dr1.Item(14)
            TextBox122.Text = dr1.Item(15)
            TextBox123.Text = dr1.Item(16)
            TextBox106.Text = dr1.Item(17)
            TextBox124.Text = dr1.Item(18)
            TextBox125.Text = dr1.Item(19)
            TextBox115.Text = dr1.Item(20)
            TextBox126.Text = dr1.Item(21)
            Finally
                ' Closing in Finally means a failed read still releases the reader and the
                ' connection.
                dr1.Close()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try

        Else
            ' With no saved row, the boxes go back to defaults: "0,00", written with a comma
            ' decimal, for the numeric-looking fields and empty text for the others.
            ' DateTimePicker6 is not set here, so it keeps the value it showed before.
            TextBox108.Text = ""
            TextBox109.Text = ""
            TextBox110.Text = "0,00"
            TextBox112.Text = "0,00"
            TextBox114.Text = "0,00"
            TextBox107.Text = "0,00"
            TextBox117.Text = "0,00"
            TextBox118.Text = "0,00"
            TextBox116.Text = ""
            TextBox119.Text = ""
            TextBox120.Text = ""
            TextBox121.Text = "0,00"
            TextBox122.Text = "0,00"
            TextBox123.Text = "0,00"
            TextBox106.Text = "0,00"
            TextBox124.Text = "0,00"
            TextBox125.Text = "0,00"
            TextBox115.Text = ""
            TextBox126.Text = ""
        End If
        ' In the branch that read a row, the Finally block has already closed the connection, so
        ' this check only does work for the reset branch.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Saves trial 1 to ProvaLAC1 from TextBox72 through TextBox86, TextBox73 and DateTimePicker2,
    ''' for the current IDCliente and Pagina.
    ''' </summary>
    Private Sub Button32_Click(sender As System.Object, e As System.EventArgs) Handles Button32.Click
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSql As Object
        Dim da As OleDbCommand
        Dim dr As OleDbDataReader
        Dim NumeroElementi As Integer
        ' The row count decides between UPDATE and INSERT below; a count above 1 would make the
        ' UPDATE overwrite every matching row.
        strSql = "SELECT count(*) FROM ProvaLAC1 WHERE Cliente=" & IDCliente & " AND Pagina=" & Pagina
        da = New OleDbCommand(strSql, objConnection)
        dr = da.ExecuteReader()
        dr.Read()
        NumeroElementi = dr.Item(0)
        dr.Close()

        Dim RicettaProduttoreD, RicettaModelloD, RicettaSferaD As String
        Dim RicettaCilindroD, RicettaAsseD, RicettaRaggioBaseD As String
        Dim RicettaDiametroD, RicettaMaterialeD, RicettaADDizionaleD As String

        Dim RicettaProduttoreS, RicettaModelloS, RicettaSferaS As String
        Dim RicettaCilindroS, RicettaAsseS, RicettaRaggioBaseS As String
        Dim RicettaDiametroS, RicettaMaterialeS, RicettaADDizionaleS As String

        Dim Note As String

        ' The text is placed inside '...' literals in the SQL, so each single quote is doubled; a
        ' value such as d'oro becomes 'd''oro' and stays one literal.
        RicettaProduttoreD = TextBox72.Text.Replace("'", "''")
        RicettaModelloD = TextBox71.Text.Replace("'", "''")
        RicettaSferaD = TextBox69.Text.Replace("'", "''")
        RicettaCilindroD = TextBox68.Text.Replace("'", "''")
        RicettaAsseD = TextBox67.Text.Replace("'", "''")
        RicettaRaggioBaseD = TextBox91.Text.Replace("'", "''")
        RicettaDiametroD = TextBox64.Text.Replace("'", "''")
        RicettaMaterialeD = TextBox63.Text.Replace("'", "''")
        RicettaADDizionaleD = TextBox85.Text.Replace("'", "''")

        RicettaProduttoreS = TextBox61.Text.Replace("'", "''")
        RicettaModelloS = TextBox60.Text.Replace("'", "''")
        RicettaSferaS = TextBox58.Text.Replace("'", "''")
        RicettaCilindroS = TextBox57.Text.Replace("'", "''")
        RicettaAsseS = TextBox56.Text.Replace("'", "''")
        RicettaRaggioBaseS = TextBox92.Text.Replace("'", "''")
        RicettaDiametroS = TextBox53.Text.Replace("'", "''")
        RicettaMaterialeS = TextBox52.Text.Replace("'", "''")
        RicettaADDizionaleS = TextBox86.Text.Replace("'", "''")

        Note = TextBox73.Text.Replace("'", "''")

        'Date
        Dim ProvaData As String = DateTimePicker2.Value.Month & "/" & DateTimePicker2.Value.Day & "/" & DateTimePicker2.Value.Year

        ' The date text is built month first for the #...# literal, which Access reads as
        ' month/day/year, so the 5th of month 3 becomes #3/5/year# whatever the regional format.
        If NumeroElementi > 0 Then
            strSql = "UPDATE ProvaLAC1  SET Prova=#" & ProvaData & "#,"
            ' The nine D columns are followed by the nine S columns, then NoteN. Each name must
            ' match the table exactly; SperaD and SperaS are the columns the Sfera boxes are
            ' stored in.
            strSql = strSql & "ProduttoreD='" & RicettaProduttoreD & "',ModelloD='" & RicettaModelloD & "',SperaD='" & RicettaSferaD & "',CilindroD='" & RicettaCilindroD & "',AsseD='" & RicettaAsseD & "',RBaseD='" & RicettaRaggioBaseD & "',DiametroD='" & RicettaDiametroD & "',MaterialeD='" & RicettaMaterialeD & "',ADDizionaleD='" & RicettaADDizionaleD & "',"
            strSql = strSql & "ProduttoreS='" & RicettaProduttoreS & "',ModelloS='" & RicettaModelloS & "',SperaS='" & RicettaSferaS & "',CilindroS='" & RicettaCilindroS & "',AsseS='" & RicettaAsseS & "',RBaseS='" & RicettaRaggioBaseS & "',DiametroS='" & RicettaDiametroS & "',MaterialeS='" & RicettaMaterialeS & "',ADDizionaleS='" & RicettaADDizionaleS & "',NoteN='" & Note & "' WHERE Cliente=" & IDCliente & " AND Pagina=" & Pagina
            Dim salvaProva As New OleDbCommand(strSql, objConnection)
            Dim DaSalva As OleDbDataAdapter
            ' The UPDATE is sent through ExecuteScalar; the statement's effect on the row is all
            ' that matters here.
            DaSalva = salvaProva.ExecuteScalar
        Else
            ' The INSERT must include Cliente and Pagina, because later loads and counts find the
            ' row only by those two values.
            strSql = "INSERT INTO ProvaLAC1 (Cliente,Prova,"
            strSql = strSql & "ProduttoreD,ModelloD,SperaD,CilindroD,AsseD,RBaseD,DiametroD,MaterialeD,ADDizionaleD,"
            strSql = strSql & "ProduttoreS,ModelloS,SperaS,CilindroS,AsseS,RBaseS,DiametroS,MaterialeS,ADDizionaleS,NoteN,Pagina) VALUES "
            strSql = strSql & "(" & IDCliente & ",#" & ProvaData & "#,"
            strSql = strSql & "'" & RicettaProduttoreD & "','" & RicettaModelloD & "','" & RicettaSferaD & "','" & RicettaCilindroD & "','" & RicettaAsseD & "','" & RicettaRaggioBaseD & "','" & RicettaDiametroD & "','" & RicettaMaterialeD & "','" & RicettaADDizionaleD & "',"
            strSql = strSql & "'" & RicettaProduttoreS & "','" & RicettaModelloS & "','" & RicettaSferaS & "','" & RicettaCilindroS & "','" & RicettaAsseS & "','" & RicettaRaggioBaseS & "','" & RicettaDiametroS & "','" & RicettaMaterialeS & "','" & RicettaADDizionaleS & "','" & Note & "'," & Pagina & ")"
            Dim SalvaNuovo As New OleDbCommand(strSql, objConnection)
            Dim DaSalva As OleDbDataAdapter
            DaSalva = SalvaNuovo.ExecuteScalar
        End If

        ' The connection is closed before the message box, so it is not held open while the user
        ' reads the message.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Prova 1 LAC Salvata!", MsgBoxStyle.Information)
        ' The card refresh comes after the save, so it counts the row just written.
        AggiornaNumeroSchedaCliente()
    End Sub

    ''' <summary>
    ''' Same steps as Button32_Click, but for trial 2: table ProvaLAC2, DateTimePicker1 and the
    ''' boxes TextBox1 to TextBox21 listed below.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSql As Object
        Dim da As OleDbCommand
        Dim dr As OleDbDataReader
        Dim NumeroElementi As Integer
        ' Count of trial 2 rows for this client and page; 0 leads to the INSERT branch.
        strSql = "SELECT count(*) FROM ProvaLAC2 WHERE Cliente=" & IDCliente & " AND Pagina=" & Pagina
        da = New OleDbCommand(strSql, objConnection)
        dr = da.ExecuteReader()
        dr.Read()
        NumeroElementi = dr.Item(0)
        dr.Close()

        Dim RicettaProduttoreD, RicettaModelloD, RicettaSferaD As String
        Dim RicettaCilindroD, RicettaAsseD, RicettaRaggioBaseD As String
        Dim RicettaDiametroD, RicettaMaterialeD, RicettaADDizionaleD As String

        Dim RicettaProduttoreS, RicettaModelloS, RicettaSferaS As String
        Dim RicettaCilindroS, RicettaAsseS, RicettaRaggioBaseS As String
        Dim RicettaDiametroS, RicettaMaterialeS, RicettaADDizionaleS As String

        Dim Note As String

        ' Quotes are doubled for the same reason as in trial 1, because the values are joined into
        ' quoted SQL literals.
        RicettaProduttoreD = TextBox3.Text.Replace("'", "''")
        RicettaModelloD = TextBox4.Text.Replace("'", "''")
        RicettaSferaD = TextBox5.Text.Replace("'", "''")
        RicettaCilindroD = TextBox7.Text.Replace("'", "''")
        RicettaAsseD = TextBox9.Text.Replace("'", "''")
        RicettaRaggioBaseD = TextBox2.Text.Replace("'", "''")
        RicettaDiametroD = TextBox12.Text.Replace("'", "''")
        RicettaMaterialeD = TextBox13.Text.Replace("'", "''")
        RicettaADDizionaleD = TextBox11.Text.Replace("'", "''")

        RicettaProduttoreS = TextBox14.Text.Replace("'", "''")
        RicettaModelloS = TextBox15.Text.Replace("'", "''")
        RicettaSferaS = TextBox16.Text.Replace("'", "''")
        RicettaCilindroS = TextBox17.Text.Replace("'", "''")
        RicettaAsseS = TextBox18.Text.Replace("'", "''")
        RicettaRaggioBaseS = TextBox1.Text.Replace("'", "''")
        RicettaDiametroS = TextBox19.Text.Replace("'", "''")
        RicettaMaterialeS = TextBox20.Text.Replace("'", "''")
        RicettaADDizionaleS = TextBox10.Text.Replace("'", "''")

        Note = TextBox21.Text.Replace("'", "''")

        'Date
        Dim ProvaData As String = DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year

        If NumeroElementi > 0 Then
            ' Same column list as trial 1; the date comes from DateTimePicker1 in month/day/year
            ' order.
            strSql = "UPDATE ProvaLAC2 SET Prova=#" & ProvaData & "#,"
            strSql = strSql & "ProduttoreD='" & RicettaProduttoreD & "',ModelloD='" & RicettaModelloD & "',SperaD='" & RicettaSferaD & "',CilindroD='" & RicettaCilindroD & "',AsseD='" & RicettaAsseD & "',RBaseD='" & RicettaRaggioBaseD & "',DiametroD='" & RicettaDiametroD & "',MaterialeD='" & RicettaMaterialeD & "',ADDizionaleD='" & RicettaADDizionaleD & "',"
            strSql = strSql & "ProduttoreS='" & RicettaProduttoreS & "',ModelloS='" & RicettaModelloS & "',SperaS='" & RicettaSferaS & "',CilindroS='" & RicettaCilindroS & "',AsseS='" & RicettaAsseS & "',RBaseS='" & RicettaRaggioBaseS & "',DiametroS='" & RicettaDiametroS & "',MaterialeS='" & RicettaMaterialeS & "',ADDizionaleS='" & RicettaADDizionaleS & "',NoteN='" & Note & "' WHERE Cliente=" & IDCliente & " AND Pagina=" & Pagina
            Dim salvaProva As New OleDbCommand(strSql, objConnection)
            Dim DaSalva As OleDbDataAdapter
            DaSalva = salvaProva.ExecuteScalar
        Else
            strSql = "INSERT INTO ProvaLAC2 (Cliente,Prova,"
            strSql = strSql & "ProduttoreD,ModelloD,SperaD,CilindroD,AsseD,RBaseD,DiametroD,MaterialeD,ADDizionaleD,"
            strSql = strSql & "ProduttoreS,ModelloS,SperaS,CilindroS,AsseS,RBaseS,DiametroS,MaterialeS,ADDizionaleS,NoteN,Pagina) VALUES "
            strSql = strSql & "(" & IDCliente & ",#" & ProvaData & "#,"
            strSql = strSql & "'" & RicettaProduttoreD & "','" & RicettaModelloD & "','" & RicettaSferaD & "','" & RicettaCilindroD & "','" & RicettaAsseD & "','" & RicettaRaggioBaseD & "','" & RicettaDiametroD & "','" & RicettaMaterialeD & "','" & RicettaADDizionaleD & "',"
            strSql = strSql & "'" & RicettaProduttoreS & "','" & RicettaModelloS & "','" & RicettaSferaS & "','" & RicettaCilindroS & "','" & RicettaAsseS & "','" & RicettaRaggioBaseS & "','" & RicettaDiametroS & "','" & RicettaMaterialeS & "','" & RicettaADDizionaleS & "','" & Note & "'," & Pagina & ")"
            Dim SalvaNuovo As New OleDbCommand(strSql, objConnection)
            Dim DaSalva As OleDbDataAdapter
            DaSalva = SalvaNuovo.ExecuteScalar
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Prova 2 LAC Salvata!", MsgBoxStyle.Information)
        AggiornaNumeroSchedaCliente()
    End Sub

    ''' <summary>
    ''' Same steps as Button32_Click, but for trial 3: table ProvaLAC3, DateTimePicker3 and the
    ''' boxes TextBox22 to TextBox42.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSql As Object
        Dim da As OleDbCommand
        Dim dr As OleDbDataReader
        Dim NumeroElementi As Integer
        ' Count of trial 3 rows for this client and page; 0 leads to the INSERT branch.
        strSql = "SELECT count(*) FROM ProvaLAC3 WHERE Cliente=" & IDCliente & " AND Pagina=" & Pagina
        da = New OleDbCommand(strSql, objConnection)
        dr = da.ExecuteReader()
        dr.Read()
        NumeroElementi = dr.Item(0)
        dr.Close()

        Dim RicettaProduttoreD, RicettaModelloD, RicettaSferaD As String
        Dim RicettaCilindroD, RicettaAsseD, RicettaRaggioBaseD As String
        Dim RicettaDiametroD, RicettaMaterialeD, RicettaADDizionaleD As String

        Dim RicettaProduttoreS, RicettaModelloS, RicettaSferaS As String
        Dim RicettaCilindroS, RicettaAsseS, RicettaRaggioBaseS As String
        Dim RicettaDiametroS, RicettaMaterialeS, RicettaADDizionaleS As String

        Dim Note As String

        RicettaProduttoreD = TextBox24.Text.Replace("'", "''")
        RicettaModelloD = TextBox25.Text.Replace("'", "''")
        RicettaSferaD = TextBox26.Text.Replace("'", "''")
        RicettaCilindroD = TextBox28.Text.Replace("'", "''")
        RicettaAsseD = TextBox30.Text.Replace("'", "''")
        RicettaRaggioBaseD = TextBox23.Text.Replace("'", "''")
        RicettaDiametroD = TextBox33.Text.Replace("'", "''")
        RicettaMaterialeD = TextBox34.Text.Replace("'", "''")
        RicettaADDizionaleD = TextBox32.Text.Replace("'", "''")

        RicettaProduttoreS = TextBox35.Text.Replace("'", "''")
        RicettaModelloS = TextBox36.Text.Replace("'", "''")
        RicettaSferaS = TextBox37.Text.Replace("'", "''")
        RicettaCilindroS = TextBox38.Text.Replace("'", "''")
        RicettaAsseS = TextBox39.Text.Replace("'", "''")
        RicettaRaggioBaseS = TextBox22.Text.Replace("'", "''")
        RicettaDiametroS = TextBox40.Text.Replace("'", "''")
        RicettaMaterialeS = TextBox41.Text.Replace("'", "''")
        RicettaADDizionaleS = TextBox31.Text.Replace("'", "''")

        Note = TextBox42.Text.Replace("'", "''")

        'Date
        Dim ProvaData As String = DateTimePicker3.Value.Month & "/" & DateTimePicker3.Value.Day & "/" & DateTimePicker3.Value.Year

        If NumeroElementi > 0 Then
            ' UPDATE of trial 3, with the same column order as trials 1 and 2.
            strSql = "UPDATE ProvaLAC3  SET Prova=#" & ProvaData & "#,"
            strSql = strSql & "ProduttoreD='" & RicettaProduttoreD & "',ModelloD='" & RicettaModelloD & "',SperaD='" & RicettaSferaD & "',CilindroD='" & RicettaCilindroD & "',AsseD='" & RicettaAsseD & "',RBaseD='" & RicettaRaggioBaseD & "',DiametroD='" & RicettaDiametroD & "',MaterialeD='" & RicettaMaterialeD & "',ADDizionaleD='" & RicettaADDizionaleD & "',"
            strSql = strSql & "ProduttoreS='" & RicettaProduttoreS & "',ModelloS='" & RicettaModelloS & "',SperaS='" & RicettaSferaS & "',CilindroS='" & RicettaCilindroS & "',AsseS='" & RicettaAsseS & "',RBaseS='" & RicettaRaggioBaseS & "',DiametroS='" & RicettaDiametroS & "',MaterialeS='" & RicettaMaterialeS & "',ADDizionaleS='" & RicettaADDizionaleS & "',NoteN='" & Note & "' WHERE Cliente=" & IDCliente & " AND Pagina=" & Pagina
            Dim salvaProva As New OleDbCommand(strSql, objConnection)
            Dim DaSalva As OleDbDataAdapter
            DaSalva = salvaProva.ExecuteScalar
        Else
            strSql = "INSERT INTO ProvaLAC3 (Cliente,Prova,"
            strSql = strSql & "ProduttoreD,ModelloD,SperaD,CilindroD,AsseD,RBaseD,DiametroD,MaterialeD,ADDizionaleD,"
            strSql = strSql & "ProduttoreS,ModelloS,SperaS,CilindroS,AsseS,RBaseS,DiametroS,MaterialeS,ADDizionaleS,NoteN,Pagina) VALUES "
            strSql = strSql & "(" & IDCliente & ",#" & ProvaData & "#,"
            strSql = strSql & "'" & RicettaProduttoreD & "','" & RicettaModelloD & "','" & RicettaSferaD & "','" & RicettaCilindroD & "','" & RicettaAsseD & "','" & RicettaRaggioBaseD & "','" & RicettaDiametroD & "','" & RicettaMaterialeD & "','" & RicettaADDizionaleD & "',"
            strSql = strSql & "'" & RicettaProduttoreS & "','" & RicettaModelloS & "','" & RicettaSferaS & "','" & RicettaCilindroS & "','" & RicettaAsseS & "','" & RicettaRaggioBaseS & "','" & RicettaDiametroS & "','" & RicettaMaterialeS & "','" & RicettaADDizionaleS & "','" & Note & "'," & Pagina & ")"
            Dim SalvaNuovo As New OleDbCommand(strSql, objConnection)
            Dim DaSalva As OleDbDataAdapter
            DaSalva = SalvaNuovo.ExecuteScalar
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Prova 3 LAC Salvata!", MsgBoxStyle.Information)
        AggiornaNumeroSchedaCliente()
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        ' The 19 boxes must follow the order of Colonne in SalvaProva, from ProduttoreD through
        ' NoteN, because each one fills the next ? placeholder.
        SalvaProva(4, DateTimePicker4, TextBox45, TextBox46, TextBox47, TextBox49, TextBox51, TextBox44, TextBox59, TextBox62, TextBox55,
                   TextBox65, TextBox66, TextBox70, TextBox74, TextBox75, TextBox43, TextBox76, TextBox77, TextBox54, TextBox78)
    End Sub

    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        ' Trial 5, with its boxes in the same Colonne order, from ProduttoreD (TextBox81) to NoteN
        ' (TextBox105).
        SalvaProva(5, DateTimePicker5, TextBox81, TextBox82, TextBox83, TextBox89, TextBox93, TextBox80, TextBox96, TextBox97, TextBox95,
                   TextBox98, TextBox99, TextBox100, TextBox101, TextBox102, TextBox79, TextBox103, TextBox104, TextBox94, TextBox105)
    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        ' Trial 6, with the boxes in exactly the order CaricaProva6 fills them from columns 3 to
        ' 21, so a saved trial loads back into the same boxes.
        SalvaProva(6, DateTimePicker6, TextBox108, TextBox109, TextBox110, TextBox112, TextBox114, TextBox107, TextBox117, TextBox118, TextBox116,
                   TextBox119, TextBox120, TextBox121, TextBox122, TextBox123, TextBox106, TextBox124, TextBox125, TextBox115, TextBox126)
    End Sub

    ''' <summary>
    ''' Saves trial Numero into ProvaLAC&lt;Numero&gt; for the current IDCliente and Pagina, as Button32,
    ''' Button6 and Button7 save the first three: the row is updated when one exists and inserted
    ''' otherwise. Caselle are the boxes of the columns ProduttoreD to NoteN, in the order the
    ''' CaricaProva loaders fill them.
    ''' </summary>
    Private Sub SalvaProva(ByVal Numero As Integer, ByVal Data As DateTimePicker, ByVal ParamArray Caselle() As TextBox)
        ' Colonne holds 19 names and fixes both the SQL column order and the order in which
        ' Caselle is bound. Caselle must therefore hold one box per name, in this order.
        Dim Colonne() As String = {"ProduttoreD", "ModelloD", "SperaD", "CilindroD", "AsseD", "RBaseD", "DiametroD", "MaterialeD", "ADDizionaleD",
                                   "ProduttoreS", "ModelloS", "SperaS", "CilindroS", "AsseS", "RBaseS", "DiametroS", "MaterialeS", "ADDizionaleS", "NoteN"}
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Numero is an Integer, so only digits are added to the table name. Cliente and Pagina are
        ' bound as positional ? parameters, which OleDb matches by the order they are added.
        Dim Conta As New OleDbCommand("SELECT count(*) FROM ProvaLAC" & Numero & " WHERE Cliente=? AND Pagina=?", objConnection)
        Conta.Parameters.AddWithValue("?", IDCliente)
        Conta.Parameters.AddWithValue("?", Pagina)
        Dim strSql As String
        ' ExecuteScalar returns the single count value as an Object; CInt turns it into a number
        ' for the exists test.
        If CInt(Conta.ExecuteScalar()) > 0 Then
            ' String.Join("=?,", Colonne) yields "ProduttoreD=?,...,NoteN", and the trailing "=?"
            ' completes the last column. That gives Prova, 19 columns, Cliente and Pagina: 22
            ' placeholders in all.
            strSql = "UPDATE ProvaLAC" & Numero & " SET Prova=?," & String.Join("=?,", Colonne) & "=? WHERE Cliente=? AND Pagina=?"
        Else
            ' Cliente and Pagina are listed after the data columns, so the INSERT uses the same
            ' parameter order as the UPDATE. The VALUES list is "?" plus 19 + 2 = 21 copies of
            ' ",?", which gives the same 22 placeholders.
            strSql = "INSERT INTO ProvaLAC" & Numero & " (Prova," & String.Join(",", Colonne) & ",Cliente,Pagina) VALUES (?" & String.Concat(Enumerable.Repeat(",?", Colonne.Length + 2)) & ")"
        End If
        Dim Salva As New OleDbCommand(strSql, objConnection)
        ' The first parameter is Prova. Value.Date drops the time of day, and binding a DateTime
        ' avoids the month/day text order used by trials 1 to 3.
        Salva.Parameters.AddWithValue("?", Data.Value.Date)
        For Each Casella As TextBox In Caselle
            ' The text is bound as it is, with no quote doubling, because a parameter value is
            ' never read as SQL.
            Salva.Parameters.AddWithValue("?", Casella.Text)
        Next
        ' Cliente and Pagina go last in both statements, matching the WHERE of the UPDATE and the
        ' last two columns of the INSERT.
        Salva.Parameters.AddWithValue("?", IDCliente)
        Salva.Parameters.AddWithValue("?", Pagina)
        ' ExecuteNonQuery runs either statement; the count check above is what decides which one,
        ' so only one row per client, page and trial is inserted through this path.
        Salva.ExecuteNonQuery()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' The message is built from Numero, so trials 4 to 6 produce "Prova 4 LAC Salvata!" and so
        ' on, in the same form as trials 1 to 3.
        MsgBox("Prova " & Numero & " LAC Salvata!", MsgBoxStyle.Information)
        AggiornaNumeroSchedaCliente()
    End Sub

    ''' <summary>
    ''' The client card that opened the trials shows their number again on its Prove LAC button.
    ''' </summary>
    Private Sub AggiornaNumeroSchedaCliente()
        ' The card is refreshed only while it is visible; when it is hidden, nothing is updated.
        If SchedaCliente.Visible = True Then
            SchedaCliente.NumeroProveLAC()
        End If
    End Sub

    ''' <summary>
    ''' STAMPA: the six trials of the page (PrintDocument1) in the print preview, on the printer of
    ''' the print options.
    ''' </summary>
    Private Sub Button24_Click(sender As System.Object, e As System.EventArgs) Handles Button24.Click
        ' Principale.Audio is called with "Click" before the preview opens.
        Principale.Audio("Click")
        ' A new preview dialog is created on each click and bound to PrintDocument1, so each
        ' preview starts from the document's current settings.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty printer name in Principale.TextBox8 leaves PrinterSettings as it is, so the
        ' document keeps its current printer.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub
End Class
