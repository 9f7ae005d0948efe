<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Marketing
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Dim PanelGruppo1 As System.Windows.Forms.Panel = New System.Windows.Forms.Panel()
        Dim PanelGruppo2 As System.Windows.Forms.Panel = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.DataGridView6 = New System.Windows.Forms.DataGridView()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton1.Location = New System.Drawing.Point(4, 6)
        Me.RadioButton1.Text = "Vendite"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.UseVisualStyleBackColor = True
        Me.RadioButton2.Location = New System.Drawing.Point(110, 6)
        Me.RadioButton2.Text = "Scarichi"
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.UseVisualStyleBackColor = True
        Me.RadioButton3.Location = New System.Drawing.Point(110, 6)
        Me.RadioButton3.Text = "Sole"
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabIndex = 1
        Me.RadioButton4.UseVisualStyleBackColor = True
        Me.RadioButton4.Location = New System.Drawing.Point(216, 6)
        Me.RadioButton4.Text = "Vista"
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.TabIndex = 2
        Me.RadioButton5.UseVisualStyleBackColor = True
        Me.RadioButton5.Location = New System.Drawing.Point(4, 6)
        Me.RadioButton5.Text = "Tutte"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 0
        Me.Label8.Location = New System.Drawing.Point(365, 253)
        Me.Label8.Text = "Totale Prezzo"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 1
        Me.Label9.Location = New System.Drawing.Point(185, 253)
        Me.Label9.Text = "Totale Valore"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 2
        Me.Label10.Location = New System.Drawing.Point(10, 253)
        Me.Label10.Text = "Totale Giacenza"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 3
        Me.Label21.Location = New System.Drawing.Point(545, 253)
        Me.Label21.Text = "Totale Scarico"
        '
        'TextBox1
        '
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 4
        Me.TextBox1.Location = New System.Drawing.Point(85, 165)
        Me.TextBox1.Size = New System.Drawing.Size(70, 20)
        '
        'TextBox2
        '
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.TabIndex = 5
        Me.TextBox2.Location = New System.Drawing.Point(220, 165)
        Me.TextBox2.Size = New System.Drawing.Size(90, 20)
        '
        'TextBox4
        '
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.TabIndex = 6
        Me.TextBox4.Location = New System.Drawing.Point(105, 250)
        Me.TextBox4.Size = New System.Drawing.Size(70, 20)
        '
        'TextBox5
        '
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.TabIndex = 7
        Me.TextBox5.Location = New System.Drawing.Point(265, 250)
        Me.TextBox5.Size = New System.Drawing.Size(90, 20)
        '
        'TextBox6
        '
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.TabIndex = 8
        Me.TextBox6.Location = New System.Drawing.Point(445, 250)
        Me.TextBox6.Size = New System.Drawing.Size(90, 20)
        '
        'TextBox10
        '
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.TabIndex = 9
        Me.TextBox10.Location = New System.Drawing.Point(565, 198)
        Me.TextBox10.Size = New System.Drawing.Size(100, 20)
        '
        'TextBox11
        '
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.TabIndex = 10
        Me.TextBox11.Location = New System.Drawing.Point(350, 198)
        Me.TextBox11.Size = New System.Drawing.Size(100, 20)
        '
        'TextBox12
        '
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.TabIndex = 11
        Me.TextBox12.Location = New System.Drawing.Point(115, 198)
        Me.TextBox12.Size = New System.Drawing.Size(100, 20)
        '
        'TextBox13
        '
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.TabIndex = 12
        Me.TextBox13.Location = New System.Drawing.Point(630, 250)
        Me.TextBox13.Size = New System.Drawing.Size(70, 20)
        '
        'ComboBox1
        '
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.TabIndex = 13
        Me.ComboBox1.Location = New System.Drawing.Point(380, 20)
        Me.ComboBox1.Size = New System.Drawing.Size(200, 21)
        '
        'ComboBox2
        '
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.TabIndex = 14
        Me.ComboBox2.Location = New System.Drawing.Point(55, 20)
        Me.ComboBox2.Size = New System.Drawing.Size(180, 21)
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.TabIndex = 15
        Me.DateTimePicker1.Location = New System.Drawing.Point(100, 50)
        Me.DateTimePicker1.Size = New System.Drawing.Size(95, 20)
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.TabIndex = 16
        Me.DateTimePicker2.Location = New System.Drawing.Point(220, 50)
        Me.DateTimePicker2.Size = New System.Drawing.Size(90, 20)
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.TabIndex = 17
        Me.DateTimePicker3.Location = New System.Drawing.Point(435, 20)
        Me.DateTimePicker3.Size = New System.Drawing.Size(200, 20)
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.TabIndex = 18
        Me.DateTimePicker4.Location = New System.Drawing.Point(205, 20)
        Me.DateTimePicker4.Size = New System.Drawing.Size(200, 20)
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 19
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Location = New System.Drawing.Point(10, 52)
        Me.CheckBox1.Text = "Periodo dal"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 20
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Location = New System.Drawing.Point(90, 22)
        Me.CheckBox2.Text = "Scarichi"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.TabIndex = 21
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.Location = New System.Drawing.Point(10, 22)
        Me.CheckBox3.Text = "Carichi"
        '
        'Button3
        '
        Me.Button3.Name = "Button3"
        Me.Button3.TabIndex = 22
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Location = New System.Drawing.Point(10, 276)
        Me.Button3.Size = New System.Drawing.Size(150, 25)
        Me.Button3.Text = "Modifica Merce"
        '
        'Button4
        '
        Me.Button4.Name = "Button4"
        Me.Button4.TabIndex = 23
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Location = New System.Drawing.Point(650, 18)
        Me.Button4.Size = New System.Drawing.Size(220, 25)
        Me.Button4.Text = "Calcola Situazione Fornitori"
        '
        'Button5
        '
        Me.Button5.Name = "Button5"
        Me.Button5.TabIndex = 24
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Location = New System.Drawing.Point(170, 276)
        Me.Button5.Size = New System.Drawing.Size(150, 25)
        Me.Button5.Text = "Esporta in Excel"
        '
        'PanelGruppo1
        '
        PanelGruppo1.Location = New System.Drawing.Point(245, 15)
        PanelGruppo1.Name = "PanelGruppo1"
        PanelGruppo1.Size = New System.Drawing.Size(220, 30)
        PanelGruppo1.TabIndex = 25
        '
        'PanelGruppo2
        '
        PanelGruppo2.Location = New System.Drawing.Point(470, 15)
        PanelGruppo2.Name = "PanelGruppo2"
        PanelGruppo2.Size = New System.Drawing.Size(330, 30)
        PanelGruppo2.TabIndex = 26
        '
        'DataGridView2
        '
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.TabIndex = 27
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.ColumnCount = 3
        Me.DataGridView2.Location = New System.Drawing.Point(10, 20)
        Me.DataGridView2.Size = New System.Drawing.Size(300, 140)
        Me.DataGridView2.Columns(0).HeaderText = "N°"
        Me.DataGridView2.Columns(1).HeaderText = "Fornitore"
        Me.DataGridView2.Columns(2).HeaderText = "Linea"
        '
        'DataGridView3
        '
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.TabIndex = 28
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.ColumnCount = 10
        Me.DataGridView3.Location = New System.Drawing.Point(10, 78)
        Me.DataGridView3.Size = New System.Drawing.Size(956, 162)
        Me.DataGridView3.Columns(0).HeaderText = "Codice"
        Me.DataGridView3.Columns(1).HeaderText = "BarCode"
        Me.DataGridView3.Columns(2).HeaderText = "Modello"
        Me.DataGridView3.Columns(3).HeaderText = "Carico"
        Me.DataGridView3.Columns(4).HeaderText = "Giacenza"
        Me.DataGridView3.Columns(5).HeaderText = "Magazzino"
        Me.DataGridView3.Columns(6).HeaderText = "Scarico"
        Me.DataGridView3.Columns(7).HeaderText = "(%)Scarico"
        Me.DataGridView3.Columns(8).HeaderText = "Valore €"
        Me.DataGridView3.Columns(9).HeaderText = "Prezzo €"
        '
        'DataGridView5
        '
        Me.DataGridView5.Name = "DataGridView5"
        Me.DataGridView5.TabIndex = 29
        Me.DataGridView5.AllowUserToAddRows = False
        Me.DataGridView5.ColumnCount = 6
        Me.DataGridView5.Location = New System.Drawing.Point(325, 48)
        Me.DataGridView5.Size = New System.Drawing.Size(641, 142)
        Me.DataGridView5.Columns(0).HeaderText = "N°"
        Me.DataGridView5.Columns(1).HeaderText = "Fornitore"
        Me.DataGridView5.Columns(2).HeaderText = "Famiglia"
        Me.DataGridView5.Columns(3).HeaderText = "Pezzi"
        Me.DataGridView5.Columns(4).HeaderText = "Valore €"
        Me.DataGridView5.Columns(5).HeaderText = "Margine €"
        '
        'DataGridView6
        '
        Me.DataGridView6.Name = "DataGridView6"
        Me.DataGridView6.TabIndex = 30
        Me.DataGridView6.AllowUserToAddRows = False
        Me.DataGridView6.ColumnCount = 8
        Me.DataGridView6.Location = New System.Drawing.Point(10, 50)
        Me.DataGridView6.Size = New System.Drawing.Size(956, 140)
        Me.DataGridView6.Columns(0).HeaderText = "ID"
        Me.DataGridView6.Columns(1).HeaderText = "Fornitore"
        Me.DataGridView6.Columns(2).HeaderText = "Caricati"
        Me.DataGridView6.Columns(3).HeaderText = "Valore Carico €"
        Me.DataGridView6.Columns(4).HeaderText = "Scaricati"
        Me.DataGridView6.Columns(5).HeaderText = "Valore Scarico €"
        Me.DataGridView6.Columns(6).HeaderText = "Rimanenza"
        Me.DataGridView6.Columns(7).HeaderText = "Differenza €"
        PanelGruppo1.Controls.Add(Me.RadioButton1)
        PanelGruppo1.Controls.Add(Me.RadioButton2)
        PanelGruppo2.Controls.Add(Me.RadioButton3)
        PanelGruppo2.Controls.Add(Me.RadioButton4)
        PanelGruppo2.Controls.Add(Me.RadioButton5)
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Size = New System.Drawing.Size(976, 228)
        Me.GroupBox1.Text = "Situazione Fornitori"
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Controls.Add(Me.CheckBox3)
        Me.GroupBox1.Controls.Add(Me.CheckBox2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker3)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.DataGridView6)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TextBox12)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TextBox11)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TextBox10)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(180, 24)
        Me.Label1.Text = "dal"
        Me.Label1.AutoSize = True
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(415, 24)
        Me.Label2.Text = "al"
        Me.Label2.AutoSize = True
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 201)
        Me.Label3.Text = "Totale Carico €"
        Me.Label3.AutoSize = True
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(240, 201)
        Me.Label4.Text = "Totale Scarico €"
        Me.Label4.AutoSize = True
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(480, 201)
        Me.Label5.Text = "Differenza €"
        Me.Label5.AutoSize = True
        Me.Label5.Name = "Label5"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(12, 240)
        Me.GroupBox2.Size = New System.Drawing.Size(976, 200)
        Me.GroupBox2.Text = "Situazione per Fornitore e Linea"
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Controls.Add(Me.DataGridView2)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Controls.Add(Me.DataGridView5)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 168)
        Me.Label6.Text = "Totale pezzi"
        Me.Label6.AutoSize = True
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(165, 168)
        Me.Label7.Text = "Totale €"
        Me.Label7.AutoSize = True
        Me.Label7.Name = "Label7"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(325, 23)
        Me.Label11.Text = "Fornitore:"
        Me.Label11.AutoSize = True
        Me.Label11.Name = "Label11"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(12, 446)
        Me.GroupBox3.Size = New System.Drawing.Size(976, 308)
        Me.GroupBox3.Text = "Situazione Merce"
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.ComboBox2)
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox3.Controls.Add(Me.DataGridView3)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.TextBox4)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.TextBox5)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.TextBox6)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.TextBox13)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Button5)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(10, 23)
        Me.Label12.Text = "Linea:"
        Me.Label12.AutoSize = True
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(200, 53)
        Me.Label13.Text = "al"
        Me.Label13.AutoSize = True
        Me.Label13.Name = "Label13"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 760)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.AutoScroll = True
        Me.GroupBox3.Controls.Add(PanelGruppo1)
        Me.GroupBox3.Controls.Add(PanelGruppo2)
        Me.Name = "Marketing"
        Me.Text = "Marketing"
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
End Class
