' Loads one Anagrafica client into the form's boxes and writes them back on save. Load picks the
' list and search button from the register that opened the form, and reads the ID of that list's
' current row. Load also stores that ID and button for Salva. Salva updates the same row by ID,
' then clicks the stored button so the list is read again.
Imports System.Data.Common

''' <summary>
''' The client of the register's current row (the patients' register when Principale.TextBoxModCli
''' reads "1"), in the boxes of InsCliente; SALVA writes them back and the register lists again.
''' </summary>
Public Class ModCliente

    Dim IDCliente As Integer
    ' The list and the search button of the register that opened the form.
    Dim Elenco As DataGridView
    Dim Cerca As Button

    Private Sub ModCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error GoTo L0
        Principale.Audio("Open")
        If SuMySql Then
            Elenco = zAnagraficaClienti.DataGridView1
            Cerca = zAnagraficaClienti.Button4
        ElseIf Principale.TextBoxModCli.Text = "1" Then
            Elenco = AnagraficaOculista.DataGridView1
            Cerca = AnagraficaOculista.Button4
        Else
            Elenco = AnagraficaClienti.DataGridView1
            Cerca = AnagraficaClienti.Button4
        End If
        ' Reset after reading, so a later open that does not set it again uses the client
        ' register.
        Principale.TextBoxModCli.Text = "0"
        IDCliente = Elenco.Item(0, Elenco.CurrentRow.Index).Value
        Dim cn As DbConnection = Connessione()
        cn.Open()
        Dim Lettore As DbDataReader = Comando(cn, "SELECT * FROM Anagrafica WHERE ID=@p0", IDCliente).ExecuteReader()
        Lettore.Read()
        ' Index i of Caselle matches column i of Anagrafica; Nothing entries skip their column.
        For i As Integer = 1 To 32
            If Caselle()(i) IsNot Nothing Then Caselle()(i).Text = Lettore(i).ToString
        Next
        If Not IsDBNull(Lettore(5)) Then DateTimePicker1.Value = Lettore(5)
        TextBox26.Text = Lettore(26).ToString & Lettore(27).ToString & Lettore(28).ToString & Lettore(29).ToString
        Lettore.Close()
        cn.Close()
        Exit Sub
L0:
        Errore()
    End Sub

    Protected Overrides Sub Salva()
        On Error GoTo L0
        Dim cn As DbConnection = Connessione()
        cn.Open()
        Dim valori As List(Of Object) = Me.Valori()
        valori.Add(IDCliente)
        ' The ID is appended last, so its placeholder is the final index: 31 values in all give
        ' WHERE ID=@p30.
        Comando(cn, "UPDATE Anagrafica SET " & Campi(True) & " WHERE ID=@p" & (valori.Count - 1), valori.ToArray()).ExecuteNonQuery()
        Registra(cn, "Modificati i dati del Cliente: " & TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text)
        cn.Close()
        MsgBox("I dati del cliente sono stati modificati.", MsgBoxStyle.Information)
        ' The register may have been closed meanwhile, leaving its button disposed.
        If Not Cerca.IsDisposed Then Cerca.PerformClick()
        Me.Close()
        Exit Sub
L0:
        Errore()
    End Sub

End Class
