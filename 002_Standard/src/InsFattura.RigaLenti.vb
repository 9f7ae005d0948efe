' Adds one row to the invoice grid DataGridView1 for each kind of item recorded on the
' SchedaCliente form: an SX ophthalmic lens, DX and SX contact lenses, and contact-lens solution.
' Each method takes a rate-inclusive price and a percentage rate from SchedaCliente and divides
' the rate out to get a net unit price. It then fills the newest grid row in a fixed layout:
' quantity in cell 1, description in 3, net price in 4 and 9, rate in 6, a fixed 0,00 in 7, net
' total in 5 and gross total in 8. The lens method also reads DettaglioLenteSX through the shared
' objConnection to extend the description. Each method ends in an error block that shows a message
' box and appends a line to Error.log in the startup folder.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Drawing
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

#Region "Riga Lenti Oftalmiche"
    ''' <summary>
    ''' Builds the SX lens row from the price in TextBox62, the rate in ComboBox9 and the quantity
    ''' in TextBox80, and adds supplier and lens details from DettaglioLenteSX when the lens in
    ''' TextBox48 has a record there.
    ''' </summary>
    Private Sub inseriscirigaLenteSX()
        On Error GoTo Err_carica
        ' The row is added first, and every later write goes to the last row. If a later step
        ' fails, the error handler removes the row again.
        Dim indiceRiga As Integer = -1
        indiceRiga = DataGridView1.Rows.Add(1)
        Dim ImportoSconto As Double
        Dim PrezzoBase As Double
        Dim PrezzoBase2 As Double
        Dim PrezzoBase3 As Double
        Dim cercaLAC As OleDbCommand
        Dim datareaderLAC As OleDbDataReader
        Dim gradilente As String
        Dim quantitalente As String
        Dim tipolente As String
        Dim trattamentolente As String
        Dim fornitorelente As String
        Dim colorazionelente As String
        Dim diametrilente As String
        Dim dblIVA2 As Double
        diametrilente = ""
        colorazionelente = ""
        trattamentolente = ""
        Dim gradolente As String
        Dim tipoMont As String
        tipoMont = ""
        ' The net price is the entered price divided by 1 plus the rate over 100. Int keeps only
        ' the integer part of the rate for this division, while cell 6 later stores the rate text
        ' unchanged. Example: 122 at rate 22 gives 122 / 1.22 = 100.
        dblIVA2 = ((SchedaCliente.TextBox62.Text / (1 + (Int(SchedaCliente.ComboBox9.Text) / 100))))
        ImportoSconto = System.Math.Round((dblIVA2), 2, MidpointRounding.AwayFromZero)
        PrezzoBase = System.Math.Round((dblIVA2), 2, MidpointRounding.AwayFromZero)
        ' Cell 9 keeps a third decimal that cell 4 drops: 15 at rate 22 gives 12.2950…, which is
        ' 12.30 in cell 4 and 12.295 in cell 9.
        PrezzoBase2 = System.Math.Round((dblIVA2), 3, MidpointRounding.AwayFromZero)
        ' objConnection is shared by the form, so it is opened only when it is not already open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'cerco se è una lente regalo
        Dim conteggiolentiregalo As Integer
        ' OleDb binds the ? placeholder by position, so the name @Lente is not used for matching.
        ' COUNT(*) always returns exactly one row, which is why a single Read followed by reading
        ' column 0 is enough.
        cercaLAC = New OleDbCommand("SELECT count(*) FROM DettaglioLenteSX WHERE Lente=?", objConnection)
        cercaLAC.Parameters.AddWithValue("@Lente", SchedaCliente.TextBox48.Text)
        datareaderLAC = cercaLAC.ExecuteReader()
        datareaderLAC.Read()
        conteggiolentiregalo = datareaderLAC(0)
        datareaderLAC.Close()
        quantitalente = ""
        fornitorelente = ""
        tipolente = ""
        colorazionelente = ""
        trattamentolente = ""
        diametrilente = ""
        ' Only the first row the reader returns is used, so if several DettaglioLenteSX rows share
        ' the same Lente, one of them supplies the details.
        If conteggiolentiregalo > 0 Then
            cercaLAC = New OleDbCommand("SELECT Fornitore,TipoLente,Trattamento,Colorazione,Diametri FROM DettaglioLenteSX WHERE Lente=?", objConnection)
            cercaLAC.Parameters.AddWithValue("@Lente", SchedaCliente.TextBox48.Text)
            datareaderLAC = cercaLAC.ExecuteReader()
            datareaderLAC.Read()
            ' The description starts with the supplier and appends each non-empty field after its
            ' label. For example, supplier A and type B with the other fields empty give "A Tipo
            ' B", and the cell shows "Lente SX A Tipo B".
            fornitorelente = datareaderLAC(0).ToString
            If fornitorelente <> "" Then
                quantitalente = fornitorelente
            End If
            tipolente = datareaderLAC(1).ToString
            If tipolente <> "" Then
                quantitalente = quantitalente & " Tipo " & tipolente
            End If
            trattamentolente = datareaderLAC(2).ToString
            If trattamentolente <> "" Then
                quantitalente = quantitalente & " Trattamento " & trattamentolente
            End If
            colorazionelente = datareaderLAC(3).ToString
            If colorazionelente <> "" Then
                quantitalente = quantitalente & " Colorazione " & colorazionelente
            End If
            diametrilente = datareaderLAC(4).ToString
            If diametrilente <> "" Then
                quantitalente = quantitalente & " Diametro " & diametrilente
            End If
            datareaderLAC.Close()
        End If
        ' The connection is closed whenever it is open at this point, even if it was already open
        ' before the method started.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Every write targets the last grid row, which is the row added at the top of the method.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = SchedaCliente.TextBox80.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ""
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Lente SX " & quantitalente
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = ImportoSconto
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = PrezzoBase2
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = SchedaCliente.ComboBox9.Text
        ' ComboBox3 is overwritten on each insert, so it shows the rate of the row added most
        ' recently.
        ComboBox3.Text = SchedaCliente.ComboBox9.Text
        ' Cell 7 holds the text "0,00". It is converted to a number when it is subtracted in the
        ' cell 8 formula.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
        ' The net total is the quantity text multiplied by the rounded net price, converted at run
        ' time. For example, a quantity of 2 at 100 gives 200.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' The gross total adds the rate to the two-decimal net, subtracts cell 7, rounds to cents
        ' and then multiplies by the quantity. 100 at rate 22 with quantity 2 gives 244. Because
        ' it starts from the rounded net, 15 at rate 22 gives 12.30 × 1.22 = 15.006, which rounds
        ' to 15.01 per unit.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = System.Math.Round(((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
Err_carica:
        ' On success, execution falls through to this label with Err.Number at 0, so the block is
        ' skipped.
        If Err.Number <> 0 Then
            ' The bounds check means the handler removes only the row this call added, and only if
            ' it still exists.
            If indiceRiga >= 0 AndAlso indiceRiga < DataGridView1.Rows.Count Then DataGridView1.Rows.RemoveAt(indiceRiga)
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorpath As String = Application.StartupPath & "\Error.log"
            ' Each log line records the day/month/year, hour:minute, the error number, Err.Erl,
            ' the form name and the error description.
            File.AppendAllText(errorpath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub
#End Region
#Region "Riga Lenti a contatto"
    ''' <summary>
    ''' Builds the DX contact-lens row: price in TextBox65, rate in ComboBox10, quantity in
    ''' TextBox81, description from TextBox72 and TextBox71. The cell layout and totals match the SX
    ''' lens row.
    ''' </summary>
    Private Sub inseriscirigaLACDX()
        On Error GoTo Err_carica
        Dim ImportoSconto As Double
        Dim PrezzoBase As Double
        Dim PrezzoBase2 As Double
        Dim PrezzoBase3 As Double
        Dim dblIVA2 As Double
        dblIVA2 = ((SchedaCliente.TextBox65.Text / (1 + (Int(SchedaCliente.ComboBox10.Text) / 100))))
        ImportoSconto = System.Math.Round((dblIVA2), 2, MidpointRounding.AwayFromZero)
        PrezzoBase = System.Math.Round((dblIVA2), 2, MidpointRounding.AwayFromZero)
        PrezzoBase2 = System.Math.Round((dblIVA2), 3, MidpointRounding.AwayFromZero)
        ' The price and rate are converted before the row is added, so a conversion failure there
        ' leaves the grid unchanged. A failure after this point leaves the row filled only up to
        ' the failing cell, because this handler does not remove it.
        DataGridView1.Rows.Add(1)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = SchedaCliente.TextBox81.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ""
        ' The two SchedaCliente fields are joined with " - ", for example "Lente a Contatto X -
        ' Y".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Lente a Contatto " & SchedaCliente.TextBox72.Text & " - " & SchedaCliente.TextBox71.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = ImportoSconto
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = PrezzoBase2
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = SchedaCliente.ComboBox10.Text
        ComboBox3.Text = SchedaCliente.ComboBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = System.Math.Round(((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
Err_carica:
        ' Same message and log format as the lens handler, but with no row removal.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorpath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(errorpath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Builds the SX contact-lens row: price in TextBox66, rate in ComboBox11, quantity in
    ''' TextBox82, description from TextBox61 and TextBox60. Otherwise it follows the same steps as
    ''' the DX version.
    ''' </summary>
    Private Sub inseriscirigaLACSX()
        On Error GoTo Err_carica
        Dim ImportoSconto As Double
        Dim PrezzoBase As Double
        Dim PrezzoBase2 As Double
        Dim PrezzoBase3 As Double
        Dim dblIVA2 As Double
        dblIVA2 = ((SchedaCliente.TextBox66.Text / (1 + (Int(SchedaCliente.ComboBox11.Text) / 100))))
        ImportoSconto = System.Math.Round((dblIVA2), 2, MidpointRounding.AwayFromZero)
        PrezzoBase = System.Math.Round((dblIVA2), 2, MidpointRounding.AwayFromZero)
        PrezzoBase2 = System.Math.Round((dblIVA2), 3, MidpointRounding.AwayFromZero)
        DataGridView1.Rows.Add(1)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = SchedaCliente.TextBox82.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ""
        ' Same description pattern as the DX row, using the SX fields.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Lente a Contatto " & SchedaCliente.TextBox61.Text & " - " & SchedaCliente.TextBox60.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = ImportoSconto
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = PrezzoBase2
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = SchedaCliente.ComboBox11.Text
        ComboBox3.Text = SchedaCliente.ComboBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = System.Math.Round(((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
Err_carica:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorpath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(errorpath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub
#End Region
#Region "Riga Liquida lenti a contatto"
    ''' <summary>
    ''' Builds the solution row: price in TextBox70, rate in ComboBox12, quantity in TextBox83. The
    ''' cells and totals follow the same layout as the contact-lens rows.
    ''' </summary>
    Private Sub inseriscirigaLiquido()
        On Error GoTo Err_carica
        Dim ImportoSconto As Double
        Dim PrezzoBase As Double
        Dim PrezzoBase2 As Double
        Dim PrezzoBase3 As Double
        Dim dblIVA2 As Double
        dblIVA2 = ((SchedaCliente.TextBox70.Text / (1 + (Int(SchedaCliente.ComboBox12.Text) / 100))))
        ImportoSconto = System.Math.Round((dblIVA2), 2, MidpointRounding.AwayFromZero)
        PrezzoBase = System.Math.Round((dblIVA2), 2, MidpointRounding.AwayFromZero)
        PrezzoBase2 = System.Math.Round((dblIVA2), 3, MidpointRounding.AwayFromZero)
        DataGridView1.Rows.Add(1)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = SchedaCliente.TextBox83.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ""
        ' The description puts TextBox74 after the fixed prefix and TextBox75 after " Tipo ".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Soluzione Per lenti a contatto " & SchedaCliente.TextBox74.Text & " Tipo " & SchedaCliente.TextBox75.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = ImportoSconto
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = PrezzoBase2
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = SchedaCliente.ComboBox12.Text
        ComboBox3.Text = SchedaCliente.ComboBox12.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = System.Math.Round(((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
Err_carica:
        ' Reached on both success and failure; only a non-zero Err.Number shows the message and
        ' writes the log line.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errorpath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(errorpath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub
#End Region
End Class
