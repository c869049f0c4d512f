<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Terminarz
    Inherits JK_Bibliotekax_4.Form_Pusta

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Terminarz))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button_Zapisz = New System.Windows.Forms.Button()
        Me.Button_Odswiez = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.DGV_Glowny = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton_Na_Dzien = New System.Windows.Forms.RadioButton()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.RadioButton_Na_Dzien_Tygodnia = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Wg_Harmonogramu = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Na_Dzien_Miesiaca = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.DGV_Glowny, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Form_Opcje
        '
        Me._Form_Opcje.Location = New System.Drawing.Point(176, 232)
        '
        'Button_Zapisz
        '
        Me.Button_Zapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Zapisz.BackgroundImage = CType(resources.GetObject("Button_Zapisz.BackgroundImage"), System.Drawing.Image)
        Me.Button_Zapisz.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Zapisz.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Zapisz.Image = CType(resources.GetObject("Button_Zapisz.Image"), System.Drawing.Image)
        Me.Button_Zapisz.Location = New System.Drawing.Point(559, 5)
        Me.Button_Zapisz.Name = "Button_Zapisz"
        Me.Button_Zapisz.Size = New System.Drawing.Size(37, 37)
        Me.Button_Zapisz.TabIndex = 1
        Me.Button_Zapisz.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_Zapisz, "Zapisz i zamknij")
        Me.Button_Zapisz.UseVisualStyleBackColor = True
        '
        'Button_Odswiez
        '
        Me.Button_Odswiez.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Odswiez.BackgroundImage = CType(resources.GetObject("Button_Odswiez.BackgroundImage"), System.Drawing.Image)
        Me.Button_Odswiez.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Odswiez.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.Button_Odswiez.Image = CType(resources.GetObject("Button_Odswiez.Image"), System.Drawing.Image)
        Me.Button_Odswiez.Location = New System.Drawing.Point(559, 48)
        Me.Button_Odswiez.Name = "Button_Odswiez"
        Me.Button_Odswiez.Size = New System.Drawing.Size(37, 37)
        Me.Button_Odswiez.TabIndex = 75
        Me.Button_Odswiez.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.Button_Odswiez, "Odśwież formatkę")
        Me.Button_Odswiez.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.InsetDouble
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.DGV_Glowny, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(550, 408)
        Me.TableLayoutPanel1.TabIndex = 77
        '
        'DGV_Glowny
        '
        Me.DGV_Glowny.AccessibleName = ""
        Me.DGV_Glowny.AllowUserToAddRows = False
        Me.DGV_Glowny.AllowUserToDeleteRows = False
        Me.DGV_Glowny.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DGV_Glowny.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGV_Glowny.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Orange
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Glowny.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGV_Glowny.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Glowny.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGV_Glowny.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_Glowny.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGV_Glowny.EnableHeadersVisualStyles = False
        Me.DGV_Glowny.GridColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DGV_Glowny.Location = New System.Drawing.Point(7, 80)
        Me.DGV_Glowny.Margin = New System.Windows.Forms.Padding(4)
        Me.DGV_Glowny.MultiSelect = False
        Me.DGV_Glowny.Name = "DGV_Glowny"
        Me.DGV_Glowny.RowHeadersVisible = False
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Glowny.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGV_Glowny.RowTemplate.Height = 18
        Me.DGV_Glowny.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DGV_Glowny.Size = New System.Drawing.Size(536, 321)
        Me.DGV_Glowny.TabIndex = 85
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton_Na_Dzien)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.RadioButton_Na_Dzien_Tygodnia)
        Me.GroupBox1.Controls.Add(Me.RadioButton_Wg_Harmonogramu)
        Me.GroupBox1.Controls.Add(Me.RadioButton_Na_Dzien_Miesiaca)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(538, 64)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Określ sposób dopasowania terminu realizacji płatności"
        '
        'RadioButton_Na_Dzien
        '
        Me.RadioButton_Na_Dzien.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButton_Na_Dzien.AutoSize = True
        Me.RadioButton_Na_Dzien.Location = New System.Drawing.Point(325, 41)
        Me.RadioButton_Na_Dzien.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RadioButton_Na_Dzien.Name = "RadioButton_Na_Dzien"
        Me.RadioButton_Na_Dzien.Size = New System.Drawing.Size(113, 17)
        Me.RadioButton_Na_Dzien.TabIndex = 83
        Me.RadioButton_Na_Dzien.Text = "na określony dzień"
        Me.RadioButton_Na_Dzien.UseVisualStyleBackColor = True
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateTimePicker1.CustomFormat = "yyyy-MM-dd"
        Me.DateTimePicker1.Enabled = False
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(444, 39)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(88, 20)
        Me.DateTimePicker1.TabIndex = 82
        Me.DateTimePicker1.Value = New Date(2010, 11, 12, 0, 0, 0, 0)
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown1.Location = New System.Drawing.Point(479, 16)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown1.TabIndex = 84
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ComboBox1
        '
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"poniedziałek", "wtorek", "środa", "czwartek", "piątek", "sobota", "niedziela"})
        Me.ComboBox1.Location = New System.Drawing.Point(120, 16)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(110, 21)
        Me.ComboBox1.TabIndex = 80
        Me.ComboBox1.Text = "poniedziałek"
        '
        'RadioButton_Na_Dzien_Tygodnia
        '
        Me.RadioButton_Na_Dzien_Tygodnia.AutoSize = True
        Me.RadioButton_Na_Dzien_Tygodnia.Checked = True
        Me.RadioButton_Na_Dzien_Tygodnia.Location = New System.Drawing.Point(6, 17)
        Me.RadioButton_Na_Dzien_Tygodnia.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RadioButton_Na_Dzien_Tygodnia.Name = "RadioButton_Na_Dzien_Tygodnia"
        Me.RadioButton_Na_Dzien_Tygodnia.Size = New System.Drawing.Size(108, 17)
        Me.RadioButton_Na_Dzien_Tygodnia.TabIndex = 78
        Me.RadioButton_Na_Dzien_Tygodnia.TabStop = True
        Me.RadioButton_Na_Dzien_Tygodnia.Text = "na dzień tygodnia"
        Me.RadioButton_Na_Dzien_Tygodnia.UseVisualStyleBackColor = True
        '
        'RadioButton_Wg_Harmonogramu
        '
        Me.RadioButton_Wg_Harmonogramu.AutoSize = True
        Me.RadioButton_Wg_Harmonogramu.Location = New System.Drawing.Point(6, 41)
        Me.RadioButton_Wg_Harmonogramu.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RadioButton_Wg_Harmonogramu.Name = "RadioButton_Wg_Harmonogramu"
        Me.RadioButton_Wg_Harmonogramu.Size = New System.Drawing.Size(194, 17)
        Me.RadioButton_Wg_Harmonogramu.TabIndex = 79
        Me.RadioButton_Wg_Harmonogramu.Text = "według harmonogramu kontrahenta"
        Me.RadioButton_Wg_Harmonogramu.UseVisualStyleBackColor = True
        '
        'RadioButton_Na_Dzien_Miesiaca
        '
        Me.RadioButton_Na_Dzien_Miesiaca.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButton_Na_Dzien_Miesiaca.AutoSize = True
        Me.RadioButton_Na_Dzien_Miesiaca.Location = New System.Drawing.Point(325, 17)
        Me.RadioButton_Na_Dzien_Miesiaca.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.RadioButton_Na_Dzien_Miesiaca.Name = "RadioButton_Na_Dzien_Miesiaca"
        Me.RadioButton_Na_Dzien_Miesiaca.Size = New System.Drawing.Size(109, 17)
        Me.RadioButton_Na_Dzien_Miesiaca.TabIndex = 78
        Me.RadioButton_Na_Dzien_Miesiaca.Text = "na dzień miesiąca"
        Me.RadioButton_Na_Dzien_Miesiaca.UseVisualStyleBackColor = True
        '
        'Form_Terminarz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(599, 453)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Button_Odswiez)
        Me.Controls.Add(Me.Button_Zapisz)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(545, 382)
        Me.Name = "Form_Terminarz"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Terminarz"
        Me.Controls.SetChildIndex(Me.Button_Zapisz, 0)
        Me.Controls.SetChildIndex(Me.Button_Odswiez, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.DGV_Glowny, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Button_Zapisz As System.Windows.Forms.Button
    Public WithEvents Button_Odswiez As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButton_Na_Dzien_Tygodnia As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_Wg_Harmonogramu As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Na_Dzien_Miesiaca As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents RadioButton_Na_Dzien As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Public WithEvents DGV_Glowny As System.Windows.Forms.DataGridView
End Class
