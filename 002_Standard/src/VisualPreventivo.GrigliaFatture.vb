' Fills DataGridView4 with every Preventivi record and fills the customer text boxes for the
' record picked by ComboBox7 and ComboBox1. While filling the grid, each record gets a
' ClientePreventivo row and an IntestazionePreventivi row if it lacks one, so later lookups by
' Fattura find a row. Clicking a grid row copies its values into ComboBox1, ComboBox9 and
' ComboBox7, and a ComboBox7 text change calls caricadatifattura. The routines share
' objConnection: each opens it only when closed and closes it before returning. Errors jump to a
' handler that shows a message and appends a line to Error.log in the startup folder.
Option Strict Off
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Web
Imports System.IO.File
Imports System.Windows.Forms.SendKeys

Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the MouseClick handler below can bind to it. Cells 0 to 3 hold
    ''' Preventivi fields 4, 3, 2 and 1, and cell 4 holds a customer name.
    ''' </summary>
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView


    ''' <summary>
    ''' Gets the Preventivi ID by number and year, then copies the first ClientePreventivo row with
    ''' that ID in Fattura into the text boxes.
    ''' </summary>
    Private Sub riempicampicliente()

        ' Any runtime error jumps to Err_. A normal run also falls through to Err_, where
        ' Err.Number is 0, so nothing happens.
        On Error GoTo Err_

        Dim comcliente As OleDbCommand
        Dim lettcliente As OleDbDataReader
        Dim scriviquery As String
        Dim comFatture As OleDbCommand
        Dim lettFatture As OleDbDataReader
        Dim Fatture As Integer


        Dim NumeroFattura As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        NumeroFattura.Connection = objConnection

        scriviquery = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        comFatture = New OleDbCommand(scriviquery, objConnection)
        ' OleDb binds ? placeholders by position, not by name, so these must be added in the same
        ' order as Numero and Anno in the query. CInt on non-numeric combo text raises an error
        ' and goes to the handler.
        comFatture.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        comFatture.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))

        lettFatture = comFatture.ExecuteReader
        ' If no record matches, Read returns False and reading lettFatture(0) raises an error,
        ' which goes to the handler.
        lettFatture.Read()
        ' Only the first matching ID is used, even if several records share the same number and
        ' year.
        Fatture = lettFatture(0)
        lettFatture.Close()

        scriviquery = "SELECT * FROM ClientePreventivo WHERE Fattura=" & Fatture & ""

        comcliente = New OleDbCommand(scriviquery, objConnection)
        lettcliente = comcliente.ExecuteReader
        lettcliente.Read()

        ' Fields are read by ordinal (4 to 10), so any change to the column order of
        ' ClientePreventivo shifts which value lands in which box.
        TextBox3.Text = lettcliente(4).ToString
        TextBox4.Text = lettcliente(5).ToString
        TextBox5.Text = lettcliente(6).ToString
        TextBox7.Text = lettcliente(7).ToString
        TextBox18.Text = lettcliente(10).ToString

        TextBox8.Text = lettcliente(8).ToString
        TextBox9.Text = lettcliente(9).ToString

        lettcliente.Close()

        ' The connection is closed on success so the next routine can open it.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If

Err_:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Logs day/month/year and hour:minute without zero padding, followed by the error
            ' number, Erl, form name and description.
            AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), (Date.Now.Day.ToString & ("/" & (Date.Now.Month.ToString & ("/" & (Date.Now.Year.ToString & (" Ora:" & (Date.Now.Hour & (":" & (Date.Now.Minute & (" - Error Number: " & (Err.Number & (" Line:" & (Erl() & (" in Form " & (Me.Name.ToString & (" - Descrizione Tecnica: " & (Err.Description & vbCrLf))))))))))))))))))
        Else

        End If

    End Sub

    ''' <summary>
    ''' Button3 is always enabled. Button6 is enabled only when DataGridView1 has rows and ComboBox4
    ''' has text.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()

        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub


    ''' <summary>
    ''' Counts the Preventivi records, adds that many grid rows at once, then reads the records
    ''' ordered by Anno and Numero and writes row i from the i-th record.
    ''' </summary>
    Private Sub riempiGRIGLIAfatture()

        On Error GoTo Err_

        Dim comPrev As OleDbCommand
        Dim lettPrev As OleDbDataReader
        Dim scriviquery As Object
        Dim NumeroPrev As Integer
        Dim comFatture As OleDbCommand
        Dim lettFatture As OleDbDataReader
        Dim ComboWherefatture As Integer


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        scriviquery = "SELECT Count(*) FROM Preventivi"

        comPrev = New OleDbCommand(scriviquery, objConnection)

        lettPrev = comPrev.ExecuteReader

        lettPrev.Read()
        NumeroPrev = lettPrev(0)

        lettPrev.Close()

        ' With zero records the grid is left untouched and only the connection is closed below.
        If NumeroPrev <> 0 Then


            ' Appends NumeroPrev blank rows, for example 3 records give rows 0 to 2. The loop
            ' writes from index 0, so it relies on the grid being empty when called.
            DataGridView4.Rows.Add(NumeroPrev)

            scriviquery = "SELECT * FROM Preventivi ORDER BY Anno,Numero"
            comPrev = New OleDbCommand(scriviquery, objConnection)

            lettPrev = comPrev.ExecuteReader

            ' Reads exactly as many records as were counted and calls Read once per row.
            For ComboWherefatture = 0 To NumeroPrev - 1
                lettPrev.Read()


                DataGridView4.Rows(ComboWherefatture).Cells(0).Value = lettPrev(4).ToString
                DataGridView4.Rows(ComboWherefatture).Cells(1).Value = lettPrev(3).ToString
                DataGridView4.Rows(ComboWherefatture).Cells(2).Value = lettPrev(2).ToString
                DataGridView4.Rows(ComboWherefatture).Cells(3).Value = lettPrev(1).ToString

                Dim count As Integer
                Dim command As OleDbCommand
                Dim adapter As OleDbDataAdapter
                Dim reader As OleDbDataReader

                ' Preventivi field 0 is the key stored in Fattura, the same ID that
                ' riempicampicliente looks up.
                scriviquery = "SELECT count(*) " & _
                         "FROM ClientePreventivo " & _
                         "WHERE Fattura=" & lettPrev(0) & ""


                command = New OleDbCommand(scriviquery, objConnection)
                reader = command.ExecuteReader
                reader.Read()

                count = reader(0)
                reader.Close()

                ' A placeholder client row is inserted so the display query below always finds
                ' one. Intestazione is 'R', so the grid shows RagSociale.
                If count <= 0 Then


                    scriviquery = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & lettPrev(0) & ",'Dati non corretti','Dati non corretti','Dati non corretti','','','','','','','','','R')"
                    command = New OleDbCommand(scriviquery, objConnection)
                    ' ExecuteScalar only runs the INSERT. Its return value is not used.
                    adapter = command.ExecuteScalar

                End If

                scriviquery = "SELECT count(*) " & _
                              "FROM IntestazionePreventivi " & _
                              "WHERE Fattura=" & lettPrev(0) & ""


                command = New OleDbCommand(scriviquery, objConnection)
                reader = command.ExecuteReader
                reader.Read()

                count = reader(0)
                reader.Close()

                If count <= 0 Then

                    'Inserimento datifattura
                    Dim ContDatifatture As Object
                    Dim Nome, Via, N, CAP, Città, Stato, Piva, CF, Reg, Logo As String


                    scriviquery = "SELECT count(*) FROM Datipreventivi"
                    Dim comDatifatture As New OleDbCommand(scriviquery, objConnection)

                    Dim lettdatifatture As OleDbDataReader

                    lettdatifatture = comDatifatture.ExecuteReader
                    lettdatifatture.Read()

                    ContDatifatture = lettdatifatture(0)

                    lettdatifatture.Close()

                    ' Company data is copied only when Datipreventivi has exactly one row. With
                    ' zero or several rows, an all-blank header is inserted instead.
                    If ContDatifatture = 1 Then
                        scriviquery = "SELECT * FROM Datipreventivi"
                        Dim comDatifatture2 As New OleDbCommand(scriviquery, objConnection)

                        Dim lettdatifatture2 As OleDbDataReader
                        Dim Space As String

                        lettdatifatture2 = comDatifatture2.ExecuteReader
                        lettdatifatture2.Read()


                        ' Each single quote is doubled so the value can sit inside a SQL string
                        ' literal, for example a'b becomes a''b.
                        Nome = lettdatifatture2(1).ToString.Replace("'", "''")
                        Via = lettdatifatture2(2).ToString.Replace("'", "''")
                        Città = lettdatifatture2(3).ToString.Replace("'", "''")
                        N = lettdatifatture2(4).ToString.Replace("'", "''")
                        CAP = lettdatifatture2(5).ToString.Replace("'", "''")
                        Stato = lettdatifatture2(6).ToString.Replace("'", "''")
                        Space = lettdatifatture2(7).ToString.Replace("'", "''")
                        Piva = lettdatifatture2(8).ToString.Replace("'", "''")
                        CF = lettdatifatture2(9).ToString.Replace("'", "''")
                        Reg = lettdatifatture2(10).ToString.Replace("'", "''")

                        lettdatifatture2.Close()


                        ' Values bind to the column list by position, starting with the record ID
                        ' as Fattura.
                        scriviquery = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & lettPrev(0) & ",'" & Nome & "','" & Via & "','" & Città & "','" & N & "','" & CAP & "','" & Stato & "','" & Space & "','" & Piva & "','" & CF & "','" & Reg & "')"
                        Dim Comdatifatture3 As New OleDbCommand(scriviquery, objConnection)
                        Dim Adapterdatifatture As OleDbDataAdapter
                        Adapterdatifatture = Comdatifatture3.ExecuteScalar
                    Else
                        ' Even a blank row satisfies the count check, so this record gets no
                        ' further insert on later refreshes.
                        scriviquery = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & lettPrev(0) & ",'','','','','','','','','','')"
                        Dim Comdatifatture3 As New OleDbCommand(scriviquery, objConnection)
                        Dim Adapterdatifatture As OleDbDataAdapter
                        Adapterdatifatture = Comdatifatture3.ExecuteScalar
                    End If



                End If




                ' At least one row now exists for this ID, so Read finds data.
                scriviquery = "SELECT * FROM ClientePreventivo WHERE Fattura = " & lettPrev(0) & ""
                comFatture = New OleDbCommand(scriviquery, objConnection)

                lettFatture = comFatture.ExecuteReader
                lettFatture.Read()

                ' Field 1 is shown when field 12 is "R" or fields 2 and 3 are both empty.
                ' Otherwise fields 2 and 3 are joined with a space, for example "A" and "B" give
                ' "A B". Or evaluates both sides.
                If lettFatture(12) = "R" Or (lettFatture(2).ToString = "" And lettFatture(3).ToString = "") Then

                    DataGridView4.Rows(ComboWherefatture).Cells(4).Value = lettFatture(1).ToString
                Else

                    DataGridView4.Rows(ComboWherefatture).Cells(4).Value = lettFatture(2).ToString & " " & lettFatture(3).ToString
                End If
                lettFatture.Close()

            Next
            ' The outer reader stays open for the whole loop while the inner commands run on the
            ' same connection, and it is closed only here.
            lettPrev.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()


            End If
        End If

        ' This closes the connection on the zero-record path, where the close above is skipped.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Err_:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), (Date.Now.Day.ToString & ("/" & (Date.Now.Month.ToString & ("/" & (Date.Now.Year.ToString & (" Ora:" & (Date.Now.Hour & (":" & (Date.Now.Minute & (" - Error Number: " & (Err.Number & (" Line:" & (Erl() & (" in Form " & (Me.Name.ToString & (" - Descrizione Tecnica: " & (Err.Description & vbCrLf))))))))))))))))))
        Else

        End If

    End Sub


    ''' <summary>
    ''' Handles only left clicks on a grid that has rows. If there is no current row, the access
    ''' raises an error and goes to the handler.
    ''' </summary>
    Private Sub DataGridView4_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo Err_
        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value
            ' Setting ComboBox7.Text raises TextChanged when the value differs, which already
            ' calls caricadatifattura, so the explicit call below can make it run twice.
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value
            caricadatifattura()
        End If

' Unlike the other handlers, this one does not close objConnection.
Err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), (Date.Now.Day.ToString & ("/" & (Date.Now.Month.ToString & ("/" & (Date.Now.Year.ToString & (" Ora:" & (Date.Now.Hour & (":" & (Date.Now.Minute & (" - Error Number: " & (Err.Number & (" Line:" & (Erl() & (" in Form " & (Me.Name.ToString & (" - Descrizione Tecnica: " & (Err.Description & vbCrLf))))))))))))))))))
        Else

        End If
    End Sub

    ''' <summary>
    ''' Runs on every text change, typed or set in code, including each keystroke.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged
        caricadatifattura()
    End Sub
End Class
