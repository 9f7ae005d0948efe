#Region " Imports "
Imports System.Data
Imports System.Data.Odbc
Imports System.Math
Imports MySql.Data.MySqlClient
#End Region

Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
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

#Region "Procedura numeroClienti"

    ''' <summary>
    ''' No return type is declared, so the count comes back as Object even though it passes through
    ''' an Integer.
    ''' </summary>
    Public Function NumeroClienti()
        Dim objcmd As MySqlCommand
        Dim objrd As MySqlDataReader
        Dim qntclienti As Integer = 0

        ' The connection is opened if closed and left open afterwards, unlike riempiartiva, which
        ' closes it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim numerorecord As Object

        numerorecord = "SELECT Count(*) FROM Anagrafica"

        objcmd = New MySqlCommand(numerorecord, objConnection)
        objrd = objcmd.ExecuteReader
        objrd.Read()
        ' Count(*) always returns one row, so a single Read is enough; the value is narrowed into
        ' an Integer.
        qntclienti = objrd.Item(0)
        objrd.Close()
        Return qntclienti

    End Function

#End Region

#Region "LOAD FORM"

    Private Sub InsFattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failing step is logged and shown, then Resume Next runs the following line, so the
        ' form still opens with whatever was filled before the error.
        On Error GoTo errorHandler
        ' Four rows, one per tax rate IVA1 to IVA4 from Principale, in that order; the Select
        ' below relies on row index i matching the rate number minus one.
        DataGridView2.Rows.Add(4)
        Dim i As Integer
        For i = 0 To 3
            ' Amounts are stored as text with a comma decimal separator, the same format as the
            ' totals set further down.
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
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
        Next
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' riempiartiva closes the shared connection when it finishes, so the calls that follow
        ' must open it again if they need it.
        riempiartiva()
        filtroanno()
        riempiGRIGLIAfatture()

        TextBox12.Text = "0,00"

        TextBox14.Text = "0,00"

        TextBox10.Text = "1"

        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        controllomoduloPLUS()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Erl() & " " & "in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    Exit Sub

errorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Erl() & " " & "in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)
            Resume Next
        End If

    End Sub

#End Region

#Region "Controllo Sul pulsante che individua il modulo Plus"

    Private Sub controllomoduloPLUS()

        ' Only the exact values "SI" and "NO" are handled; any other text keeps the designer's
        ' MaxLength and title.
        If Principale.TextBox7.Text = "SI" Then
            ' The Plus edition allows notes of up to 200 characters, the standard one only 36.
            TextBox11.MaxLength = 200
            Me.Text = "Lista Ricevute Fiscali Plus"
        End If

        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Me.Text = "Lista Ricevute Fiscali"
        End If

    End Sub

#End Region

    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim objcmd As MySqlCommand
        Dim objrd As MySqlDataReader
        Dim conta As Object
        Dim objcmd1 As MySqlCommand
        Dim objrd1 As MySqlDataReader
        Dim conta1 As Object
        Dim rec As String
        Dim a As Integer
        Dim b As Integer
        conta = "SELECT count(*) FROM ARTIVA "
        ' The count has to be read and its reader closed before the second query runs, because the
        ' connection serves only one open reader at a time.
        objcmd1 = New MySqlCommand(conta, objConnection)
        objrd1 = objcmd1.ExecuteReader
        objrd1.Read()
        conta1 = objrd1.Item(0)
        b = conta1
        objrd1.Close()
        conta = "SELECT ARTIVA FROM ARTIVA "
        objcmd = New MySqlCommand(conta, objConnection)
        objrd = objcmd.ExecuteReader
        If b > 0 Then
            ' Exactly as many rows are read as the count reported, so the combo gets one entry per
            ' ARTIVA row.
            For a = 0 To b - 1
                objrd.Read()
                rec = objrd.Item(0).ToString
                Me.ComboBox6.Items.Add(rec)
            Next
            objrd.Close()
        End If

        ' Closing the connection here also ends the second reader when the table was empty and it
        ' was never closed explicitly.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub


    ''' <summary>
    ''' Filling the receipt combo means only filling the year list.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub


End Class
