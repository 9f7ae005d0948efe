' Declares, as fields of a partial Windows Forms class, the controls of a tabbed window and three
' Boolean flags. The controls are a TabControl with seven tab pages, labels, panels, patient and
' Anamnesi text boxes, and a grid of LIU text boxes. There is also an Ortottica group: two combo
' boxes, five buttons and a date picker. No method is declared here, so nothing in this part
' assigns or uses the fields. Each control field holds Nothing until a control is assigned to it,
' so any access before then throws a NullReferenceException.
Imports System.Data.OleDb

Imports System.IO.StringReader


Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the partial class attach to this field by name.
    ''' Renaming any field here means renaming every Handles clause and reference that uses it.
    ''' Friend makes the control reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' A TabPage appears as a tab only after it is added to TabControl1.TabPages. The tab order
    ''' follows that collection's order, not the number in the field name.
    ''' </summary>
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' DateTimePicker.Value always holds a DateTime and starts at the current date and time. A
    ''' blank date can therefore only be told apart through ShowCheckBox and Checked.
    ''' </summary>
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox51 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox54 As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox.Text is an empty string, not Nothing, when the box is blank. Integer.Parse of a
    ''' blank box throws FormatException, while Integer.TryParse returns False.
    ''' </summary>
    Friend WithEvents TextBoxIDCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A TextBox is single-line unless Multiline is set, and MaxLength defaults to 32767
    ''' characters. Longer free text pasted into these Anamnesi boxes is cut at that length.
    ''' </summary>
    Friend WithEvents TextBoxAnamnesi_Farmaci As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAnamnesi_Allergie As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAnamnesi_Prossima As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAnamnesi_Remota As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAnamnesi_Familiare As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    ''' <summary>
    ''' The LIU boxes are named by measure (Sfera, Cilindro, Asse, Visus), then row (V, M, L), then
    ''' suffix (OD, OS). Declaration order here does not affect screen layout. Renaming one box
    ''' means updating every reference that pairs it with the others of its row or column.
    ''' </summary>
    Friend WithEvents TextBoxLIU_Asse_V_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Asse_M_OD As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TextBoxLIU_Asse_L_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Cilindro_V_OD As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBoxLIU_Sfera_V_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Sfera_M_OD As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TextBoxLIU_Cilindro_M_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Cilindro_L_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Sfera_L_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Visus_V_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Visus_M_OD As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Visus_L_OD As System.Windows.Forms.TextBox
    ''' <summary>
    ''' With the OS suffix, only the three Asse boxes are declared. OS has no Sfera, Cilindro or
    ''' Visus fields to match the OD ones.
    ''' </summary>
    Friend WithEvents TextBoxLIU_Asse_V_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Asse_M_OS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLIU_Asse_L_OS As System.Windows.Forms.TextBox

    Friend WithEvents Panel42 As System.Windows.Forms.Panel
    ''' <summary>
    ''' When no item is chosen, SelectedIndex is -1 and SelectedItem is Nothing. Reading either
    ''' Ortottica combo box while its list is empty needs a check first.
    ''' </summary>
    Friend WithEvents ComboBoxOrtotticaID As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxOrtottica As System.Windows.Forms.ComboBox
    Friend WithEvents Label157 As System.Windows.Forms.Label
    Friend WithEvents ButtonResetOrtottica As System.Windows.Forms.Button
    Friend WithEvents ButtonEliminaOrtottica As System.Windows.Forms.Button
    Friend WithEvents ButtonModificaOrtottica As System.Windows.Forms.Button
    Friend WithEvents ButtonSalvaOrtottica As System.Windows.Forms.Button
    ''' <summary>
    ''' The five Ortottica buttons are plain fields. Their Enabled state and their Click handling
    ''' are set nowhere in this part of the class.
    ''' </summary>
    Friend WithEvents ButtonNuovaOrtottica As System.Windows.Forms.Button
    Friend WithEvents Label138 As System.Windows.Forms.Label
    ''' <summary>
    ''' Value includes the time of day. A date-only comparison or an OleDb parameter meant to hold
    ''' just the day needs Value.Date, otherwise records saved on the same day at different times
    ''' will not match.
    ''' </summary>
    Friend WithEvents DateTimePickerOrtottica As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' Boolean fields start as False. This one and the two below are read as False until code sets
    ''' them.
    ''' </summary>
    Private EOSkip As Boolean
    ''' <summary>
    ''' These flags are Private, so every part of the partial class can read and set them, but code
    ''' outside the class cannot.
    ''' </summary>
    Private RefSkip As Boolean
    Private PresSkip As Boolean

End Class
