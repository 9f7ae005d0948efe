Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label

    Private Sub InsFattura_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Rows 0-3 form the fixed VAT summary: exempt, 4%, 10% and 20%. The loop below writes
            ' to those indexes, so the grid must be empty when the form loads.
            Me.DataGridView2.Rows.Add(4)
            For Count = 0 To 3

                ' Amounts are kept as text with a comma as the decimal separator, and every amount
                ' cell starts at zero.
                DataGridView2.Rows(Count).Cells(0).Value = "0,00"

                If Count = 0 Then
                    DataGridView2.Rows(Count).Cells(1).Value = "Esente"
                End If
                If Count = 1 Then
                    DataGridView2.Rows(Count).Cells(1).Value = "4%"
                End If

                If Count = 2 Then
                    DataGridView2.Rows(Count).Cells(1).Value = "10%"
                End If

                If Count = 3 Then
                    DataGridView2.Rows(Count).Cells(1).Value = "20%"
                End If

                DataGridView2.Rows(Count).Cells(2).Value = "0,00"

                DataGridView2.Rows(Count).Cells(3).Value = "0,00"

            Next

            Me.DataGridView3.Rows.Add(1)
            DataGridView3.Rows(0).Cells(0).Value = "0,00"
            DataGridView3.Rows(0).Cells(1).Value = "0,00"

            ' If any of these fill calls throws, the Catch exits. The remaining lists and the
            ' default text box values are then never set.
            riempicomboclienti()
            riempicodici()
            riempiMisura()
            riempiPagamento()
            riempiiva()
            riempicombofatture()

            TextBox12.Text = "0,00"
            TextBox14.Text = "0,00"
            TextBox10.Text = "1"

            TextBox15.Text = "0,00"
            TextBox16.Text = "0,00"
            TextBox17.Text = "0,00"

            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                ' The log timestamp is built from separate fields with no zero padding, so a
                ' minute value of 7 is written as "7".
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If

        Catch ex As Exception
            ' VB sets the Err object when an exception is caught, so this branch reports the
            ' exception's number and description.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try

    End Sub

    ''' <summary>
    ''' This counts rows in Fornitori. The return type is undeclared, so the Integer count comes
    ''' back as Object.
    ''' </summary>
    Function NumeroClienti()

        Dim cm As OleDbCommand
        Dim dr As OleDbDataReader
        Dim n As Integer = 0


        ' The shared connection is reopened only when it is Closed, and it is left open
        ' afterwards.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' Count(*) always returns exactly one row, so Read succeeds and an empty table gives 0.
        cm = New OleDbCommand("SELECT Count(*) FROM Fornitori", objConnection)
        dr = cm.ExecuteReader()

        dr.Read()
        n = dr(0)
        dr.Close()

        NumeroClienti = n

    End Function

    Private Sub riempicombofatture()

        ' The year list is loaded here.
        riempianni()

    End Sub
End Class
