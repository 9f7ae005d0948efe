Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any error in this handler jumps to errore. The label is also reached when loading
        ' succeeds, so the check there on Err.Number keeps the message from showing.
        On Error GoTo errore
        ' Adds four rows, indexed 0 to 3, to match the four rates written by the loop below.
        DataGridView2.Rows.Add(4)
        Dim i As Integer
        For i = 0 To 3

            ' Amounts are stored as text with a comma decimal separator, not as numbers.
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case (i)
                Case 0
                    ' Only the first rate is shown as "Esente" when it is "0". The other three
                    ' always get a "%" suffix, even when they are zero.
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
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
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
        ' Day comes first and nothing is zero-padded, so single-digit days and months appear
        ' as one digit.
        TextBox2.Text = Date.Today.Day() & "/" & Date.Today.Month() & "/" & Date.Today.Year()

errore:
        ' This is zero when execution simply falls through from the end of the load code.
        If (Err.Number) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LOGFILE As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(LOGFILE, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If


    End Sub


    ''' <summary>
    ''' Opens the connection if it is closed and leaves it open afterwards. The return type is
    ''' undeclared, so the count comes back as Object.
    ''' </summary>
    Public Function NumeroClienti()
        Dim NumeroDRighe As Integer = 0
        Dim nominativi

        ' Opening an already open MySqlConnection throws, so Open is only called when the
        ' state is Closed.
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        nominativi = "SELECT Count(*) FROM Anagrafica"
        Dim cmd4 As MySqlCommand = New MySqlCommand(nominativi, objConnection)

        Dim reader As MySqlDataReader = cmd4.ExecuteReader()

        reader.Read()

        NumeroDRighe = reader(0)

        reader.Close()


        Return NumeroDRighe
    End Function

    ''' <summary>
    ''' Fills ComboBox6 with every ARTIVA value, then closes the shared connection.
    ''' </summary>
    Private Sub riempiartiva()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim numero2 As Integer
        Dim nomi
        nomi = "SELECT count(*) FROM ARTIVA "
        Dim cmdb As MySqlCommand = New MySqlCommand(nomi, objConnection)

        Dim readerb As MySqlDataReader = cmdb.ExecuteReader()
        readerb.Read()
        ' This row count bounds the read loop below, so the list gets exactly this many items.
        numero2 = readerb(0)
        readerb.Close()


        nomi = "SELECT ARTIVA FROM ARTIVA "
        Dim voce As String
        Dim cmd As MySqlCommand = New MySqlCommand(nomi, objConnection)

        Dim reader As MySqlDataReader = cmd.ExecuteReader()
        ' With zero rows, nothing is read and no items are added.
        If numero2 > 0 Then
            For b As Integer = 0 To (numero2 - 1)
                reader.Read()
                voce = reader(0).ToString
                Me.ComboBox6.Items.Add(voce)
            Next
            reader.Close()
        End If

        ' The connection is closed here, so the next caller has to reopen it.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

    End Sub

End Class
