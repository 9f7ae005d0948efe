''' <summary>
''' The 21-point exam of the client of the card (Scheda21Punti, one row a client: CampoA1 the
''' client, CampoA2 the date, CampoA3 to CampoA23 the 21 points, CampoA24 to CampoA27 the notes).
''' </summary>
Public Class _21punti

    ' The client card that opened the form (zSchedaCliente on the MySQL server).
    Private ReadOnly SchedaCliente As SchedaCliente = Global.Standard.SchedaCliente.Aperta
    ''' <summary>
    ''' This connection is taken once, when the form is created, and is shared by Load and
    ''' Button1_Click. Each handler opens it only if it is closed and closes it at the end.
    ''' </summary>
    Dim objConnection As Common.DbConnection = SchedaCliente.Connessione()
    Dim IDCliente As String

    ' The points' boxes, from the first.
    Private Function Punti() As TextBox()
        ' Box i maps to column CampoA(3+i), so TextBox2 is CampoA3 and TextBox22 is CampoA23. A
        ' new array is built on every call.
        Return {TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10, TextBox11, TextBox12,
            TextBox13, TextBox14, TextBox15, TextBox16, TextBox17, TextBox18, TextBox19, TextBox20, TextBox21, TextBox22}
    End Function

    Private Sub _21punti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principale.Audio("Open")
        IDCliente = SchedaCliente.TextBox35.Text
        TextBox1.Text = SchedaCliente.TextBox1.Text & " " & SchedaCliente.TextBox2.Text
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Comando = NuovoComando(objConnection, "SELECT * FROM Scheda21Punti WHERE CampoA1=?")
        Comando.Parameters.AddWithValue("?", IDCliente)
        Dim Lettore As Common.DbDataReader = Comando.ExecuteReader()
        If Lettore.Read() Then
            ' Columns are read by position: index 2 for the date, 3 to 23 for the points and 24 to
            ' 27 for the notes, so the table's column order must not change. A value that is not a
            ' date leaves the picker as it is.
            If IsDate(Lettore(2)) Then DateTimePicker1.Value = CDate(Lettore(2))
            For i As Integer = 0 To 20
                Punti()(i).Text = Lettore(3 + i).ToString
            Next
            ' The four note columns are joined with no separator, which undoes the 50-character
            ' split made when saving.
            TextBox23.Text = Lettore(24).ToString & Lettore(25).ToString & Lettore(26).ToString & Lettore(27).ToString
        End If
        Lettore.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Principale.Audio("Insert")
        ' The date is stored as a short date string in the current culture. IsDate and CDate read
        ' it back in that same culture.
        Dim Valori As New List(Of Object) From {DateTimePicker1.Value.ToShortDateString}
        For Each Punto As TextBox In Punti()
            Valori.Add(Punto.Text)
        Next
        For i As Integer = 0 To 3
            ' The notes are cut into four pieces of at most 50 characters. For example, 120
            ' characters give 0–49, 50–99, 100–119 and "". Anything beyond character 200 is
            ' dropped.
            Valori.Add(If(TextBox23.Text.Length > 50 * i, TextBox23.Text.Substring(50 * i, Math.Min(50, TextBox23.Text.Length - 50 * i)), ""))
        Next
        Valori.Add(IDCliente)
        Dim Campi As New List(Of String)
        ' These are 26 names, CampoA2 to CampoA27, matching the 26 values that come before
        ' IDCliente in Valori.
        For i As Integer = 2 To 27
            Campi.Add("CampoA" & i)
        Next
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Conta = NuovoComando(objConnection, "SELECT count(*) FROM Scheda21Punti WHERE CampoA1=?")
        Conta.Parameters.AddWithValue("?", IDCliente)
        Dim Comando As Common.DbCommand
        If CInt(Conta.ExecuteScalar()) > 0 Then
            ' This builds "CampoA2=?,…,CampoA27=? WHERE CampoA1=?", so IDCliente, the last value,
            ' fills the WHERE.
            Comando = NuovoComando(objConnection, "UPDATE Scheda21Punti SET " & String.Join("=?,", Campi) & "=? WHERE CampoA1=?")
        Else
            ' CampoA1 is listed last to match IDCliente's position, with one placeholder for each
            ' of the 27 values.
            Comando = NuovoComando(objConnection, "INSERT INTO Scheda21Punti (" & String.Join(",", Campi) & ",CampoA1) VALUES (" & String.Join(",", Valori.ConvertAll(Function(v) "?")) & ")")
        End If
        ' The "?" parameters bind by position, so the order of Valori must follow the column order
        ' of either statement.
        For Each Valore As Object In Valori
            Comando.Parameters.AddWithValue("?", Valore)
        Next
        Comando.ExecuteNonQuery()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("L'esame 21 punti è stato salvato.", MsgBoxStyle.Information)
    End Sub

End Class
