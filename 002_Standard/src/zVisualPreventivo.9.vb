Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Web
Imports System.Drawing.Printing
Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label


    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any error in the load steps jumps to gestore. Err.Erl is 0 there because this procedure
        ' has no numbered lines.
        On Error GoTo gestore

        Dim i As Integer

        ' The loop fills rows 0 to 3, so the grid must be empty before these four rows are added.
        DataGridView2.Rows.Add(4)
        For i = 0 To 3
            ' Amounts are held as text with a comma decimal separator, not as numbers.
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    ' Row order follows IVA1 to IVA4 on the main window. A rate text of "22" is
                    ' shown as "22%".
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next i

        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' riempiartiva closes objConnection when it finishes, so anything after it that needs the
        ' database must open it again.
        riempiartiva()
        riempiGRIGLIAfatture()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        Exit Sub
gestore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sLog As String = Application.StartupPath & "\Error.log"
            ' Date and time parts are not zero-padded, so 9:05 is written as "Ora:9:5". The file
            ' is created on first use and appended to afterwards.
            File.AppendAllText(sLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Opens objConnection if it is closed and leaves it open on return. With no declared return
    ''' type, the count is returned as Object.
    ''' </summary>
    Function NumeroClienti()

        Dim cmd As MySqlCommand
        Dim dati As MySqlDataReader
        Dim lun As Integer = 0
        Dim sqlstring


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sqlstring = "SELECT Count(*) FROM Anagrafica"
        cmd = New MySqlCommand(sqlstring, objConnection)
        dati = cmd.ExecuteReader
        dati.Read()

        ' COUNT(*) always yields exactly one row, so an empty Anagrafica gives 0.
        lun = dati.Item(0)

        dati.Close()
        Return lun

    End Function
    Private Sub riempiartiva()
        Dim cmd As MySqlCommand
        Dim dati As MySqlDataReader
        Dim Numprodotti As Integer
        Dim anno As String
        Dim sqlstring

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sqlstring = "SELECT count(*) FROM ARTIVA "
        cmd = New MySqlCommand(sqlstring, objConnection)
        dati = cmd.ExecuteReader
        dati.Read()
        Numprodotti = dati.Item(0)

        ' Only one reader can be open on a connection, so this one is closed before the next query
        ' runs.
        dati.Close()

        sqlstring = "SELECT ARTIVA FROM ARTIVA "
        cmd = New MySqlCommand(sqlstring, objConnection)
        dati = cmd.ExecuteReader

        ' Each call adds names to ComboBox6 without clearing it, so a second call lists every rate
        ' twice.
        If Numprodotti > 0 Then
            Dim i As Integer
            For i = 0 To Numprodotti - 1
                dati.Read()
                anno = dati.Item(0).ToString()
                ComboBox6.Items.Add(anno)
            Next i
            dati.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    Private Sub riempicombofatture()

        riempianni()

    End Sub


End Class
