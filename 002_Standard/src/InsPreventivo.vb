' Sets up a form for entering a new preventivo. On load it seeds a four-row VAT grid and a one-row
' totals grid with zero amounts, and fills the combo boxes from an Access database and from the
' VAT rates on the Principale form. It also proposes the next number for the current year. All
' database routines share the single objConnection field and open it only when it is closed, so
' each one works whether the previous routine left the connection open or closed. The client
' routine fills the CLIENTE array in step with ComboBox1, so a list position can be turned back
' into a record ID.
Imports System.IO

Partial Public Class InsPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 when this form instance is created.
    ''' Editing that text box afterwards does not affect an instance that already exists.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Parallel to ComboBox1.Items: element i holds the Anagrafica ID of the client shown at list
    ''' position i. It is sized and filled only by riempicomboclienti.
    ''' </summary>
    Dim CLIENTE As Integer()

    ''' <summary>
    ''' Seeds both grids and the default text boxes after the combo boxes are filled. Any error
    ''' stops the rest of the setup at the handler.
    ''' </summary>
    Private Sub InsPreventivo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Err_foForm

        Dim i As Integer

        ' Adds one row per VAT rate (IVA1 to IVA4), so the loop below can address rows 0 to 3
        ' directly.
        DataGridView2.Rows.Add(4)

        For i = 0 To 3
            ' Amounts are stored as strings with a comma decimal separator, matching the "0,00"
            ' defaults used throughout the form.
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    ' A rate of exactly "0" on the first slot is labelled "Esente" instead of
                    ' "0%". A rate of 22 would show as "22%". The other three slots always get the
                    ' percent suffix.
                    If Principale.IVA1.Text = "0" Then
                        DataGridView2.Rows(i).Cells(1).Value = "Esente"
                    Else
                        DataGridView2.Rows(i).Cells(1).Value = Principale.IVA1.Text & "%"
                    End If
                Case 1
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next

        ' The second grid holds a single row, with two zero amounts in columns 0 and 1.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' Each fill routine opens objConnection on demand. riempiiva reads only the Principale
        ' form and does not touch the database.
        Call riempicomboclienti()
        Call riempicodici()
        Call riempiMisura()
        Call riempiPagamento()
        Call riempiiva()
        Call riempiartiva()
        Call numerofattura()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        ' The date is built without zero padding, so day 5 of month 3 becomes "5/3/" followed by
        ' the year.
        TextBox2.Text = DateAndTime.Day(Today) & "/" & Month(Today) & "/" & Year(Today)
        Exit Sub

' Reached through On Error GoTo. The user sees the error number, and a line with the date, time,
' number and description is appended to Error.log in the application folder. The Sub then ends
' without finishing the setup.
Err_foForm:
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            Dim ErrFile As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(ErrFile, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + Date.Now.Hour.ToString + ":" + Date.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Resume Next
        End If

    End Sub

    ''' <summary>
    ''' Returns the number of Anagrafica rows. No return type is declared, so the result is boxed as
    ''' Object. The connection is left open when it returns.
    ''' </summary>
    Function NumeroClienti()
        Dim nclienti As Integer
        Dim sqlStringNumeroClienti As String
        Dim com As OleDb.OleDbCommand
        Dim dbread As OleDb.OleDbDataReader

        nclienti = 0
        If objConnection.State = Data.ConnectionState.Closed Then
            objConnection.Open()
        End If
        sqlStringNumeroClienti = "SELECT Count(*) FROM Anagrafica"
        com = New System.Data.OleDb.OleDbCommand(sqlStringNumeroClienti, objConnection)
        dbread = com.ExecuteReader
        dbread.Read()
        nclienti = CType(dbread(0), Integer)
        dbread.Close()
        Return nclienti
    End Function

    ''' <summary>
    ''' Counts the ARTIVA rows first, then reads exactly that many ARTIVA values into ComboBox6.
    ''' This routine has no On Error handler of its own, so a failure here goes up to the handler in
    ''' InsPreventivo_Load.
    ''' </summary>
    Private Sub riempiartiva()

        Dim dbreadnc As OleDb.OleDbDataReader
        Dim comartiva As OleDb.OleDbCommand
        Dim sqlStringr As String
        Dim ARTIVA As String


        If objConnection.State = Data.ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim comnc As OleDb.OleDbCommand
        Dim rsNumeroArtiva As Integer

        sqlStringr = "SELECT count(*) FROM ARTIVA "
        comnc = New OleDb.OleDbCommand(sqlStringr, objConnection)
        dbreadnc = comnc.ExecuteReader

        dbreadnc.Read()
        rsNumeroArtiva = CType(dbreadnc(0), Integer)
        dbreadnc.Close()

        sqlStringr = "SELECT ARTIVA FROM ARTIVA "
        comartiva = New OleDb.OleDbCommand(sqlStringr, objConnection)
        dbreadnc = comartiva.ExecuteReader

        If rsNumeroArtiva > 0 Then
            ' The loop reads as many rows as the first count returned, without checking the result
            ' of Read.
            For i = 0 To rsNumeroArtiva - 1
                dbreadnc.Read()

                ARTIVA = dbreadnc(0).ToString

                Call ComboBox6.Items.Add(ARTIVA)
            Next
            dbreadnc.Close()
        End If
        If objConnection.State = Data.ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Proposes the next number for the current year: 1 when the year has no rows, otherwise the
    ''' year's highest numero plus 1. For example, a maximum of 17 gives 18. The value is written
    ''' into TextBox1.
    ''' </summary>
    Private Sub numerofattura()
        On Error GoTo Err_foForm
        Dim Anno As Integer
        Dim cmdL As OleDb.OleDbCommand
        Dim sqlstring As String
        Dim rs, rs2 As OleDb.OleDbDataReader
        Dim Numero As Integer
        Dim Num As Integer

        Anno = Date.Now.Date.Year

        cmdL = New OleDb.OleDbCommand
        If objConnection.State = Data.ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmdL.Connection = objConnection

        ' The year is concatenated straight into the SQL text, so the filter compares against the
        ' integer value of the year.
        sqlstring = "SELECT count(*) FROM Preventivi WHERE Anno=" & Anno & ""
        cmdL = New OleDb.OleDbCommand(sqlstring, objConnection)
        rs = cmdL.ExecuteReader
        rs.Read()
        Numero = rs(0)
        rs.Close()


        ' The count is checked first because max over zero rows returns Null. Null could not be
        ' assigned to the Integer Num.
        If Numero = 0 Then
            Num = Numero
        Else
            sqlstring = "SELECT max(numero) FROM Preventivi WHERE Anno=" & Anno & ""
            cmdL = New OleDb.OleDbCommand(sqlstring, objConnection)
            rs2 = cmdL.ExecuteReader
            rs2.Read()
            Num = rs2(0)
            rs2.Close()
        End If

        ' Integer arithmetic; the sum is converted to text when it is assigned to the TextBox.
        TextBox1.Text = Num + 1

        Exit Sub

Err_foForm:
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            Dim ErrFile As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(ErrFile, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + Date.Now.Hour.ToString + ":" + Date.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Resume Next

        End If
    End Sub

    ''' <summary>
    ''' Reloads ComboBox5 with every CodInterno from Materiale. The list is cleared first, so
    ''' repeated calls do not duplicate entries.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo Err_foForm

        Dim sqlStringNumeroCodici As String
        Dim cmdNumeroCodici As OleDb.OleDbCommand
        Dim rsNumeroCodici As Integer
        Dim drNumeroCodici As OleDb.OleDbDataReader


        ComboBox5.Items.Clear()
        If objConnection.State = Data.ConnectionState.Closed Then

            objConnection.Open()

        End If
        sqlStringNumeroCodici = "SELECT count(*) FROM Materiale"
        cmdNumeroCodici = New OleDb.OleDbCommand(sqlStringNumeroCodici, objConnection)
        drNumeroCodici = cmdNumeroCodici.ExecuteReader
        drNumeroCodici.Read()
        rsNumeroCodici = CType(drNumeroCodici(0), Integer)
        drNumeroCodici.Close()

        If rsNumeroCodici > 0 Then
            sqlStringNumeroCodici = "SELECT CodInterno FROM Materiale"
            Dim com As OleDb.OleDbCommand
            With Me
                com = New System.Data.OleDb.OleDbCommand(sqlStringNumeroCodici, objConnection)
                Dim dbread As OleDb.OleDbDataReader = com.ExecuteReader
                ' The row count from the first query caps how many rows are read here; rows
                ' deleted between the two queries end the loop early.
                For i = 0 To rsNumeroCodici - 1
                    If Not dbread.Read() Then Exit For
                    ComboBox5.Items.Add(dbread(0))
                Next
                dbread.Close()
            End With
        End If
        If objConnection.State = Data.ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub

Err_foForm:
        If Err.Number <> 0 Then

            ' The handler closes the connection before reporting, so the next routine starts with
            ' a closed connection.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            Dim ErrFile As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(ErrFile, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + Date.Now.Hour.ToString + ":" + Date.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Resume Next

        End If
    End Sub

    ''' <summary>
    ''' Adds the four rates exactly as typed on Principale, without a percent sign. ComboBox3 is not
    ''' cleared, so each call appends four more items.
    ''' </summary>
    Private Sub riempiiva()


        Call ComboBox3.Items.Add(Principale.IVA1.Text)
        Call ComboBox3.Items.Add(Principale.IVA2.Text)
        Call ComboBox3.Items.Add(Principale.IVA3.Text)
        Call ComboBox3.Items.Add(Principale.IVA4.Text)

    End Sub

    ''' <summary>
    ''' Reloads ComboBox1 with every Anagrafica record, ordered by RagioneSociale, Cognome, Nome. It
    ''' resizes CLIENTE to the same count so that positions line up.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo Err_foForm

        Dim sqlStringNumeroClienti As String
        Dim cmdNumeroClienti As OleDb.OleDbCommand
        Dim rsNumeroClienti As Integer
        Dim drNumeroClienti As OleDb.OleDbDataReader


        ComboBox1.Items.Clear()
        If objConnection.State = Data.ConnectionState.Closed Then

            objConnection.Open()

        End If
        sqlStringNumeroClienti = "SELECT count(*) FROM Anagrafica"
        cmdNumeroClienti = New OleDb.OleDbCommand(sqlStringNumeroClienti, objConnection)
        drNumeroClienti = cmdNumeroClienti.ExecuteReader
        drNumeroClienti.Read()
        rsNumeroClienti = CType(drNumeroClienti(0), Integer)
        drNumeroClienti.Close()

        If rsNumeroClienti > 0 Then
            ' The ORDER BY sets the list order. CLIENTE is filled in that same order, which keeps
            ' index i pointing at the right ID.
            sqlStringNumeroClienti = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim com As OleDb.OleDbCommand
            With Me
                com = New System.Data.OleDb.OleDbCommand(sqlStringNumeroClienti, objConnection)
                Dim dbread As OleDb.OleDbDataReader = com.ExecuteReader
                ' ReDim without Preserve discards any IDs from a previous call, matching the
                ' cleared combo box.
                ReDim CLIENTE(rsNumeroClienti - 1)
                For i = 0 To rsNumeroClienti - 1
                    ' The result of Read is not checked here, unlike in riempicodici. A row
                    ' deleted between the two queries raises an error that goes to the handler
                    ' below.
                    dbread.Read()
                    ' Companies appear as "RagioneSociale (Cognome Nome)". When RagioneSociale is
                    ' empty, only "Cognome Nome" is shown. For example, an empty RagioneSociale
                    ' with Cognome "Rossi" and Nome "Anna" appears as "Rossi Anna".
                    If Not dbread(1).ToString() = "" Then
                        ComboBox1.Items.Add(dbread(1) & " (" & dbread(2) & " " & dbread(3) & ")")
                    Else
                        ComboBox1.Items.Add(dbread(2) & " " & dbread(3))
                    End If
                    CLIENTE(i) = dbread(0)
                Next
                dbread.Close()
            End With
        End If
        If objConnection.State = Data.ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub

Err_foForm:
        If Err.Number <> 0 Then

            ' The connection is closed before the message box, so it is not held open while the
            ' dialog waits for the user.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            Dim ErrFile As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(ErrFile, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + Date.Now.Hour.ToString + ":" + Date.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Resume Next

        End If
    End Sub

End Class
