' Loads one eye visit of the client into the form, saves it back, and stores the contact lens
' card, logging lens saves in Operazioni. Picking a visit in ComboBox2 clears the fields and reads
' the Visite row by column position. That load sets IDvisita, the axis points ODX/ODY/OSX/OSY and
' the Sistema choice, and then the diagrams are redrawn. Button1 inserts when nuovavisita is 1 and
' otherwise updates the row named by IDvisita, both from ValoriVisita, whose order must match
' ColonneVisita and the positions caricadativisita reads.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.ServiceModel
Imports MySql.Data.MySqlClient

Imports System.Windows.Forms
Imports System
Imports System.Environment

Partial Public Class SchedaCliente
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Updates the LentineScheda row with ID IDLentine when one exists, otherwise inserts a row
    ''' tied to the client ID, then logs the change. Text goes into the SQL as quoted literals, so
    ''' each box is escaped in place first and restored afterwards; only the two dates travel as
    ''' parameters.
    ''' </summary>
    Private Sub salvalentine()
        Dim appcomm As Common.DbCommand
        Dim appdata As Date
        Dim appscadenza As Date
        Dim verificascheda As Common.DbDataReader
        Dim note(3) As String
        note(0) = ""
        note(1) = ""
        note(2) = ""
        note(3) = ""
        Dim i As Integer
        Dim verificalentine As Integer
        Dim comm As Common.DbCommand
        Dim da As OleDbDataAdapter
        Dim query As String
        Dim maxIDtratt As Integer = 0

        'tab note su 4 textbox
        For i = 0 To 3
            ' Cuts the note into pieces of at most 250 characters. Example: 600 characters give
            ' 0–249, 250–499 and the last 100 in note(2), then the loop exits with note(3) empty.
            ' Beyond 1000 characters, note(3) takes 750–999 and the rest is not saved.
            If TextBox73.Text.Length - (250 * i) > 250 Then
                note(i) = TextBox73.Text.Substring(250 * i, 250)
            Else
                note(i) = TextBox73.Text.Substring(250 * i, TextBox73.Text.Length - (250 * i))
                Exit For
            End If
        Next
        For i = 0 To 3
            note(i) = note(i).Replace("'", "''")
        Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The count picks UPDATE or INSERT below; zero means no card with ID IDLentine yet.
        query = "SELECT count(*) FROM LentineScheda WHERE ID=" & IDLentine & ""
        comm = NuovoComando(objConnection, query)
        verificascheda = comm.ExecuteReader
        verificascheda.Read()
        verificalentine = verificascheda.Item(0)
        verificascheda.Close()

        appdata = DateTimePicker2.Value.Date
        appscadenza = DateTimePicker3.Value.Date

        ' The boxes hold the doubled form only until the reverse replaces after the save; if a
        ' query throws in between, they stay doubled on screen.
        TextBox52.Text = TextBox52.Text.Replace("'", "''")
        TextBox53.Text = TextBox53.Text.Replace("'", "''")
        TextBox56.Text = TextBox56.Text.Replace("'", "''")
        TextBox57.Text = TextBox57.Text.Replace("'", "''")
        TextBox58.Text = TextBox58.Text.Replace("'", "''")
        TextBox60.Text = TextBox60.Text.Replace("'", "''")
        TextBox61.Text = TextBox61.Text.Replace("'", "''")
        TextBox63.Text = TextBox63.Text.Replace("'", "''")
        TextBox64.Text = TextBox64.Text.Replace("'", "''")
        TextBox67.Text = TextBox67.Text.Replace("'", "''")
        TextBox68.Text = TextBox68.Text.Replace("'", "''")
        TextBox69.Text = TextBox69.Text.Replace("'", "''")
        TextBox71.Text = TextBox71.Text.Replace("'", "''")
        TextBox72.Text = TextBox72.Text.Replace("'", "''")
        TextBox73.Text = TextBox73.Text.Replace("'", "''")
        TextBox85.Text = TextBox85.Text.Replace("'", "''")
        TextBox86.Text = TextBox86.Text.Replace("'", "''")
        TextBox91.Text = TextBox91.Text.Replace("'", "''")
        TextBox92.Text = TextBox92.Text.Replace("'", "''")
        TextBox88.Text = TextBox88.Text.Replace("'", "''")
        TextBox87.Text = TextBox87.Text.Replace("'", "''")

        If verificalentine > 0 Then
            query = "UPDATE LentineScheda SET "
            ' The two ? markers bind by position, so the AddWithValue calls must stay in the order
            ' Acquisto, then Scadenza.
            query = query & "Acquisto=?,Scadenza=?,"
            query = query & "ProduttoreD='" & TextBox72.Text & "',ModelloD='" & TextBox71.Text & "',SperaD='" & TextBox69.Text & "',CilindroD='" & TextBox68.Text & "',AsseD='" & TextBox67.Text & "',RBaseD='" & TextBox64.Text & "',DiametroD='" & TextBox63.Text & "',"
            query = query & "ProduttoreS='" & TextBox61.Text & "',ModelloS='" & TextBox60.Text & "',SperaS='" & TextBox58.Text & "',CilindroS='" & TextBox57.Text & "',AsseS='" & TextBox56.Text & "',RBaseS='" & TextBox53.Text & "',DiametroS='" & TextBox52.Text & "',"
            ' BarcodeDX and BarcodeSX are written only in this UPDATE branch; the INSERT leaves
            ' them out.
            query = query & "NOTE1='" & note(0) & "',NOTE2='" & note(1) & "',NOTE3='" & note(2) & "',NOTE4='" & note(3) & "',MaterialeD='" & TextBox85.Text & "',MaterialeS='" & TextBox86.Text & "',ADDizionaleD='" & TextBox91.Text & "',ADDizionaleS='" & TextBox92.Text & "',BarcodeDX='" & TextBox88.Text & "',BarcodeSX='" & TextBox87.Text & "' "
            query = query & "WHERE ID=" & IDLentine & ""
            appcomm = NuovoComando(objConnection, query)
            appcomm.Parameters.AddWithValue("?", appdata)
            appcomm.Parameters.AddWithValue("?", appscadenza)
            Dim aux As OleDbDataAdapter
            aux = appcomm.ExecuteScalar

        Else
            query = "INSERT INTO LentineScheda (Cliente,Acquisto,Scadenza,"
            query = query & "ProduttoreD,ModelloD,SperaD,CilindroD,AsseD,RBaseD,DiametroD,"
            query = query & "ProduttoreS,ModelloS,SperaS,CilindroS,AsseS,RBaseS,DiametroS,"
            query = query & "NOTE1,NOTE2,NOTE3,NOTE4,MaterialeD,MaterialeS,ADDizionaleD,ADDizionaleS) VALUES (" & ID & ",?,?,"
            query = query & "'" & TextBox72.Text & "','" & TextBox71.Text & "','" & TextBox69.Text & "','" & TextBox68.Text & "','" & TextBox67.Text & "','" & TextBox64.Text & "','" & TextBox63.Text & "',"
            query = query & "'" & TextBox61.Text & "','" & TextBox60.Text & "','" & TextBox58.Text & "','" & TextBox57.Text & "','" & TextBox56.Text & "','" & TextBox53.Text & "','" & TextBox52.Text & "',"
            query = query & "'" & note(0) & "','" & note(1) & "','" & note(2) & "','" & note(3) & "','" & TextBox85.Text & "','" & TextBox86.Text & "','" & TextBox91.Text & "','" & TextBox92.Text & "')"
            Dim comm1 As Common.DbCommand
            Dim da1 As OleDbDataAdapter
            comm1 = NuovoComando(objConnection, query)
            comm1.Parameters.AddWithValue("?", appdata)
            comm1.Parameters.AddWithValue("?", appscadenza)
            da1 = comm1.ExecuteScalar

        End If

        TextBox52.Text = TextBox52.Text.Replace("''", "'")
        TextBox53.Text = TextBox53.Text.Replace("''", "'")
        TextBox56.Text = TextBox56.Text.Replace("''", "'")
        TextBox57.Text = TextBox57.Text.Replace("''", "'")
        TextBox58.Text = TextBox58.Text.Replace("''", "'")
        TextBox60.Text = TextBox60.Text.Replace("''", "'")
        TextBox61.Text = TextBox61.Text.Replace("''", "'")
        TextBox63.Text = TextBox63.Text.Replace("''", "'")
        TextBox64.Text = TextBox64.Text.Replace("''", "'")
        TextBox67.Text = TextBox67.Text.Replace("''", "'")
        TextBox68.Text = TextBox68.Text.Replace("''", "'")
        TextBox69.Text = TextBox69.Text.Replace("''", "'")
        TextBox71.Text = TextBox71.Text.Replace("''", "'")
        TextBox72.Text = TextBox72.Text.Replace("''", "'")
        TextBox73.Text = TextBox73.Text.Replace("''", "'")
        TextBox85.Text = TextBox85.Text.Replace("''", "'")
        TextBox86.Text = TextBox86.Text.Replace("''", "'")
        TextBox91.Text = TextBox91.Text.Replace("''", "'")
        TextBox92.Text = TextBox92.Text.Replace("''", "'")
        TextBox88.Text = TextBox88.Text.Replace("''", "'")
        TextBox87.Text = TextBox87.Text.Replace("''", "'")

        'LOG
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim appOperatore As String
        ' The operator name is escaped on a local copy, so the main form's box is not changed.
        appOperatore = Principale.TextBox6.Text
        appOperatore = appOperatore.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")

        query = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,'" & Now.Hour & ":" & Now.Minute & "','Modificati i dati Lentine del Cliente: " & TextBox1.Text & " " & TextBox2.Text & "','" & appOperatore & "');"

        comm = NuovoComando(objConnection, query)
        comm.Parameters.AddWithValue("?", Now.Date)
        da = comm.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("I dati del cliente sono stati modificati.")

    End Sub

    ''' <summary>
    ''' Marking every key as handled blocks typing, so a visit can only be picked from the list
    ''' items.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Order matters: the clear runs before the load so nothing from the previous visit survives
    ''' where the load sets no value, such as both Dominante radio buttons for an empty Dominante.
    ''' The diagrams are redrawn last, after ODX/ODY/OSX/OSY are set. nuovavisita = 0 makes Button1
    ''' update instead of insert.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        abilitacampivisita()
        cleardativisita()
        caricadativisita()
        SuperControlloGrigliaD()
        SuperControlloGrigliaS()
        nuovavisita = 0
        Button1.Enabled = True
        Button18.Enabled = True
        Button3.Enabled = False
        Panel19.Enabled = True
        Button37.Enabled = True
        tabellaSXCarico()
        tabellaDXCarico()


    End Sub

    ''' <summary>
    ''' Resets the visit area: both grids to 3 rows by 5 columns of "0,00", options off, text fields
    ''' empty, and both axis points to 83,88, the point caricadativisita uses for an axis of 0.
    ''' </summary>
    Private Sub cleardativisita()
        Dim i, j As Integer
        RadioButton3.Checked = False
        RadioButton4.Checked = False
        CheckBox1.Checked = False
        PictureBox6.Image = PictureBox6.InitialImage
        ODX = 83
        ODY = 88
        PictureBox7.Image = PictureBox7.InitialImage
        'sferocilindrico destro
        For i = 0 To 2
            For j = 0 To 4
                DataGridView1.Rows(i).Cells(j).Value = "0,00"
            Next
        Next
        'sferocilindrico sinistro
        For i = 0 To 2
            For j = 0 To 4
                DataGridView2.Rows(i).Cells(j).Value = "0,00"
            Next
        Next
        OSX = 83
        OSY = 88
        RadioButton1.Checked = False
        RadioButton2.Checked = False
        ''appENDO
        TextBox10.Text = ""
        TextBox79.Text = ""
        TextBox23.Text = ""
        TextBox24.Text = ""
        TextBox25.Text = ""
        TextBox26.Text = ""
        TextBox27.Text = ""
        TextBox28.Text = ""
        TextBox29.Text = ""
        TextBox30.Text = ""
        TextBox31.Text = ""
        TextBox36.Text = ""
        TextBox37.Text = ""
        TextBox38.Text = ""

        TextBox39.Text = ""
        TextBox40.Text = ""
        TextBox41.Text = ""

    End Sub

    ''' <summary>
    ''' Columns are read by position: 0 is the visit ID and the rest follow ValoriVisita's order
    ''' shifted by one, so Data is 2, the right grid 9–23, the left grid 24–38, the notes 39–42 and
    ''' Sistema 61. Adding or moving a column in Visite shifts every field.
    ''' </summary>
    Private Sub caricadativisita()
        Dim appocomm As Common.DbCommand
        Dim appodata As Date
        Dim appoprescrizione As Common.DbDataReader
        Dim query As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' The ID is the item text without its first three characters and its last one: a
        ' 9-character item gives the 5 characters at positions 3 to 7. Shorter than 4 characters,
        ' Substring throws.
        query = "SELECT * FROM Visite WHERE ID=" & ComboBox2.SelectedItem.ToString.Substring(3, ComboBox2.SelectedItem.ToString.Length - 4) & ""
        appocomm = NuovoComando(objConnection, query)
        ' The visit is read whole first: the queries below run on the same connection.
        Dim Visita As New DataTable
        Visita.Load(appocomm.ExecuteReader)
        appoprescrizione = Visita.CreateDataReader()
        appoprescrizione.Read()
        appodata = appoprescrizione.Item(2)
        TextBox42.Text = appoprescrizione.Item(0)

        ' Any value other than SI or NO leaves CheckBox1 as the clear left it, unchecked.
        If appoprescrizione.Item(3) = "NO" Then
            CheckBox1.Checked = False

        End If
        If appoprescrizione.Item(3) = "SI" Then
            CheckBox1.Checked = True

        End If

        ODX = appoprescrizione.Item(4)
        ODY = appoprescrizione.Item(5)
        OSX = appoprescrizione.Item(6)
        OSY = appoprescrizione.Item(7)

        If appoprescrizione.Item(8) = "D" Then
            RadioButton1.Checked = True

        End If
        If appoprescrizione.Item(8) = "S" Then
            RadioButton2.Checked = True

        End If

        For i = 0 To 2
            For j = 0 To 4
                ' Row i, column j comes from column 9 + 5i + j: row 1, column 2 reads 9 + 5 + 2 =
                ' 16.
                DataGridView1.Rows(i).Cells(j).Value = appoprescrizione.Item(9 + (i * 5) + j).ToString
            Next
        Next

        For i = 0 To 2
            For j = 0 To 4
                DataGridView2.Rows(i).Cells(j).Value = appoprescrizione.Item(24 + (i * 5) + j).ToString
            Next
        Next


        ' Compares column 2 of the three rows of each grid as text. And binds tighter than Or, so
        ' each half means at least two of the three values are "0,00". CheckBox12 is checked when
        ' both grids pass that, or, in the ElseIf, when each grid's three values are equal.
        If ((DataGridView1(2, 0).Value = "0,00" And DataGridView1(2, 1).Value = "0,00") Or (DataGridView1(2, 1).Value = "0,00" And DataGridView1(2, 2).Value = "0,00") Or (DataGridView1(2, 0).Value = "0,00") And (DataGridView1(2, 2).Value = "0,00")) And ((DataGridView2(2, 0).Value = "0,00" And DataGridView2(2, 1).Value = "0,00") Or (DataGridView2(2, 1).Value = "0,00" And DataGridView2(2, 2).Value = "0,00") Or (DataGridView2(2, 0).Value = "0,00") And (DataGridView2(2, 2).Value = "0,00")) Then
            CheckBox12.Checked = True
        ElseIf (DataGridView2(2, 0).Value = DataGridView2(2, 1).Value) And (DataGridView2(2, 0).Value = DataGridView2(2, 2).Value) And (DataGridView1(2, 0).Value = DataGridView1(2, 1).Value) And (DataGridView1(2, 0).Value = DataGridView1(2, 2).Value) Then

            CheckBox12.Checked = True

        Else
            CheckBox12.Checked = False

        End If

        ' Counts the visit only when Sistema is neither T nor I; under SQL comparison rules a NULL
        ' Sistema fails both tests and counts 0.
        query = "SELECT count(*) FROM Visite WHERE (Sistema<>'T' AND Sistema<>'I') AND ID=" & ComboBox2.SelectedItem.ToString.Substring(3, ComboBox2.SelectedItem.ToString.Length - 4) & ""


        Dim verificavisite As Integer
        Dim comm As Common.DbCommand
        Dim appvervisite As Common.DbDataReader

        comm = NuovoComando(objConnection, query)
        appvervisite = comm.ExecuteReader
        appvervisite.Read()
        verificavisite = appvervisite.Item(0)
        appvervisite.Close()

        If verificavisite > 0 Then
            ' 0 means the Sistema choice is worked out below from the axis; 1 means the stored
            ' value is used as it is.
            Principale.SistemaVisite.Text = 0
        Else
            Principale.SistemaVisite.Text = 1
        End If

        If Principale.SistemaVisite.Text = 0 Then
            Dim amagn As Double
            ' The angle is column 2 of the left grid's current row, converted from text with the
            ' current culture, so the grid must have a current cell.
            amagn = DataGridView2.Rows(DataGridView2.CurrentCell.OwningRow.Index).Cells(2).Value.ToString
            Dim yo, xo As Object
            Dim sin, cos As Object
            Dim appox, appoy As Integer
            sin = Math.Sin(Math.PI * amagn / 180)
            cos = Math.Cos(Math.PI * amagn / 180)
            ' An axis of 0 is set to 83,88; the circle formula would give 163,88.
            If amagn = 0 Then
                appox = 83
                appoy = 88
                If appox = OSX And appoy = OSY Then
                    RadioButton4.Checked = True
                Else
                    RadioButton3.Checked = True
                End If
            Else
                ' The point lies on an ellipse around 83,88 with radii 80 across and 88 down,
                ' rounded to integers on assignment. Example: 45 gives 83 + 56.57 → 140 and 88 −
                ' 62.23 → 26; 90 gives 83,0; 180 gives 3,88. Only an exact match with OSX/OSY
                ' checks RadioButton4.
                xo = 83 + (cos * 80)
                yo = 88 - (sin * 88)
                appox = xo
                appoy = yo
                If appox = OSX And appoy = OSY Then
                    RadioButton4.Checked = True
                Else
                    RadioButton3.Checked = True
                End If
            End If
            Dim apposist As String
            apposist = appoprescrizione.Item(61).ToString
            ' Here the stored Sistema is neither T nor I; when it is not empty, Visite gets the
            ' computed choice in its place.
            If appoprescrizione.Item(61).ToString <> "" Then
                If RadioButton4.Checked = True Then
                    query = "UPDATE Visite SET Sistema='T' WHERE ID=" & appoprescrizione.Item(0)
                Else
                    query = "UPDATE Visite SET Sistema='I' WHERE ID=" & appoprescrizione.Item(0)
                End If

                Dim appcomm As Common.DbCommand
                Dim appdata As OleDbDataAdapter
                appcomm = NuovoComando(objConnection, query)
                appdata = appcomm.ExecuteScalar
            Else
                If appoprescrizione.Item(61).ToString = "T" Then
                    RadioButton4.Checked = True
                Else
                    RadioButton3.Checked = True
                End If

            End If
        Else
            ' The stored value alone picks the option: T checks RadioButton4, anything else, empty
            ' included, RadioButton3.
            If appoprescrizione.Item(61).ToString = "T" Then

                RadioButton4.Checked = True
            Else
                RadioButton3.Checked = True

            End If

        End If

        ''appENDO
        TextBox10.Text = appoprescrizione.Item(39).ToString & appoprescrizione.Item(40).ToString & appoprescrizione.Item(41).ToString & appoprescrizione.Item(42).ToString
        ' The four note pieces were joined back into TextBox10; column 43, the save time, is not
        ' shown. These boxes take columns 44–59 in the order ValoriVisita writes them.
        TextBox79.Text = appoprescrizione.Item(44).ToString
        TextBox25.Text = appoprescrizione.Item(45).ToString
        TextBox24.Text = appoprescrizione.Item(46).ToString
        TextBox23.Text = appoprescrizione.Item(47).ToString
        TextBox26.Text = appoprescrizione.Item(48).ToString
        TextBox27.Text = appoprescrizione.Item(49).ToString
        TextBox28.Text = appoprescrizione.Item(50).ToString
        TextBox29.Text = appoprescrizione.Item(51).ToString
        TextBox30.Text = appoprescrizione.Item(52).ToString
        TextBox31.Text = appoprescrizione.Item(53).ToString
        TextBox36.Text = appoprescrizione.Item(54).ToString
        TextBox37.Text = appoprescrizione.Item(55).ToString
        TextBox38.Text = appoprescrizione.Item(56).ToString

        TextBox41.Text = appoprescrizione.Item(57).ToString
        TextBox40.Text = appoprescrizione.Item(58).ToString
        TextBox39.Text = appoprescrizione.Item(59).ToString
        Try
            ' A DataControllo the picker cannot take, such as an empty value, is skipped and the
            ' picker keeps its date.
            DateTimePicker4.Value = appoprescrizione.Item(60).ToString
        Catch ex As Exception
        End Try
        Try
            DateTimePicker5.Value = appoprescrizione.Item(2).ToString
        Catch ex As Exception

        End Try
        Try
            ' Only 1 checks CheckBox21; any value the comparison fails on falls into the Catch and
            ' clears it too.
            If appoprescrizione.Item(62) = 1 Then
                CheckBox21.Checked = True
            Else
                CheckBox21.Checked = False
            End If

        Catch ex As Exception
            CheckBox21.Checked = False
        End Try

        ' salvamodifichevisita and eliminavisita act on IDvisita; it is set only at the end, so a
        ' load that throws earlier leaves the previous visit's ID in place.
        IDvisita = appoprescrizione.Item(0)
        appoprescrizione.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' nuovavisita = 1 inserts a new visit; anything else updates the loaded one and also calls
    ''' modSacadVisita. Both paths refill the visit list afterwards.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Principale.Audio("Modifiche")

        If nuovavisita = 1 Then
            salvanuovavisita()
            If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then
                SincronizzaAOL.ModClienteAOL(ID)
            End If
            riempivisita()
        Else
            salvamodifichevisita()
            modSacadVisita()
            If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then
                SincronizzaAOL.ModClienteAOL(ID)
            End If
            riempivisita()
        End If
        Button37.Enabled = True
    End Sub



    ' The columns of Visite that the visit fields fill, in the order of ValoriVisita.
    Private Const ColonneVisita As String = "Cliente,Data,Oculista,ODX,ODY,OSX,OSY,Dominante," &
        "SferaDL,CilindroDL,AsseDL,PrismaDL,BaseDL,SferaDM,CilindroDM,AsseDM,PrismaDM,BaseDM,SferaDV,CilindroDV,AsseDV,PrismaDV,BaseDV," &
        "SferaSL,CilindroSL,AsseSL,PrismaSL,BaseSL,SferaSM,CilindroSM,AsseSM,PrismaSM,BaseSM,SferaSV,CilindroSV,AsseSV,PrismaSV,BaseSV," &
        "Note1,Note2,Note3,Note4,ora,Dottore,VisusND,VisusMD,VisusLD,VisusNS,VisusMS,VisusLS,Lang,Ishihara,Convergenza,DIDL,DIDM,DIDV,DISL,DISM,DISV,DataControllo,Sistema,OcchioDominante"

    ''' <summary>
    ''' The visit on screen, as caricadativisita reads it back: the two grids row by row (far,
    ''' intermediate, near), the notes in pieces of 250 characters.
    ''' </summary>
    Private Function ValoriVisita() As List(Of Object)
        ' Cliente is the client ID; Dominante is empty when neither radio button is checked.
        Dim Valori As New List(Of Object) From {ID, DateTimePicker5.Value.Date, If(CheckBox1.Checked, "SI", "NO"), ODX, ODY, OSX, OSY, If(RadioButton1.Checked, "D", If(RadioButton2.Checked, "S", ""))}
        For Each Griglia As DataGridView In {DataGridView1, DataGridView2}
            For r As Integer = 0 To 2
                For c As Integer = 0 To 4
                    ' Item takes column, then row, with rows in the outer loop, so the order
                    ' matches the 9 + 5i + j reading in caricadativisita.
                    Valori.Add(Griglia.Item(c, r).Value.ToString)
                Next
            Next
        Next
        For i As Integer = 0 To 3
            ' 600 characters give pieces of 250, 250, 100 and an empty fourth; text past 1000
            ' characters is not saved.
            Valori.Add(If(TextBox10.Text.Length > 250 * i, TextBox10.Text.Substring(250 * i, Math.Min(250, TextBox10.Text.Length - 250 * i)), ""))
        Next
        ' The save time is refreshed on every save, updates included, and is zero padded.
        Valori.Add(Format(Now, "HH:mm"))
        For Each Casella As TextBox In {TextBox79, TextBox25, TextBox24, TextBox23, TextBox26, TextBox27, TextBox28, TextBox29, TextBox30, TextBox31, TextBox36, TextBox37, TextBox38, TextBox41, TextBox40, TextBox39}
            Valori.Add(Casella.Text)
        Next
        Valori.Add(DateTimePicker4.Value.Date)
        Valori.Add(If(RadioButton4.Checked, "T", "I"))
        Valori.Add(If(CheckBox21.Checked, 1, 0))
        Return Valori
    End Function

    Private Sub salvanuovavisita()
        Dim Valori As List(Of Object) = ValoriVisita()
        ' Values go to NuovoComando as an array in column order, so ValoriVisita must give one
        ' value per column of ColonneVisita, 62 in all.
        NuovoComando(objConnection, "INSERT INTO Visite (" & ColonneVisita & ") VALUES (" & Segnaposti(Valori.Count) & ")", Valori.ToArray()).ExecuteNonQuery()
        RegistraOperazione(objConnection, "Inserita la visita del " & DateTimePicker5.Value.Date & " del Cliente: " & TextBox1.Text & " " & TextBox2.Text)
        nuovavisita = 0
    End Sub

    Private Sub salvamodifichevisita()
        Dim Valori As List(Of Object) = ValoriVisita()
        Valori.Add(IDvisita)
        ' Joining with "=?," and a final "=?" turns "Cliente,Data,…" into "Cliente=?,Data=?,…=?".
        ' IDvisita, appended last, binds the WHERE marker and must stay last.
        NuovoComando(objConnection, "UPDATE Visite SET " & String.Join("=?,", ColonneVisita.Split(","c)) & "=? WHERE ID=?", Valori.ToArray()).ExecuteNonQuery()
        RegistraOperazione(objConnection, "Modificata la visita del " & DateTimePicker5.Value.Date & " del Cliente: " & TextBox1.Text & " " & TextBox2.Text)
        MsgBox("La visita è stata modificata.", MsgBoxStyle.Information)
    End Sub

    ' The axis diagrams drawn again from the points of the visit loaded.
    Private Sub tabellaDXCarico()
        ' Restoring the initial image and invalidating wipes earlier drawing and queues a repaint.
        PictureBox6.Image = PictureBox6.InitialImage
        PictureBox6.Invalidate()
    End Sub

    Private Sub tabellaSXCarico()
        PictureBox7.Image = PictureBox7.InitialImage
        PictureBox7.Invalidate()
    End Sub
End Class
