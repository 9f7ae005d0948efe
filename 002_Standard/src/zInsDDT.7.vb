Imports MySql.Data.MySqlClient
Partial Public Class zInsDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

    Private Sub InsFattura_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Rows.Add(4) appends four rows. The loop below addresses them as rows 0 to 3, so the
            ' grid must start with no rows.
            DataGridView2.Rows.Add(4)
            For contaprezzo As Integer = 0 To 3
                ' Values are strings with a comma as the decimal separator, not numbers. Code that
                ' reads these cells back must parse them that way.
                DataGridView2.Rows(contaprezzo).Cells(0).Value = "0,00"
                ' Row order sets the rate: row 0 is exempt, then 4%, 10% and 20%.
                Select Case contaprezzo
                    Case 0
                        DataGridView2.Rows(contaprezzo).Cells(1).Value = "Esente"
                    Case 1
                        DataGridView2.Rows(contaprezzo).Cells(1).Value = "4%"
                    Case 2
                        DataGridView2.Rows(contaprezzo).Cells(1).Value = "10%"
                    Case 3
                        DataGridView2.Rows(contaprezzo).Cells(1).Value = "20%"

                End Select

                DataGridView2.Rows(contaprezzo).Cells(2).Value = "0,00"
                DataGridView2.Rows(contaprezzo).Cells(3).Value = "0,00"
            Next
            ' The grid gets a single row, which is always addressed as row 0.
            DataGridView3.Rows.Add(1)

            DataGridView3.Rows(0).Cells(0).Value = "0,00"
            DataGridView3.Rows(0).Cells(1).Value = "0,00"

            riempicomboclienti()
            riempicodici()
            riempiMisura()
            riempiPagamento()
            riempiiva()

            numerofattura()
            TextBox12.Text = "0,00"
            TextBox14.Text = "0,00"
            TextBox10.Text = "1"
            TextBox15.Text = "0,00"
            TextBox16.Text = "0,00"
            TextBox17.Text = "0,00"
            ' Day, month and year are joined without zero padding and always in day/month/year
            ' order, whatever the culture. Day 5 of month 3 becomes "5/3/" followed by the year.
            TextBox2.Text = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year

            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                    "Contattare il Fornitori del Software per segnalare l'errore.")
                ' AppendAllText creates Error.log in the startup folder if it is missing. Erl is 0
                ' unless the failing statement carries a numeric line label, and none here do.
                System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If

        Catch ex As Exception
            ' Inside a Catch, VB sets Err from the caught exception. Err.Number is therefore
            ' nonzero here for any exception.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                    "Contattare il Fornitori del Software per segnalare l'errore.")
                System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns the row count of Fornitori as an Integer boxed in Object.
    ''' </summary>
    Function NumeroClienti() As Object
        Dim strsql5 As Object
        Dim cmd1 As MySqlCommand
        Dim ris_parziale As MySqlDataReader
        Dim contaclienti As Integer = 0

        ' The connection is opened only when it is Closed, and it is left open afterward.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        strsql5 = "SELECT Count(*) FROM Fornitori"
        cmd1 = New MySqlCommand(strsql5, objConnection)
        ris_parziale = cmd1.ExecuteReader
        ris_parziale.Read()
        ' Count(*) always yields exactly one row. Its Int64 value is narrowed to Integer, which
        ' throws past Integer.MaxValue.
        contaclienti = ris_parziale.Item(0)
        ' The reader must be closed before this connection runs another command, because it allows
        ' only one open reader.
        ris_parziale.Close()
        Return contaclienti
    End Function

End Class
