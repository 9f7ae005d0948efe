' Loads a saved quote into the form. riempifattura finds the quote from the number in ComboBox7
' and the year in ComboBox1, fills the payment, header and customer fields, then calls
' riempirighefattura to fill the line grid and the totals grids. Both methods look up the quote's
' ID again from those two combo boxes, so the combos must already hold the chosen quote. They
' share the form-level objConnection, opening it when it is closed and closing it when they
' finish. Customer and header rows that are missing are created on the fly, so the reads that
' follow find a record. A runtime error jumps to a handler that shows a message and appends a line
' to Error.log in the startup folder.
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.IO

Partial Public Class DelPreventivo
    Inherits System.Windows.Forms.Form

#Region "Riempimenti/Aggiornamenti"
    ''' <summary>
    ''' Clears the form with cancellafattura, then reads the quote keyed by number and year. If no
    ''' quote matches, Read returns False and the next Item access raises an error, which sends
    ''' control to ERR_RiempiCliente.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo ERR_RiempiCliente
        Dim ccmd As OleDbCommand
        Dim cread As OleDbDataReader
        Dim ccmd1 As OleDbCommand
        Dim cread1 As OleDbDataReader
        Dim ccmd2 As OleDbCommand
        Dim cread2 As OleDbDataReader
        Dim rcmd1 As OleDbCommand
        Dim rread1 As OleDbDataReader
        Dim rcmd As OleDbCommand
        Dim rread As OleDbDataReader
        Dim NFattura As Integer
        Dim ARTIVA
        cancellafattura()
        ccmd = New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ccmd.Connection = objConnection
        ComboBox1.Enabled = True
        Dim consulta As String
        consulta = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM Preventivi WHERE (Numero=? AND Anno=?)"
        rcmd1 = New OleDbCommand(consulta, objConnection)
        rcmd1.Parameters.AddWithValue("Numero", ComboBox7.Text)
        rcmd1.Parameters.AddWithValue("Anno", ComboBox1.Text)
        rread1 = rcmd1.ExecuteReader()
        rread1.Read()
        ComboBox4.Text = rread1.Item(0)
        TextBox15.Text = rread1.Item(1)
        TextBox16.Text = rread1.Item(2)
        TextBox17.Text = rread1.Item(3)
        ARTIVA = rread1.Item(4).ToString
        rread1.Close()
        consulta = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        rcmd = New OleDbCommand(consulta, objConnection)
        rcmd.Parameters.AddWithValue("Numero", ComboBox7.Text)
        rcmd.Parameters.AddWithValue("Anno", ComboBox1.Text)
        rread = rcmd.ExecuteReader()
        rread.Read()
        ' NFattura is the quote's ID, not its visible number. ClientePreventivo,
        ' IntestazionePreventivi and ContenutoPreventivo are all matched to it through their
        ' Fattura column.
        NFattura = rread.Item(0)
        rread.Close()

        RiempicomboIVA(NFattura)

        ' The connection state is checked again after RiempicomboIVA, so the queries below run on
        ' an open connection whatever state that call leaves it in.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        consulta = "SELECT Giorno FROM Preventivi WHERE (Numero=? AND Anno=?)"
        ccmd1 = New OleDbCommand(consulta, objConnection)
        ccmd1.Parameters.AddWithValue("Numero", ComboBox7.Text)
        ccmd1.Parameters.AddWithValue("Anno", ComboBox1.Text)
        cread1 = ccmd1.ExecuteReader()
        cread1.Read()
        ' GIORNO is not declared in this method, so the date is kept in form-level state rather
        ' than a local.
        GIORNO = cread1.Item(0)
        cread1.Close()
        Dim PRESENTECLIENTE As Integer = 0
        Dim PRESENTEINTESTAZIONE As Integer
        Dim COUNTCLIENTE As Integer
        consulta = "SELECT count(*) FROM ClientePreventivo WHERE Fattura=" & NFattura & ""
        ccmd = New OleDbCommand(consulta, objConnection)
        cread = ccmd.ExecuteReader()
        cread.Read()
        COUNTCLIENTE = cread.Item(0)
        cread.Close()
        ' A quote with no customer row gets a placeholder row marked 'Dati non corretti' with
        ' Intestazione 'R', so the customer reads further down find a record. The insert runs
        ' through ExecuteScalar, and only its side effect is used.
        If COUNTCLIENTE <= 0 Then
            consulta = "INSERT INTO ClientePreventivo " & _
                                "(Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) " & _
                                "VALUES (" & NFattura & ",'Dati non corretti','Dati non corretti','Dati non corretti'" & _
                                ",'','','','','','','','','R')"
            Dim scmd5 As OleDbCommand = New OleDbCommand(consulta, objConnection)
            Dim ica5 As OleDbDataAdapter = scmd5.ExecuteScalar
        End If
        consulta = "SELECT count(*) FROM IntestazionePreventivi WHERE Fattura=" & NFattura & ""
        ccmd = New OleDbCommand(consulta, objConnection)
        cread = ccmd.ExecuteReader()
        cread.Read()
        PRESENTEINTESTAZIONE = cread.Item(0)
        cread.Close()
        ' The header is copied from Datipreventivi only when that table holds exactly one row.
        ' With zero rows or several rows, an all-empty header is inserted instead.
        If PRESENTEINTESTAZIONE <= 0 Then
            Dim DatiPresenti As Integer
            consulta = "SELECT count(*) FROM Datipreventivi"
            ccmd = New OleDbCommand(consulta, objConnection)
            cread = ccmd.ExecuteReader()
            cread.Read()
            DatiPresenti = cread.Item(0)
            cread.Close()
            If DatiPresenti = 1 Then
                consulta = "SELECT * FROM Datipreventivi"
                ccmd = New OleDbCommand(consulta, objConnection)
                cread = ccmd.ExecuteReader()
                cread.Read()
                ' Record columns 1 to 10 go in order to Nome through Logo, and column 0 is not
                ' copied. Each single quote is doubled because the values are pasted into the SQL
                ' text; for example, a value with one apostrophe gets two.
                Dim newART1 As String = cread.Item(1).ToString.Replace("'", "''")
                Dim newART2 As String = cread.Item(2).ToString.Replace("'", "''")
                Dim newART3 As String = cread.Item(3).ToString.Replace("'", "''")
                Dim newART4 As String = cread.Item(4).ToString.Replace("'", "''")
                Dim newART5 As String = cread.Item(5).ToString.Replace("'", "''")
                Dim newART6 As String = cread.Item(6).ToString.Replace("'", "''")
                Dim newART7 As String = cread.Item(7).ToString.Replace("'", "''")
                Dim newART8 As String = cread.Item(8).ToString.Replace("'", "''")
                Dim newART9 As String = cread.Item(9).ToString.Replace("'", "''")
                Dim newART10 As String = cread.Item(10).ToString.Replace("'", "''")
                cread.Close()
                consulta = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & NFattura & ",'" & newART1 & "','" & newART2 _
                                    & "','" & newART3 & "','" & newART4 & "','" & newART5 & "','" & newART6 & "','" & newART7 & "','" & newART8 & "','" & newART9 & "','" & newART10 & "')"
                Dim scmd5 As OleDbCommand = New OleDbCommand(consulta, objConnection)
                Dim ica5 As OleDbDataAdapter = scmd5.ExecuteScalar

            Else
                consulta = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & NFattura & ",'','','','','','','','','','')"
                Dim scmd5 As OleDbCommand = New OleDbCommand(consulta, objConnection)
                Dim ica5 As OleDbDataAdapter = scmd5.ExecuteScalar
            End If
        End If
        consulta = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & NFattura & ""
        ccmd = New OleDbCommand(consulta, objConnection)
        cread = ccmd.ExecuteReader()
        cread.Read()
        ' With an empty company name, the entry is surname and name joined by a space. Otherwise
        ' it is the company name followed by surname and name in parentheses; for example, company
        ' X, surname A and name B give "X (A B)".
        If cread.Item(0).ToString = "" Then
            ComboBox8.SelectedItem = cread.Item(1).ToString & " " & cread.Item(2).ToString

        Else
            ComboBox8.SelectedItem = cread.Item(0).ToString & " (" & cread.Item(1).ToString & " " & cread.Item(2).ToString & ")"
        End If


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        consulta = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & NFattura & ""
        ccmd2 = New OleDbCommand(consulta, objConnection)
        cread2 = ccmd2.ExecuteReader()
        cread2.Read()
        ' Text boxes are filled by column index, not in column order: index 6 (Città) goes to
        ' TextBox3, index 3 (Via) to TextBox4 and index 9 (Stato) to TextBox18.
        TextBox20.Text = cread2.Item(0).ToString
        TextBox19.Text = cread2.Item(1).ToString
        TextBox21.Text = cread2.Item(2).ToString
        TextBox3.Text = cread2.Item(6).ToString
        TextBox4.Text = cread2.Item(3).ToString
        TextBox5.Text = cread2.Item(4).ToString
        TextBox7.Text = cread2.Item(5).ToString
        TextBox18.Text = cread2.Item(9).ToString
        TextBox8.Text = cread2.Item(7).ToString
        TextBox9.Text = cread2.Item(8).ToString
        TextBox22.Text = cread2.Item(10).ToString

        cread2.Close()
        ' PRESENTECLIENTE is set to 1 unconditionally, so riempicampicliente runs on every path
        ' that reaches this point.
        PRESENTECLIENTE = 1
        cread.Close()
        If PRESENTECLIENTE = 1 Then
            Me.riempicampicliente()
        End If
        Me.riempirighefattura()
        ' riempirighefattura closes the connection before it returns, so the connection is
        ' reopened here for the notes query.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim NoteFattura As Integer
        ' The notes table stores the quote ID as text in CampoA5, so the ID is quoted. Only the
        ' first matching CampoA6 is shown, and TextBox23 is left untouched when no note exists.
        consulta = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & NFattura & "'"
        rcmd = New OleDbCommand(consulta, objConnection)
        rread = rcmd.ExecuteReader()
        rread.Read()
        NoteFattura = rread.Item(0)
        rread.Close()
        If NoteFattura > 0 Then
            consulta = "SELECT CampoA6 FROM Table01 WHERE CampoA5='" & NFattura & "'"
            rcmd = New OleDbCommand(consulta, objConnection)
            rread = rcmd.ExecuteReader()
            rread.Read()
            TextBox23.Text = rread.Item(0).ToString
            rread.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub
' Shows the error number, then appends day/month/year without zero padding, hour:minute, error
' number, Erl, form name and description to Error.log. The connection is closed if it is in any
' state other than Closed.
ERR_RiempiCliente:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        If objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills DataGridView1 with one row per stored line of the quote. It adds each line's amounts
    ''' to one of four per-rate rows in DataGridView2 and to the single totals row in DataGridView3.
    ''' Rows are added to whatever the grids already hold.
    ''' </summary>
    Private Sub riempirighefattura()
        Dim NUM As Double = 0
        On Error GoTo ERR_riempirighefattura
        Dim rcmd1 As OleDbCommand
        Dim rread1 As OleDbDataReader
        Dim rcmd As OleDbCommand
        Dim rread As OleDbDataReader
        Dim rcmd0 As OleDbCommand
        Dim rread0 As OleDbDataReader
        Dim scmd1 As OleDbCommand = New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        scmd1.Connection = objConnection
        Dim consulta0 As String
        Dim NFattura As Integer
        ' The method takes no argument, so the ID is worked out again from ComboBox7 and
        ' ComboBox1.
        consulta0 = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        rcmd0 = New OleDbCommand(consulta0, objConnection)
        rcmd0.Parameters.AddWithValue("Numero", ComboBox7.Text)
        rcmd0.Parameters.AddWithValue("Anno", ComboBox1.Text)
        rread0 = rcmd0.ExecuteReader()
        rread0.Read()
        NFattura = rread0.Item(0)
        rread0.Close()
        Dim consulta1 As String
        Dim numrighe As Integer
        consulta1 = "SELECT count(*) FROM ContenutoPreventivo WHERE Fattura=" & NFattura & ""
        rcmd1 = New OleDbCommand(consulta1, objConnection)
        rread1 = rcmd1.ExecuteReader()
        rread1.Read()
        numrighe = rread1.Item(0)
        ' Rows are sized from the count, and the loop below reads exactly that many records. A
        ' quote with no lines adds no item rows.
        If numrighe > 0 Then DataGridView1.Rows.Add(numrighe)
        ' DataGridView2 gets four rows, one for each rate matched below against FIVA1 to FIVA4.
        ' DataGridView3 gets one row for the overall totals.
        DataGridView2.Rows.Add(4)
        DataGridView3.Rows.Add(1)
        rread1.Close()
        Dim consulta As String
        consulta = "SELECT * FROM ContenutoPreventivo WHERE Fattura=" & NFattura & ""
        rcmd = New OleDbCommand(consulta, objConnection)
        rread = rcmd.ExecuteReader()

        Dim x As Integer
        Dim Valore1 As Double
        Dim Valore2 As Double
        Dim Valore3 As Double
        Dim Valore4 As Double
        Dim Valore5 As Double
        Dim Valore6 As Double
        Dim Valore7 As Double
        Dim Valore As Object
        Dim CasellaIva As Integer
        For x = 0 To numrighe - 1
            rread.Read()
            DataGridView1.Rows(x).Cells(0).Value = rread.Item(3).ToString 'codice
            DataGridView1.Rows(x).Cells(1).Value = rread.Item(4).ToString
            DataGridView1.Rows(x).Cells(2).Value = rread.Item(8).ToString
            DataGridView1.Rows(x).Cells(3).Value = rread.Item(2).ToString
            DataGridView1.Rows(x).Cells(9).Value = rread.Item(10).ToString
            Valore1 = rread.Item(10).ToString
            Valore3 = rread.Item(10).ToString
            ' Cell 4 is the index-10 value rounded to 2 decimals away from zero, while cell 9
            ' keeps it unrounded. Valore3 holds the unrounded value for the gross calculations
            ' below.
            DataGridView1.Rows(x).Cells(4).Value = Math.Round(Valore1, 2, MidpointRounding.AwayFromZero)
            ' Cell 5 is index 4 times index 10, rounded away from zero. For example, 5 × 0.125 =
            ' 0.625 becomes 0.63, where banker's rounding would give 0.62.
            Valore1 = rread.Item(4) * rread.Item(10)
            DataGridView1.Rows(x).Cells(5).Value = Math.Round(Valore1, 2, MidpointRounding.AwayFromZero)

            ' Index 6 holds the rate as a fraction. Cell 6 shows it times 100 (0.25 becomes 25),
            ' and NUM keeps the fraction for CasellaIva, an Integer that holds it as a whole
            ' percent.
            If rread.Item(6) = 0 Then
                DataGridView1.Rows(x).Cells(6).Value = "0"
                NUM = 0

            Else
                DataGridView1.Rows(x).Cells(6).Value = (rread.Item(6) * 100)
                NUM = rread.Item(6)
            End If
            DataGridView1.Rows(x).Cells(7).Value = rread.Item(7)
            Valore1 = (rread.Item(4) * rread.Item(5)) - rread.Item(7) + ((rread.Item(4) * rread.Item(5)) - rread.Item(7)) * rread.Item(6)
            ' Only a line with no discount takes the Else branch.
            If Not DataGridView1.Rows(x).Cells(7).Value = 0 Then
                ' With unit value P, multiplier Q, discount D and rate r, this computes (P·Q −
                ' D)·(1 + r/100), rounded once on the total. For example, P=10, Q=3, D=5 and r=22
                ' give (10 + (10 − 5/3)·0.22)·3 − 5 = 30.5, which equals 25 × 1.22.
                Valore2 = Valore3
                Valore4 = DataGridView1.Rows(x).Cells(7).Value
                Valore5 = DataGridView1.Rows(x).Cells(1).Value
                CasellaIva = NUM * 100
                Valore6 = Math.Round(Valore2 * Valore5 - Valore4, 2, MidpointRounding.AwayFromZero)
                Valore7 = Math.Round((Valore6 * CasellaIva) / 100, 2, MidpointRounding.AwayFromZero)
                Valore = Math.Round(((Valore2 + ((Valore2 - (Valore4 / Valore5))) * CasellaIva / 100)) * Valore5 - Valore4, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(x).Cells(8).Value = Valore


            Else
                ' With no discount, the gross is rounded per unit and then multiplied. For
                ' example, P=9.99, r=22 and Q=3 give 9.99·1.22 = 12.1878, rounded to 12.19, times
                ' 3 = 36.57; rounding the total instead would give 36.56.
                CasellaIva = NUM * 100
                DataGridView1.Rows(x).Cells(8).Value = Math.Round((Valore3 + (Valore3 * (CasellaIva / 100))) - DataGridView1.Rows(x).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * (DataGridView1.Rows(x).Cells(1).Value)
            End If
            ' NDECIMALI is used as the row index into DataGridView2. The cell 6 text is compared
            ' with FIVA1 to FIVA4 to pick rows 0 to 3, and a rate matching none of them goes to
            ' row 0.
            Dim NDECIMALI As Integer = 0
            Select Case DataGridView1.Rows(x).Cells(6).Value.ToString
                Case FIVA1
                    NDECIMALI = 0
                    CasellaIva = FIVA1
                Case FIVA2
                    NDECIMALI = 1
                    CasellaIva = FIVA2
                Case FIVA3
                    NDECIMALI = 2
                    CasellaIva = FIVA3
                Case FIVA4
                    NDECIMALI = 3
                    CasellaIva = FIVA4
            End Select

            ' Per-rate sums: column 0 adds cell 5 (the amount before discount and rate), column 2
            ' adds the discount and column 3 adds the gross from cell 8. DataGridView3 row 0 keeps
            ' the overall discount and gross.
            DataGridView2.Rows(NDECIMALI).Cells(0).Value = (DataGridView2.Rows(NDECIMALI).Cells(0).Value + DataGridView1.Rows(x).Cells(5).Value) * 1
            DataGridView2.Rows(NDECIMALI).Cells(2).Value = (DataGridView2.Rows(NDECIMALI).Cells(2).Value + (DataGridView1.Rows(x).Cells(7).Value * 1))
            DataGridView2.Rows(NDECIMALI).Cells(3).Value = (DataGridView2.Rows(NDECIMALI).Cells(3).Value + DataGridView1.Rows(x).Cells(8).Value) * 1
            DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(x).Cells(7).Value * 1))
            DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(x).Cells(8).Value * 1)
            ' sistemadecimaliLOAD is called for each row after that row's values have been added
            ' to the totals.
            sistemadecimaliLOAD(x)

        Next
        rread.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub
' Logs in the same format as riempifattura's handler. Control then returns normally to
' riempifattura, which goes on to the notes query.
ERR_riempirighefattura:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

#End Region

End Class
