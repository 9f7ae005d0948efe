' Sets up a form that lists issued invoices. On load it fills two summary grids with zero amounts
' and rates taken from Principale's IVA1 to IVA4 fields, fills combos with data from MySQL, and
' applies the SI/NO settings read from Principale.TextBox7. The database helpers share
' objConnection: each one opens it if closed, runs a count(*) query, then reads exactly that many
' rows from a second query, and most of them close the connection when done. The On Error routines
' show a message box and append one line to Error.log in the application's startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zVisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer-style control fields; WithEvents lets Handles clauses attach event handlers to
    ''' them.
    ''' </summary>
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog

    ''' <summary>
    ''' The order matters because each fill routine opens the shared connection itself and closes it
    ''' (or leaves it open) for the next call.
    ''' </summary>
    Private Sub zVisualFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any runtime error jumps to errHandler, and the rest of the load steps are skipped.
        On Error GoTo errHandler

        ' Adds four rows, one for each rate field; the loop below fills indices 0 to 3.
        DataGridView2.Rows.Add(4)
        For I As Integer = 0 To 3
            DataGridView2.Rows(I).Cells(0).Value = "0,00"
            Select Case I
                Case Is = 0
                    DataGridView2.Rows(I).Cells(1).Value = (Principale.IVA1.Text & "%")
                Case Is = 1
                    DataGridView2.Rows(I).Cells(1).Value = (Principale.IVA2.Text & "%")
                Case Is = 2
                    DataGridView2.Rows(I).Cells(1).Value = (Principale.IVA3.Text & "%")
                Case Is = 3
                    DataGridView2.Rows(I).Cells(1).Value = (Principale.IVA4.Text & "%")
            End Select
            DataGridView2.Rows(I).Cells(2).Value = "0,00"
            DataGridView2.Rows(I).Cells(3).Value = "0,00"
        Next
        ' A single totals row whose two columns start at "0,00".
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        riempiartiva()
        riempicombonumerazione()
        filtroanno()
        riempiGRIGLIAfatture()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        controllomoduloPLUS()


' A successful run also reaches this label, but Err.Number is then 0, so the handler block does
' nothing.
errHandler:
        ' Process the error
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString &
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'log the error
            Dim logFilePath As String = Application.StartupPath & "\Error.log"
            ' Each log line has the form Day/Month/Year Ora:Hour:Minute without zero padding, then
            ' the error number, Err.Erl, the form name and the description.
            File.AppendAllText(logFilePath, (Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        End If
    End Sub



    ''' <summary>
    ''' Offers a blank entry plus A to D and selects the blank one, so nothing is chosen until the
    ''' user picks a letter.
    ''' </summary>
    Private Sub riempicombonumerazione()
        ComboBox11.Items.Clear()
        ComboBox11.Items.Add(" ")
        ComboBox11.Items.Add("A")
        ComboBox11.Items.Add("B")
        ComboBox11.Items.Add("C")
        ComboBox11.Items.Add("D")
        ComboBox11.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Returns the row count of Anagrafica. There is no As clause, so the result is typed as
    ''' Object. The connection is left open after the call.
    ''' </summary>
    Public Function NumeroClienti()

        Dim CONTAnumerofatture As Integer = 0
        Dim comando As MySqlCommand
        Dim lettura As MySqlDataReader
        Dim sql As String
        'Apro la connessione al database 
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sql = "SELECT Count(*) FROM Anagrafica"
        comando = New MySqlCommand(sql, objConnection)
        lettura = comando.ExecuteReader
        lettura.Read()
        CONTAnumerofatture = lettura.Item(0)
        lettura.Close()
        Return CONTAnumerofatture
    End Function


    ''' <summary>
    ''' Only the exact strings "SI" and "NO" change anything. For any other value, the MaxLength,
    ''' Label33, ComboBox11 and title settings stay as they were.
    ''' </summary>
    Private Sub controllomoduloPLUS()

        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Label33.Visible = True
            ComboBox11.Enabled = True
            Me.Text = "iNet - Lista Fatture Emesse Plus"

        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Label33.Visible = False
            ComboBox11.Enabled = False
            Me.Text = "iNet - Lista Fatture Emesse"


        End If

    End Sub

    ''' <summary>
    ''' Adds every ARTIVA value to ComboBox6 without clearing it first, so a second call would add
    ''' duplicate entries.
    ''' </summary>
    Private Sub riempiartiva()

        Dim comando As MySqlCommand
        Dim comandoconta As MySqlCommand
        Dim lettura As MySqlDataReader
        Dim letturaconta As MySqlDataReader
        Dim sql As String
        Dim valore As String
        Dim numerorighe As Integer
        'Apro la connessione al database 
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The count decides how many times the loop below calls Read on the second reader.
        sql = "SELECT count(*) FROM ARTIVA "

        comandoconta = New MySqlCommand(sql, objConnection)
        letturaconta = comandoconta.ExecuteReader
        letturaconta.Read()
        numerorighe = letturaconta.Item(0)
        letturaconta.Close()

        sql = "SELECT ARTIVA FROM ARTIVA "


        comando = New MySqlCommand(sql, objConnection)
        lettura = comando.ExecuteReader
        'Leggo record e immetto nella combo
        If numerorighe > 0 Then
            For I As Integer = 0 To numerorighe - 1

                lettura.Read()
                valore = lettura.Item(0).ToString
                ComboBox6.Items.Add(valore)

            Next
            ' The reader is closed only inside the If block, but closing the connection below ends
            ' the reader in either case.
            lettura.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Does nothing else; it only delegates to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()

        riempianni()

    End Sub
    ''' <summary>
    ''' Fills ComboBox1 with each distinct Anno in Fatture. With zero years, the combo is disabled
    ''' and shows "Nessuna fattura emessa" instead.
    ''' </summary>
    Private Sub riempianni()

        On Error GoTo errHandler

        Dim comando As MySqlCommand
        Dim sql As String
        Dim numerorighe As Integer
        Dim conta As New MySqlCommand
        Dim letturaconta As MySqlDataReader

        'Apro la connessione al database 
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        conta.Connection = objConnection

        ' The derived table T lets count(*) count distinct years, not invoice rows. For example,
        ' three invoices dated in two years give 2.
        sql = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Fatture) AS T"
        comando = New MySqlCommand(sql, objConnection)
        letturaconta = comando.ExecuteReader
        letturaconta.Read()
        numerorighe = letturaconta.Item(0)
        letturaconta.Close()


        ComboBox1.Items.Clear()
        If numerorighe <> 0 Then
            ' There is no ORDER BY, so the years appear in the order the server returns them.
            sql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Fatture) AS T"

            Dim cmd As New MySqlCommand(sql, objConnection)
            Dim lettura As MySqlDataReader

            lettura = cmd.ExecuteReader

            For I As Integer = 0 To numerorighe - 1
                lettura.Read()
                ComboBox1.Items.Add(lettura.Item(0))
            Next
            lettura.Close()
            ' Placeholder text that shows until the user selects a year.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuna fattura emessa"
            ComboBox1.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errHandler:
        ' Process the error
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString &
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'log the error
            Dim logFilePath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(logFilePath, (Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ComboBox5 from scratch with every CodInterno in Materiale. Clearing first means
    ''' repeated calls do not duplicate entries.
    ''' </summary>
    Private Sub riempicodici()

        On Error GoTo errHandler

        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim comando As MySqlCommand
        Dim lettura As MySqlDataReader
        Dim sql As String
        Dim numerorighe As Integer

        sql = "SELECT count(*) FROM Materiale"
        comando = New MySqlCommand(sql, objConnection)
        lettura = comando.ExecuteReader
        lettura.Read()
        numerorighe = lettura.Item(0)
        lettura.Close()


        ' When the table is empty, the combo stays cleared and the second query never runs.
        If numerorighe > 0 Then
            sql = "SELECT CodInterno FROM Materiale"

            Dim cmd As New MySqlCommand(sql, objConnection)
            Dim letturaMateriale As MySqlDataReader

            letturaMateriale = cmd.ExecuteReader
            For I As Integer = 0 To numerorighe - 1
                letturaMateriale.Read()
                ComboBox5.Items.Add(letturaMateriale.Item(0))
            Next
            letturaMateriale.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errHandler:
        ' Process the error

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString &
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'log the error
            Dim logFilePath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(logFilePath, (Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        End If

    End Sub

    ''' <summary>
    ''' The parameters have no type, so they arrive as Object. The same four values fill ComboBox3
    ''' in order (index 0 to 3) and are assigned to FIVA1 through FIVA4.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)

        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub


End Class
