Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label

    ''' <summary>
    ''' Fills the VAT summary grids with four rate rows and zero totals, then loads the exemption
    ''' list. Any run-time error goes to a message box and is appended to Error.log next to the
    ''' executable.
    ''' </summary>
    Private Sub InsFattura_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clears any leftover error so the check at errore reports only failures raised inside
        ' this handler.
        Err.Clear()
        On Error GoTo errore
        ' Adds four rows, indexed 0 to 3, which the loop below fills. Row i shows the rate from
        ' Principale.IVA(i+1).
        DataGridView2.Rows.Add(4)
        Dim i As Integer

        For i = 0 To 3
            ' Amounts are stored as text with a comma decimal separator, not as numbers.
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
        Next i
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' riempiartiva closes the shared connection before returning, whoever opened it.
        riempiartiva()
        riempiGRIGLIAfatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

' A normal run also falls through to this label, so only a nonzero Err.Number means something
' failed.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

#Region "Funzioni"
    ''' <summary>
    ''' Has no declared return type, so it returns the count boxed as Object. It leaves the shared
    ''' connection open.
    ''' </summary>
    Public Function NumeroClienti()
        Dim NumeroCliente As Integer
        NumeroCliente = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim qryStringa = "SELECT Count(*) FROM Anagrafica"
        Dim command As OleDbCommand = New OleDbCommand(qryStringa, objConnection)
        Dim sdr As OleDbDataReader = command.ExecuteReader

        ' Count(*) always yields exactly one row, so a single Read is enough.
        sdr.Read()

        NumeroCliente = CInt(sdr(0))
        sdr.Close()

        Return NumeroCliente
    End Function

    ''' <summary>
    ''' Adds every ARTIVA value to ComboBox6, in the order the query returns them, after any items
    ''' already there.
    ''' </summary>
    Private Sub riempiartiva()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim i As Integer
        Dim risultaart As String

        ' This row count sets how many rows the second reader reads.
        Dim qryStringa = "SELECT count(*) FROM ARTIVA "
        Dim command As OleDbCommand = New OleDbCommand(qryStringa, objConnection)
        Dim sdr As OleDbDataReader = command.ExecuteReader
        sdr.Read()
        Dim numeriva As Integer
        numeriva = sdr(0)
        sdr.Close()

        qryStringa = "SELECT ARTIVA FROM ARTIVA "
        Dim command1 As OleDbCommand = New OleDbCommand(qryStringa, objConnection)
        Dim sdr1 As OleDbDataReader = command1.ExecuteReader


        If numeriva > 0 Then
            For i = 0 To numeriva - 1
                sdr1.Read()
                risultaart = sdr1(0).ToString
                ComboBox6.Items.Add(risultaart)
            Next i
            sdr1.Close()
        End If
        ' Closes the connection even if the caller had it open, so later queries must reopen it.
        If objConnection.State = ConnectionState.Open Then 'se la connessione è ancora aperta la chiudo
            objConnection.Close()
        End If
    End Sub

    Private Sub riempicombofatture()

        riempianni()
    End Sub

#End Region
End Class
