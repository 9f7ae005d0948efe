' Handles part of an order-entry form backed by MySQL. It fills two text boxes from the material
' row picked in a combo box, runs a fixed sequence of steps when the save button is clicked, and
' checks that DatiOrdinazione holds at least one row before orders are taken. The methods share
' the form's objConnection, each opening it only when it is Closed and closing it when done.
' Errors go through On Error GoTo to a per-method handler that shows a message with the error
' number and form name and appends a line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the Materiale row whose CodInterno equals the combo box text and copies two of its
    ''' columns into TextBox11 and TextBox12.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

        On Error GoTo Err_Handler

        ' Open is called only from the Closed state, so a connection left open by another caller
        ' is reused rather than reopened.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As MySqlCommand
        Dim objDataReader As MySqlDataReader
        Dim SQL, NomeArticolo As String
        NomeArticolo = ComboBox5.Text
        SQL = "SELECT * FROM Materiale" _
                        & " WHERE CodInterno=@CodInterno"

        objCommand = New MySqlCommand(SQL, objConnection)
        ' The combo text is bound as a parameter value, so quotes in it cannot change the SQL.
        objCommand.Parameters.AddWithValue("@CodInterno", NomeArticolo)
        objDataReader = objCommand.ExecuteReader()
        ' The result of Read is not checked. When no row matches, reading objDataReader(1) raises
        ' an error, control jumps to Err_Handler, and the text boxes keep their previous values.
        objDataReader.Read()

        ' Columns are taken by position from SELECT *, so the table's column order decides what is
        ' shown: index 1 is the second column and index 4 the fifth.
        TextBox11.Text = objDataReader(1).ToString
        TextBox12.Text = objDataReader(4).ToString

        objDataReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number Then
            Dim ErrMessage(4) As String
            ErrMessage(0) = "Unexpected error"
            ErrMessage(1) = Err.Number.ToString
            ErrMessage(2) = " in Form "
            ErrMessage(3) = Name.ToString
            ErrMessage(4) = vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(String.Concat(ErrMessage))
            Dim path As String
            path = Application.StartupPath & "\" & "Error.log"
            Dim PathFinal As String
            ' Builds one log line: day/month/year and hour:minute without zero padding, then the
            ' error number, Err.Erl, the form name and the error description, ending with a
            ' newline so that appended entries stay one per line.
            PathFinal = DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " " + "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " + "Error Number: " & Err.Number _
                & " Line:" & Err.Erl & " in Form " + Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine
            System.IO.File.AppendAllText(path, PathFinal)
        End If


        Exit Sub

Err_Handler:

        ' The reader is Nothing if the error happened before ExecuteReader returned, so both the
        ' Nothing check and the IsClosed check are needed before calling Close.
        If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then
            objDataReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number Then
            Dim ErrMessage(4) As String
            ErrMessage(0) = "Unexpected error"
            ErrMessage(1) = Err.Number.ToString
            ErrMessage(2) = " in Form "
            ErrMessage(3) = Name.ToString
            ErrMessage(4) = vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(String.Concat(ErrMessage))
            Dim path As String
            path = Application.StartupPath & "\" & "Error.log"
            Dim PathFinal As String
            PathFinal = DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " " + "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " + "Error Number: " & Err.Number _
                & " Line:" & Err.Erl & " in Form " + Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine
            System.IO.File.AppendAllText(path, PathFinal)
            ' Resets Err so that the handled error does not carry over into later code in this
            ' procedure's caller.
            Err.Clear()
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        ' The remaining steps run only when emettifattura returns True. On False the handler exits
        ' without a message, and the form is not cleared.
        If Not emettifattura() Then Exit Sub
        MsgBox("Ordinazione salvata")
        ' The print request, clearing, combo refill and numbering then run in this fixed order
        ' after the confirmation message.
        richiedistampa()
        cancellatutto()
        riempicomboclienti()

        numerofattura()
    End Sub

    ''' <summary>
    ''' Counts the rows in DatiOrdinazione and closes this form when there are none, offering first
    ''' to open DatiFatt.
    ''' </summary>
    Private Sub controlloDS()
        On Error GoTo Err_Handler

        Dim objCommand As MySqlCommand
        Dim objCommand1 As New MySqlCommand
        Dim objDataReader As MySqlDataReader

        Dim SQL As Object
        Dim objCount As Object

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand1.Connection = objConnection

        SQL = "SELECT count(*) FROM DatiOrdinazione"
        objCommand = New MySqlCommand(SQL, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()

        ' The count comes back as an Object, so the comparison below relies on late binding to
        ' compare it with 0.
        objCount = objDataReader(0)
        objDataReader.Close()


        If objCount = 0 Then
            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter effettuare Ordinazioni è necessario" & Chr(13) _
                    & "inserire i Dati Socetari per l'intestazione" & Chr(13) & Chr(13) _
                    & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' With Yes, DatiFatt becomes an MDI child of Principale before it is shown, and
                ' this form closes either way.
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
                ' Execution goes on after Close, so the connection below is still closed.
                Me.Close()
            Else
                Me.Close()
            End If
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number Then
            Dim ErrMessage(4) As String
            ErrMessage(0) = "Unexpected error"
            ErrMessage(1) = Err.Number.ToString
            ErrMessage(2) = " in Form "
            ErrMessage(3) = Name.ToString
            ErrMessage(4) = vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(String.Concat(ErrMessage))
            Dim path As String
            path = Application.StartupPath & "\" & "Error.log"
            Dim PathFinal As String
            PathFinal = DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " " + "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " + "Error Number: " & Err.Number _
                & " Line:" & Err.Erl & " in Form " + Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine
            System.IO.File.AppendAllText(path, PathFinal)
        End If
        Exit Sub

Err_Handler:

        ' Reports the error in the same format as the normal path, then clears Err. This handler
        ' does not close the reader or the connection.
        If Err.Number Then
            Dim ErrMessage(4) As String
            ErrMessage(0) = "Unexpected error"
            ErrMessage(1) = Err.Number.ToString
            ErrMessage(2) = " in Form "
            ErrMessage(3) = Name.ToString
            ErrMessage(4) = vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(String.Concat(ErrMessage))
            Dim path As String
            path = Application.StartupPath & "\" & "Error.log"
            Dim PathFinal As String
            PathFinal = DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " " + "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " + "Error Number: " & Err.Number _
                & " Line:" & Err.Erl & " in Form " + Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine
            System.IO.File.AppendAllText(path, PathFinal)
            Err.Clear()
        End If
    End Sub

End Class
