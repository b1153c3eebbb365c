<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form5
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
        Dim AlLabel As System.Windows.Forms.Label
        Dim CodiceLabel As System.Windows.Forms.Label
        Dim Label10 As System.Windows.Forms.Label
        Dim Label11 As System.Windows.Forms.Label
        Dim Label12 As System.Windows.Forms.Label
        Dim Label13 As System.Windows.Forms.Label
        Dim Label14 As System.Windows.Forms.Label
        Dim Label15 As System.Windows.Forms.Label
        Dim Label16 As System.Windows.Forms.Label
        Dim Label17 As System.Windows.Forms.Label
        Dim Label18 As System.Windows.Forms.Label
        Dim Label19 As System.Windows.Forms.Label
        Dim Label20 As System.Windows.Forms.Label
        Dim Label7 As System.Windows.Forms.Label
        Dim Label8 As System.Windows.Forms.Label
        Dim Label9 As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form5))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.CodiceTextBox = New System.Windows.Forms.TextBox
        Me.NominativoTextBox = New System.Windows.Forms.TextBox
        Me.GiornoTextBox = New System.Windows.Forms.TextBox
        Me.MeseTextBox = New System.Windows.Forms.TextBox
        Me.AnnoTextBox = New System.Windows.Forms.TextBox
        Me.Timbr_1TextBox = New System.Windows.Forms.TextBox
        Me.Timbr_2TextBox = New System.Windows.Forms.TextBox
        Me.Timbr_3TextBox = New System.Windows.Forms.TextBox
        Me.Timbr_4TextBox = New System.Windows.Forms.TextBox
        Me.Timbr_5TextBox = New System.Windows.Forms.TextBox
        Me.Timbr_6TextBox = New System.Windows.Forms.TextBox
        Me.Timbr_7TextBox = New System.Windows.Forms.TextBox
        Me.Timbr_8TextBox = New System.Windows.Forms.TextBox
        Me.TotaleTextBox = New System.Windows.Forms.TextBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Timbr_10TextBox = New System.Windows.Forms.TextBox
        Me.Timbr_9TextBox = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        CodiceLabel = New System.Windows.Forms.Label
        AlLabel = New System.Windows.Forms.Label
        Label7 = New System.Windows.Forms.Label
        Label8 = New System.Windows.Forms.Label
        Label9 = New System.Windows.Forms.Label
        Label10 = New System.Windows.Forms.Label
        Label11 = New System.Windows.Forms.Label
        Label12 = New System.Windows.Forms.Label
        Label13 = New System.Windows.Forms.Label
        Label14 = New System.Windows.Forms.Label
        Label15 = New System.Windows.Forms.Label
        Label16 = New System.Windows.Forms.Label
        Label17 = New System.Windows.Forms.Label
        Label18 = New System.Windows.Forms.Label
        Label19 = New System.Windows.Forms.Label
        Label20 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CodiceLabel
        '
        CodiceLabel.AutoSize = True
        CodiceLabel.Location = New System.Drawing.Point(20, 460)
        CodiceLabel.Name = "CodiceLabel"
        CodiceLabel.Size = New System.Drawing.Size(43, 13)
        CodiceLabel.TabIndex = 44
        CodiceLabel.Text = "Codice:"
        '
        'AlLabel
        '
        AlLabel.AutoSize = True
        AlLabel.Location = New System.Drawing.Point(185, 460)
        AlLabel.Name = "AlLabel"
        AlLabel.Size = New System.Drawing.Size(63, 13)
        AlLabel.TabIndex = 45
        AlLabel.Text = "Nominativo:"
        '
        'Label7
        '
        Label7.AutoSize = True
        Label7.Location = New System.Drawing.Point(467, 460)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(22, 13)
        Label7.TabIndex = 47
        Label7.Text = "gg:"
        '
        'Label8
        '
        Label8.AutoSize = True
        Label8.Location = New System.Drawing.Point(557, 460)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(26, 13)
        Label8.TabIndex = 49
        Label8.Text = "mm:"
        '
        'Label9
        '
        Label9.AutoSize = True
        Label9.Location = New System.Drawing.Point(651, 460)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(22, 13)
        Label9.TabIndex = 51
        Label9.Text = "aa:"
        '
        'Label10
        '
        Label10.AutoSize = True
        Label10.Location = New System.Drawing.Point(21, 486)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(23, 13)
        Label10.TabIndex = 53
        Label10.Text = "T1:"
        '
        'Label11
        '
        Label11.AutoSize = True
        Label11.Location = New System.Drawing.Point(128, 486)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(23, 13)
        Label11.TabIndex = 55
        Label11.Text = "T2:"
        '
        'Label12
        '
        Label12.AutoSize = True
        Label12.Location = New System.Drawing.Point(237, 486)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(23, 13)
        Label12.TabIndex = 57
        Label12.Text = "T3:"
        '
        'Label13
        '
        Label13.AutoSize = True
        Label13.Location = New System.Drawing.Point(345, 486)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(23, 13)
        Label13.TabIndex = 59
        Label13.Text = "T4:"
        '
        'Label14
        '
        Label14.AutoSize = True
        Label14.Location = New System.Drawing.Point(441, 486)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(23, 13)
        Label14.TabIndex = 61
        Label14.Text = "T5:"
        '
        'Label15
        '
        Label15.AutoSize = True
        Label15.Location = New System.Drawing.Point(544, 486)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(23, 13)
        Label15.TabIndex = 63
        Label15.Text = "T6:"
        '
        'Label16
        '
        Label16.AutoSize = True
        Label16.Location = New System.Drawing.Point(650, 486)
        Label16.Name = "Label16"
        Label16.Size = New System.Drawing.Size(23, 13)
        Label16.TabIndex = 65
        Label16.Text = "T7:"
        '
        'Label17
        '
        Label17.AutoSize = True
        Label17.Location = New System.Drawing.Point(754, 486)
        Label17.Name = "Label17"
        Label17.Size = New System.Drawing.Size(23, 13)
        Label17.TabIndex = 67
        Label17.Text = "T8:"
        '
        'Label18
        '
        Label18.AutoSize = True
        Label18.Location = New System.Drawing.Point(288, 521)
        Label18.Name = "Label18"
        Label18.Size = New System.Drawing.Size(40, 13)
        Label18.TabIndex = 69
        Label18.Text = "Totale:"
        '
        'Label19
        '
        Label19.AutoSize = True
        Label19.Location = New System.Drawing.Point(128, 520)
        Label19.Name = "Label19"
        Label19.Size = New System.Drawing.Size(29, 13)
        Label19.TabIndex = 75
        Label19.Text = "T10:"
        '
        'Label20
        '
        Label20.AutoSize = True
        Label20.Location = New System.Drawing.Point(21, 520)
        Label20.Name = "Label20"
        Label20.Size = New System.Drawing.Size(23, 13)
        Label20.TabIndex = 73
        Label20.Text = "T9:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ComboBox4)
        Me.GroupBox1.Controls.Add(Me.ComboBox5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ComboBox6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.ComboBox2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ComboBox3)
        Me.GroupBox1.Location = New System.Drawing.Point(178, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(499, 84)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Selezionare il periodo"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Anno"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(401, 31)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Conferma"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(128, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Mese"
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"2008", "2009", "2010", "2011", "2012", "2013", "2014", "2015"})
        Me.ComboBox4.Location = New System.Drawing.Point(54, 52)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(68, 21)
        Me.ComboBox4.TabIndex = 26
        '
        'ComboBox5
        '
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12"})
        Me.ComboBox5.Location = New System.Drawing.Point(168, 52)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(65, 21)
        Me.ComboBox5.TabIndex = 27
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(239, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Giorno finale"
        '
        'ComboBox6
        '
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.ComboBox6.Location = New System.Drawing.Point(318, 52)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(55, 21)
        Me.ComboBox6.TabIndex = 29
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Anno"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(128, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Mese"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"2008", "2009", "2010", "2011", "2012", "2013", "2014", "2015"})
        Me.ComboBox1.Location = New System.Drawing.Point(54, 25)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(68, 21)
        Me.ComboBox1.TabIndex = 20
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12"})
        Me.ComboBox2.Location = New System.Drawing.Point(168, 25)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(65, 21)
        Me.ComboBox2.TabIndex = 21
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(239, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Giorno iniziale"
        '
        'ComboBox3
        '
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.ComboBox3.Location = New System.Drawing.Point(318, 25)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(55, 21)
        Me.ComboBox3.TabIndex = 23
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 102)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(824, 349)
        Me.DataGridView1.TabIndex = 2
        '
        'CodiceTextBox
        '
        Me.CodiceTextBox.Location = New System.Drawing.Point(69, 457)
        Me.CodiceTextBox.MaxLength = 6
        Me.CodiceTextBox.Name = "CodiceTextBox"
        Me.CodiceTextBox.ReadOnly = True
        Me.CodiceTextBox.Size = New System.Drawing.Size(104, 20)
        Me.CodiceTextBox.TabIndex = 42
        '
        'NominativoTextBox
        '
        Me.NominativoTextBox.Location = New System.Drawing.Point(254, 457)
        Me.NominativoTextBox.MaxLength = 40
        Me.NominativoTextBox.Name = "NominativoTextBox"
        Me.NominativoTextBox.ReadOnly = True
        Me.NominativoTextBox.Size = New System.Drawing.Size(203, 20)
        Me.NominativoTextBox.TabIndex = 43
        '
        'GiornoTextBox
        '
        Me.GiornoTextBox.Location = New System.Drawing.Point(495, 457)
        Me.GiornoTextBox.MaxLength = 6
        Me.GiornoTextBox.Name = "GiornoTextBox"
        Me.GiornoTextBox.Size = New System.Drawing.Size(56, 20)
        Me.GiornoTextBox.TabIndex = 46
        '
        'MeseTextBox
        '
        Me.MeseTextBox.Location = New System.Drawing.Point(585, 457)
        Me.MeseTextBox.MaxLength = 6
        Me.MeseTextBox.Name = "MeseTextBox"
        Me.MeseTextBox.Size = New System.Drawing.Size(56, 20)
        Me.MeseTextBox.TabIndex = 48
        '
        'AnnoTextBox
        '
        Me.AnnoTextBox.Location = New System.Drawing.Point(679, 457)
        Me.AnnoTextBox.MaxLength = 6
        Me.AnnoTextBox.Name = "AnnoTextBox"
        Me.AnnoTextBox.Size = New System.Drawing.Size(56, 20)
        Me.AnnoTextBox.TabIndex = 50
        '
        'Timbr_1TextBox
        '
        Me.Timbr_1TextBox.Location = New System.Drawing.Point(50, 483)
        Me.Timbr_1TextBox.MaxLength = 8
        Me.Timbr_1TextBox.Name = "Timbr_1TextBox"
        Me.Timbr_1TextBox.Size = New System.Drawing.Size(68, 20)
        Me.Timbr_1TextBox.TabIndex = 52
        '
        'Timbr_2TextBox
        '
        Me.Timbr_2TextBox.Location = New System.Drawing.Point(157, 483)
        Me.Timbr_2TextBox.MaxLength = 8
        Me.Timbr_2TextBox.Name = "Timbr_2TextBox"
        Me.Timbr_2TextBox.Size = New System.Drawing.Size(68, 20)
        Me.Timbr_2TextBox.TabIndex = 54
        '
        'Timbr_3TextBox
        '
        Me.Timbr_3TextBox.Location = New System.Drawing.Point(266, 483)
        Me.Timbr_3TextBox.MaxLength = 8
        Me.Timbr_3TextBox.Name = "Timbr_3TextBox"
        Me.Timbr_3TextBox.Size = New System.Drawing.Size(68, 20)
        Me.Timbr_3TextBox.TabIndex = 56
        '
        'Timbr_4TextBox
        '
        Me.Timbr_4TextBox.Location = New System.Drawing.Point(374, 483)
        Me.Timbr_4TextBox.MaxLength = 8
        Me.Timbr_4TextBox.Name = "Timbr_4TextBox"
        Me.Timbr_4TextBox.Size = New System.Drawing.Size(68, 20)
        Me.Timbr_4TextBox.TabIndex = 58
        '
        'Timbr_5TextBox
        '
        Me.Timbr_5TextBox.Location = New System.Drawing.Point(470, 483)
        Me.Timbr_5TextBox.MaxLength = 8
        Me.Timbr_5TextBox.Name = "Timbr_5TextBox"
        Me.Timbr_5TextBox.Size = New System.Drawing.Size(68, 20)
        Me.Timbr_5TextBox.TabIndex = 60
        '
        'Timbr_6TextBox
        '
        Me.Timbr_6TextBox.Location = New System.Drawing.Point(573, 483)
        Me.Timbr_6TextBox.MaxLength = 8
        Me.Timbr_6TextBox.Name = "Timbr_6TextBox"
        Me.Timbr_6TextBox.Size = New System.Drawing.Size(68, 20)
        Me.Timbr_6TextBox.TabIndex = 62
        '
        'Timbr_7TextBox
        '
        Me.Timbr_7TextBox.Location = New System.Drawing.Point(679, 483)
        Me.Timbr_7TextBox.MaxLength = 8
        Me.Timbr_7TextBox.Name = "Timbr_7TextBox"
        Me.Timbr_7TextBox.Size = New System.Drawing.Size(68, 20)
        Me.Timbr_7TextBox.TabIndex = 64
        '
        'Timbr_8TextBox
        '
        Me.Timbr_8TextBox.Location = New System.Drawing.Point(783, 483)
        Me.Timbr_8TextBox.MaxLength = 8
        Me.Timbr_8TextBox.Name = "Timbr_8TextBox"
        Me.Timbr_8TextBox.Size = New System.Drawing.Size(68, 20)
        Me.Timbr_8TextBox.TabIndex = 66
        '
        'TotaleTextBox
        '
        Me.TotaleTextBox.Location = New System.Drawing.Point(346, 518)
        Me.TotaleTextBox.MaxLength = 6
        Me.TotaleTextBox.Name = "TotaleTextBox"
        Me.TotaleTextBox.ReadOnly = True
        Me.TotaleTextBox.Size = New System.Drawing.Size(101, 20)
        Me.TotaleTextBox.TabIndex = 68
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(566, 515)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 71
        Me.Button3.Text = "Salva"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Timbr_10TextBox
        '
        Me.Timbr_10TextBox.Location = New System.Drawing.Point(157, 517)
        Me.Timbr_10TextBox.MaxLength = 8
        Me.Timbr_10TextBox.Name = "Timbr_10TextBox"
        Me.Timbr_10TextBox.Size = New System.Drawing.Size(68, 20)
        Me.Timbr_10TextBox.TabIndex = 74
        '
        'Timbr_9TextBox
        '
        Me.Timbr_9TextBox.Location = New System.Drawing.Point(50, 517)
        Me.Timbr_9TextBox.MaxLength = 8
        Me.Timbr_9TextBox.Name = "Timbr_9TextBox"
        Me.Timbr_9TextBox.Size = New System.Drawing.Size(68, 20)
        Me.Timbr_9TextBox.TabIndex = 72
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(653, 516)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(124, 23)
        Me.Button2.TabIndex = 76
        Me.Button2.Text = "Elimina riga"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Form5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(855, 542)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Label19)
        Me.Controls.Add(Me.Timbr_10TextBox)
        Me.Controls.Add(Label20)
        Me.Controls.Add(Me.Timbr_9TextBox)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Label18)
        Me.Controls.Add(Me.TotaleTextBox)
        Me.Controls.Add(Label17)
        Me.Controls.Add(Me.Timbr_8TextBox)
        Me.Controls.Add(Label16)
        Me.Controls.Add(Me.Timbr_7TextBox)
        Me.Controls.Add(Label15)
        Me.Controls.Add(Me.Timbr_6TextBox)
        Me.Controls.Add(Label14)
        Me.Controls.Add(Me.Timbr_5TextBox)
        Me.Controls.Add(Label13)
        Me.Controls.Add(Me.Timbr_4TextBox)
        Me.Controls.Add(Label12)
        Me.Controls.Add(Me.Timbr_3TextBox)
        Me.Controls.Add(Label11)
        Me.Controls.Add(Me.Timbr_2TextBox)
        Me.Controls.Add(Label10)
        Me.Controls.Add(Me.Timbr_1TextBox)
        Me.Controls.Add(Label9)
        Me.Controls.Add(Me.AnnoTextBox)
        Me.Controls.Add(Label8)
        Me.Controls.Add(Me.MeseTextBox)
        Me.Controls.Add(Label7)
        Me.Controls.Add(Me.GiornoTextBox)
        Me.Controls.Add(CodiceLabel)
        Me.Controls.Add(Me.CodiceTextBox)
        Me.Controls.Add(AlLabel)
        Me.Controls.Add(Me.NominativoTextBox)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form5"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modifica/Inserimento/Cancellazione Timbrature"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CodiceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NominativoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GiornoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MeseTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnnoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Timbr_1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Timbr_2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Timbr_3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Timbr_4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Timbr_5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Timbr_6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Timbr_7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Timbr_8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents TotaleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Timbr_10TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Timbr_9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
