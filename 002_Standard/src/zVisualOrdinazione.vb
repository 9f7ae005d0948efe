' Order-viewing form code that, on load, fills two summary grids with zero amounts and the four
' VAT rates from the Principale form, then fills several combo boxes from MySQL tables. Each fill
' routine shares objConnection: it opens the connection if it is closed, runs a count(*) query,
' then runs a second query and reads that many rows, and closes the connection when it is done.
' Readers are closed before the next command runs, because MySql.Data allows only one open reader
' per connection. Load and some fill routines handle errors by showing a message box and appending
' a line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.IO.Directory
Imports Microsoft.Office.Interop
Partial Public Class zVisualOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls are declared WithEvents so that Handles clauses elsewhere in the class can bind to
    ''' their events.
    ''' </summary>
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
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
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' The grids are filled before any database call, so they still show zero rows if a later query
    ''' fails. Under On Error GoTo, any failing step skips everything after it, including the text
    ''' box defaults set at the end.
    ''' </summary>
    Private Sub zVisualOrdinazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo gestioneerrore
        ' Adds four rows, one for each VAT rate (IVA1 to IVA4) on Principale; the loop below
        ' indexes rows 0 to 3 to match.
        DataGridView2.Rows.Add(4)
        For x As Integer = 0 To 3 Step 1
            ' Amounts are written as text with a comma as the decimal separator, matching the
            ' default text boxes below.
            DataGridView2.Rows(x).Cells(0).Value = "0,00"
            Select Case x
                Case 0
                    DataGridView2.Rows(x).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(x).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(x).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(x).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(x).Cells(2).Value = "0,00"
            DataGridView2.Rows(x).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        riempiartiva()
        filtroanno()
        riempiGRIGLIAfatture()
        riempicomboclienti()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
' Execution also reaches this label after a normal run, so Err.Number is checked to tell success
' (0) from a failure.
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " + Me.Name.ToString() + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line is built as day/month/year and hour:minute with no zero padding, plus
            ' the error number, Err.Erl and the description. Unlike the fill routines, this
            ' handler does not close the connection.
            IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub
    ''' <summary>
    ''' Puts the distinct order years into ComboBox10, newest first, and selects the first item, so
    ''' the most recent year is preselected. If there are no orders, the combo stays empty and
    ''' nothing is selected.
    ''' </summary>
    Private Sub filtroanno()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim numeroorfani As Integer
        Dim sqlStringorfani As Object = "SELECT count(*) FROM (SELECT distinct(Anno) FROM Ordinazioni) as T1"
        Dim commz As MySqlCommand
        Dim drz As MySqlDataReader
        commz = New MySqlCommand(sqlStringorfani, objConnection)
        drz = commz.ExecuteReader()
        drz.Read()
        numeroorfani = drz.Item(0)
        drz.Close()

        If numeroorfani <> 0 Then
            sqlStringorfani = "SELECT distinct(Anno) FROM Ordinazioni ORDER BY ANNO DESC"
            Dim comma As MySqlCommand
            Dim dra As MySqlDataReader
            comma = New MySqlCommand(sqlStringorfani, objConnection)
            dra = comma.ExecuteReader()
            Dim xq As Integer
            ' The loop count comes from the earlier count(*) query. The return value of Read is
            ' not checked, so the loop relies on both queries seeing the same set of years.
            For xq = 0 To numeroorfani - 1 Step 1
                dra.Read()
                ComboBox10.Items.Add(dra.Item(0).ToString)
            Next
            dra.Close()
            ComboBox10.SelectedIndex = 0


        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Loads each ARTIVA value into ComboBox6. Unlike the other fill routines, it does not clear
    ''' the combo first, so calling it again appends duplicates.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim num As Integer
        Dim sqlString As Object = "SELECT count(*) FROM ARTIVA "
        Dim comm As MySqlCommand = New MySqlCommand(sqlString, objConnection)
        Dim dr As MySqlDataReader = comm.ExecuteReader()
        dr.Read()
        num = dr.Item(0)
        dr.Close()
        sqlString = "SELECT ARTIVA FROM ARTIVA "
        ' This reader is opened even when num is 0. Either way it is closed at the end, before the
        ' connection is closed.
        Dim Comm1 As MySqlCommand = New MySqlCommand(sqlString, objConnection)
        Dim Dr1 As MySqlDataReader = Comm1.ExecuteReader()
        Dim ivaes As String
        If num > 0 Then
            Dim i As Integer
            For i = 0 To num - 1
                Dr1.Read()
                ivaes = Dr1.Item(0).ToString
                ComboBox6.Items.Add(ivaes)
            Next
        End If
        Dr1.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Only delegates to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub
    ''' <summary>
    ''' Rebuilds ComboBox1 with the distinct order years. The query has no ORDER BY, so the order of
    ''' the years is whatever the server returns.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo gestioneerrore
        Dim objCmd As New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmd.Connection = objConnection
        Dim sqlString As String = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Ordinazioni) as T1"
        Dim commo As MySqlCommand = New MySqlCommand(sqlString, objConnection)
        Dim dro As MySqlDataReader = commo.ExecuteReader()
        dro.Read()
        Dim num As Integer
        num = dro.Item(0)
        dro.Close()

        ' Clearing before the count check means the combo is left empty in both branches, and
        ' repeated calls do not stack items.
        ComboBox1.Items.Clear()
        If num <> 0 Then
            sqlString = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Ordinazioni) as T1"
            Dim command3 As MySqlCommand = New MySqlCommand(sqlString, objConnection)
            Dim dr3 As MySqlDataReader = command3.ExecuteReader()
            Dim i As Integer
            For i = 0 To num - 1
                dr3.Read()
                ComboBox1.Items.Add(dr3.Item(0))

            Next
            dr3.Close()
            ' Setting Text with no selected item shows a prompt. When there are no orders, the
            ' else branch shows a notice and disables the combo instead.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True

        Else
            ComboBox1.Text = "Nessuna ordinazioni emessa"
            ComboBox1.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
gestioneerrore:
        If Err.Number <> 0 Then
            ' Closes the connection on the error path so that the next fill routine's closed-state
            ' check reopens it cleanly.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " + Me.Name.ToString() + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If

    End Sub
    ''' <summary>
    ''' Rebuilds ComboBox5 with every CodInterno from Materiale, using the same count-then-read
    ''' pattern. The list is cleared first, so an empty table leaves it empty.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo gestioneerrore
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sqlString As String
        sqlString = "SELECT count(*) FROM Materiale"
        Dim commz As MySqlCommand = New MySqlCommand(sqlString, objConnection)
        Dim drz As MySqlDataReader = commz.ExecuteReader()
        drz.Read()
        Dim numz As Integer
        numz = drz.Item(0)
        drz.Close()
        If numz > 0 Then
            sqlString = "SELECT CodInterno FROM Materiale"
            Dim comm As MySqlCommand = New MySqlCommand(sqlString, objConnection)
            Dim dr As MySqlDataReader = comm.ExecuteReader()
            Dim x As Integer
            For x = 0 To numz - 1 Step 1
                dr.Read()
                ComboBox5.Items.Add(dr.Item(0))
            Next
            dr.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
gestioneerrore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " + Me.Name.ToString() + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub


    ''' <summary>
    ''' Parameters have no declared type, so they are Object. The combo shows the values as they
    ''' were passed, while FIVA1 to FIVA4 get CInt conversions. CInt rounds fractions with halves to
    ''' even (2.5 becomes 2) and throws on text that is not numeric. This routine has no error
    ''' handler, so such an exception goes to the caller.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = CInt(iva1)
        FIVA2 = CInt(iva2)
        FIVA3 = CInt(iva3)
        FIVA4 = CInt(iva4)
    End Sub

End Class
