Partial Class FormEvent
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageEvent = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ButtonResultDelete = New System.Windows.Forms.Button()
        Me.ButtonResultSend = New System.Windows.Forms.Button()
        Me.ButtonEventDelete = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ButtonEventEdit = New System.Windows.Forms.Button()
        Me.ButtonEventAdd = New System.Windows.Forms.Button()
        Me.ComboBoxEventDates = New System.Windows.Forms.ComboBox()
        Me.TextBoxFirstDay = New System.Windows.Forms.TextBox()
        Me.ComboBoxCPRaceCount = New System.Windows.Forms.ComboBox()
        Me.ComboBoxFinalRaceCount = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBoxQFRaceCount = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ButtonEventSelect = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxEventName = New System.Windows.Forms.TextBox()
        Me.TabPageClass = New System.Windows.Forms.TabPage()
        Me.TextBoxNoCP = New System.Windows.Forms.TextBox()
        Me.ButtonClassDelete = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBoxNoQF = New System.Windows.Forms.TextBox()
        Me.ButtonClassEdit = New System.Windows.Forms.Button()
        Me.ButtonClassAdd = New System.Windows.Forms.Button()
        Me.ComboBoxClass = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBoxQf2FinalVPoint = New System.Windows.Forms.ComboBox()
        Me.ComboBoxQF2FinalResultOrder = New System.Windows.Forms.ComboBox()
        Me.ComboBoxCp2QFGridOrder = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxFinalRaceType = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBoxFinalDrivers = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBoxFinalDriversA = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBoxFinalRaceTime = New System.Windows.Forms.TextBox()
        Me.ComboBoxFinalStart = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBoxFinalRaceTimeA = New System.Windows.Forms.TextBox()
        Me.ComboBoxFinalRaceMode = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxQFRaceType = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBoxQFDrivers = New System.Windows.Forms.TextBox()
        Me.ComboBoxQFStart = New System.Windows.Forms.ComboBox()
        Me.TextBoxQFRaceTime = New System.Windows.Forms.TextBox()
        Me.ComboBoxQFRaceMode = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxCPRaceType = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBoxCPDrivers = New System.Windows.Forms.TextBox()
        Me.ComboBoxCPStart = New System.Windows.Forms.ComboBox()
        Me.TextBoxCpRaceTime = New System.Windows.Forms.TextBox()
        Me.ComboBoxCPRaceMode = New System.Windows.Forms.ComboBox()
        Me.TabPageDriver = New System.Windows.Forms.TabPage()
        Me.LabelDriverNum = New System.Windows.Forms.Label()
        Me.ButtonDriverDelete = New System.Windows.Forms.Button()
        Me.ButtonDriverEdit = New System.Windows.Forms.Button()
        Me.ButtonDriverAdd = New System.Windows.Forms.Button()
        Me.ButtonDriverImport = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.ButtonDriverPrint = New System.Windows.Forms.Button()
        Me.DataGridViewDriver = New System.Windows.Forms.DataGridView()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboBoxDriverClass = New System.Windows.Forms.ComboBox()
        Me.TabPageCP = New System.Windows.Forms.TabPage()
        Me.ButtonHeatEditCP = New System.Windows.Forms.Button()
        Me.TextBoxNoCPDriver = New System.Windows.Forms.TextBox()
        Me.DataGridViewCPDriver = New System.Windows.Forms.DataGridView()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.ButtonCPGrouping = New System.Windows.Forms.Button()
        Me.ButtonCPPrint = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ComboBoxCPClass = New System.Windows.Forms.ComboBox()
        Me.TabPageQF = New System.Windows.Forms.TabPage()
        Me.ButtonHeatEditQF = New System.Windows.Forms.Button()
        Me.TextBoxNoQFDriver = New System.Windows.Forms.TextBox()
        Me.DataGridViewQFDriver = New System.Windows.Forms.DataGridView()
        Me.ButtonQFReGrouping = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ButtonQFGrouping = New System.Windows.Forms.Button()
        Me.ButtonQFPrint = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ComboBoxQFClass = New System.Windows.Forms.ComboBox()
        Me.TabPageFinal = New System.Windows.Forms.TabPage()
        Me.ButtonHeatEditFinal = New System.Windows.Forms.Button()
        Me.DataGridViewFinalDriver = New System.Windows.Forms.DataGridView()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.ButtonRACGrouping = New System.Windows.Forms.Button()
        Me.ButtonRACPrint = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ComboBoxFinalClass = New System.Windows.Forms.ComboBox()
        Me.PrintDocumentDriver = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocumentQFGrouping = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocumentFinalGrouping = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocumentCPGrouping = New System.Drawing.Printing.PrintDocument()
        Me.TabControl1.SuspendLayout()
        Me.TabPageEvent.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPageClass.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPageDriver.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.DataGridViewDriver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageCP.SuspendLayout()
        CType(Me.DataGridViewCPDriver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.TabPageQF.SuspendLayout()
        CType(Me.DataGridViewQFDriver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.TabPageFinal.SuspendLayout()
        CType(Me.DataGridViewFinalDriver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPageEvent)
        Me.TabControl1.Controls.Add(Me.TabPageClass)
        Me.TabControl1.Controls.Add(Me.TabPageDriver)
        Me.TabControl1.Controls.Add(Me.TabPageCP)
        Me.TabControl1.Controls.Add(Me.TabPageQF)
        Me.TabControl1.Controls.Add(Me.TabPageFinal)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(791, 385)
        Me.TabControl1.TabIndex = 4
        '
        'TabPageEvent
        '
        Me.TabPageEvent.Controls.Add(Me.GroupBox4)
        Me.TabPageEvent.Controls.Add(Me.ButtonEventDelete)
        Me.TabPageEvent.Controls.Add(Me.Label12)
        Me.TabPageEvent.Controls.Add(Me.ButtonEventEdit)
        Me.TabPageEvent.Controls.Add(Me.ButtonEventAdd)
        Me.TabPageEvent.Controls.Add(Me.ComboBoxEventDates)
        Me.TabPageEvent.Controls.Add(Me.TextBoxFirstDay)
        Me.TabPageEvent.Controls.Add(Me.ComboBoxCPRaceCount)
        Me.TabPageEvent.Controls.Add(Me.ComboBoxFinalRaceCount)
        Me.TabPageEvent.Controls.Add(Me.Label3)
        Me.TabPageEvent.Controls.Add(Me.ComboBoxQFRaceCount)
        Me.TabPageEvent.Controls.Add(Me.Label2)
        Me.TabPageEvent.Controls.Add(Me.Label4)
        Me.TabPageEvent.Controls.Add(Me.ButtonEventSelect)
        Me.TabPageEvent.Controls.Add(Me.Label1)
        Me.TabPageEvent.Controls.Add(Me.TextBoxEventName)
        Me.TabPageEvent.Location = New System.Drawing.Point(4, 22)
        Me.TabPageEvent.Name = "TabPageEvent"
        Me.TabPageEvent.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageEvent.Size = New System.Drawing.Size(783, 359)
        Me.TabPageEvent.TabIndex = 5
        Me.TabPageEvent.Text = "Event"
        Me.TabPageEvent.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ButtonResultDelete)
        Me.GroupBox4.Controls.Add(Me.ButtonResultSend)
        Me.GroupBox4.Location = New System.Drawing.Point(309, 145)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(171, 49)
        Me.GroupBox4.TabIndex = 68
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Web Result "
        '
        'ButtonResultDelete
        '
        Me.ButtonResultDelete.Location = New System.Drawing.Point(87, 18)
        Me.ButtonResultDelete.Name = "ButtonResultDelete"
        Me.ButtonResultDelete.Size = New System.Drawing.Size(75, 23)
        Me.ButtonResultDelete.TabIndex = 67
        Me.ButtonResultDelete.Text = "Delete"
        Me.ButtonResultDelete.UseVisualStyleBackColor = True
        '
        'ButtonResultSend
        '
        Me.ButtonResultSend.Location = New System.Drawing.Point(6, 18)
        Me.ButtonResultSend.Name = "ButtonResultSend"
        Me.ButtonResultSend.Size = New System.Drawing.Size(75, 23)
        Me.ButtonResultSend.TabIndex = 66
        Me.ButtonResultSend.Text = "Upload"
        Me.ButtonResultSend.UseVisualStyleBackColor = True
        '
        'ButtonEventDelete
        '
        Me.ButtonEventDelete.Location = New System.Drawing.Point(449, 19)
        Me.ButtonEventDelete.Name = "ButtonEventDelete"
        Me.ButtonEventDelete.Size = New System.Drawing.Size(55, 23)
        Me.ButtonEventDelete.TabIndex = 65
        Me.ButtonEventDelete.Text = "Delete"
        Me.ButtonEventDelete.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 41)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 12)
        Me.Label12.TabIndex = 64
        Me.Label12.Text = "Event Date"
        '
        'ButtonEventEdit
        '
        Me.ButtonEventEdit.Location = New System.Drawing.Point(510, 19)
        Me.ButtonEventEdit.Name = "ButtonEventEdit"
        Me.ButtonEventEdit.Size = New System.Drawing.Size(43, 23)
        Me.ButtonEventEdit.TabIndex = 4
        Me.ButtonEventEdit.Text = "Edit"
        Me.ButtonEventEdit.UseVisualStyleBackColor = True
        '
        'ButtonEventAdd
        '
        Me.ButtonEventAdd.Location = New System.Drawing.Point(394, 19)
        Me.ButtonEventAdd.Name = "ButtonEventAdd"
        Me.ButtonEventAdd.Size = New System.Drawing.Size(49, 23)
        Me.ButtonEventAdd.TabIndex = 3
        Me.ButtonEventAdd.Text = "Add"
        Me.ButtonEventAdd.UseVisualStyleBackColor = True
        '
        'ComboBoxEventDates
        '
        Me.ComboBoxEventDates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEventDates.Enabled = False
        Me.ComboBoxEventDates.FormattingEnabled = True
        Me.ComboBoxEventDates.Items.AddRange(New Object() {"1 Day", "2 Days", "3 Days"})
        Me.ComboBoxEventDates.Location = New System.Drawing.Point(125, 56)
        Me.ComboBoxEventDates.Name = "ComboBoxEventDates"
        Me.ComboBoxEventDates.Size = New System.Drawing.Size(68, 20)
        Me.ComboBoxEventDates.TabIndex = 61
        '
        'TextBoxFirstDay
        '
        Me.TextBoxFirstDay.Location = New System.Drawing.Point(9, 56)
        Me.TextBoxFirstDay.Name = "TextBoxFirstDay"
        Me.TextBoxFirstDay.ReadOnly = True
        Me.TextBoxFirstDay.Size = New System.Drawing.Size(110, 19)
        Me.TextBoxFirstDay.TabIndex = 60
        Me.TextBoxFirstDay.TabStop = False
        '
        'ComboBoxCPRaceCount
        '
        Me.ComboBoxCPRaceCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCPRaceCount.Enabled = False
        Me.ComboBoxCPRaceCount.FormattingEnabled = True
        Me.ComboBoxCPRaceCount.Items.AddRange(New Object() {"0", "1", "2", "3"})
        Me.ComboBoxCPRaceCount.Location = New System.Drawing.Point(8, 93)
        Me.ComboBoxCPRaceCount.Name = "ComboBoxCPRaceCount"
        Me.ComboBoxCPRaceCount.Size = New System.Drawing.Size(68, 20)
        Me.ComboBoxCPRaceCount.TabIndex = 52
        '
        'ComboBoxFinalRaceCount
        '
        Me.ComboBoxFinalRaceCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFinalRaceCount.Enabled = False
        Me.ComboBoxFinalRaceCount.FormattingEnabled = True
        Me.ComboBoxFinalRaceCount.Items.AddRange(New Object() {"1", "2", "3"})
        Me.ComboBoxFinalRaceCount.Location = New System.Drawing.Point(8, 197)
        Me.ComboBoxFinalRaceCount.Name = "ComboBoxFinalRaceCount"
        Me.ComboBoxFinalRaceCount.Size = New System.Drawing.Size(68, 20)
        Me.ComboBoxFinalRaceCount.TabIndex = 55
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "Number of QF"
        '
        'ComboBoxQFRaceCount
        '
        Me.ComboBoxQFRaceCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxQFRaceCount.Enabled = False
        Me.ComboBoxQFRaceCount.FormattingEnabled = True
        Me.ComboBoxQFRaceCount.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ComboBoxQFRaceCount.Location = New System.Drawing.Point(8, 145)
        Me.ComboBoxQFRaceCount.Name = "ComboBoxQFRaceCount"
        Me.ComboBoxQFRaceCount.Size = New System.Drawing.Size(68, 20)
        Me.ComboBoxQFRaceCount.TabIndex = 53
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Number of CP"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 182)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 12)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = "Number of Final"
        '
        'ButtonEventSelect
        '
        Me.ButtonEventSelect.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonEventSelect.Location = New System.Drawing.Point(309, 19)
        Me.ButtonEventSelect.Name = "ButtonEventSelect"
        Me.ButtonEventSelect.Size = New System.Drawing.Size(67, 23)
        Me.ButtonEventSelect.TabIndex = 2
        Me.ButtonEventSelect.Text = "Select"
        Me.ButtonEventSelect.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 12)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Event Name"
        '
        'TextBoxEventName
        '
        Me.TextBoxEventName.Location = New System.Drawing.Point(8, 19)
        Me.TextBoxEventName.Name = "TextBoxEventName"
        Me.TextBoxEventName.ReadOnly = True
        Me.TextBoxEventName.Size = New System.Drawing.Size(274, 19)
        Me.TextBoxEventName.TabIndex = 1
        Me.TextBoxEventName.TabStop = False
        '
        'TabPageClass
        '
        Me.TabPageClass.Controls.Add(Me.TextBoxNoCP)
        Me.TabPageClass.Controls.Add(Me.ButtonClassDelete)
        Me.TabPageClass.Controls.Add(Me.Label7)
        Me.TabPageClass.Controls.Add(Me.TextBoxNoQF)
        Me.TabPageClass.Controls.Add(Me.ButtonClassEdit)
        Me.TabPageClass.Controls.Add(Me.ButtonClassAdd)
        Me.TabPageClass.Controls.Add(Me.ComboBoxClass)
        Me.TabPageClass.Controls.Add(Me.Label6)
        Me.TabPageClass.Controls.Add(Me.Label5)
        Me.TabPageClass.Controls.Add(Me.ComboBoxQf2FinalVPoint)
        Me.TabPageClass.Controls.Add(Me.ComboBoxQF2FinalResultOrder)
        Me.TabPageClass.Controls.Add(Me.ComboBoxCp2QFGridOrder)
        Me.TabPageClass.Controls.Add(Me.GroupBox3)
        Me.TabPageClass.Controls.Add(Me.GroupBox2)
        Me.TabPageClass.Controls.Add(Me.GroupBox1)
        Me.TabPageClass.Location = New System.Drawing.Point(4, 22)
        Me.TabPageClass.Name = "TabPageClass"
        Me.TabPageClass.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageClass.Size = New System.Drawing.Size(783, 359)
        Me.TabPageClass.TabIndex = 0
        Me.TabPageClass.Text = "Class"
        Me.TabPageClass.UseVisualStyleBackColor = True
        '
        'TextBoxNoCP
        '
        Me.TextBoxNoCP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxNoCP.Font = New System.Drawing.Font("MS UI Gothic", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxNoCP.Location = New System.Drawing.Point(19, 63)
        Me.TextBoxNoCP.Multiline = True
        Me.TextBoxNoCP.Name = "TextBoxNoCP"
        Me.TextBoxNoCP.ReadOnly = True
        Me.TextBoxNoCP.Size = New System.Drawing.Size(237, 205)
        Me.TextBoxNoCP.TabIndex = 62
        Me.TextBoxNoCP.TabStop = False
        Me.TextBoxNoCP.Text = vbCrLf & "No CP"
        Me.TextBoxNoCP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonClassDelete
        '
        Me.ButtonClassDelete.Location = New System.Drawing.Point(219, 16)
        Me.ButtonClassDelete.Name = "ButtonClassDelete"
        Me.ButtonClassDelete.Size = New System.Drawing.Size(55, 23)
        Me.ButtonClassDelete.TabIndex = 3
        Me.ButtonClassDelete.Text = "Delete"
        Me.ButtonClassDelete.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 12)
        Me.Label7.TabIndex = 56
        Me.Label7.Text = "Class Name"
        '
        'TextBoxNoQF
        '
        Me.TextBoxNoQF.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxNoQF.Font = New System.Drawing.Font("MS UI Gothic", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxNoQF.Location = New System.Drawing.Point(263, 62)
        Me.TextBoxNoQF.Multiline = True
        Me.TextBoxNoQF.Name = "TextBoxNoQF"
        Me.TextBoxNoQF.ReadOnly = True
        Me.TextBoxNoQF.Size = New System.Drawing.Size(237, 205)
        Me.TextBoxNoQF.TabIndex = 61
        Me.TextBoxNoQF.TabStop = False
        Me.TextBoxNoQF.Text = vbCrLf & "No QF"
        Me.TextBoxNoQF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonClassEdit
        '
        Me.ButtonClassEdit.Location = New System.Drawing.Point(280, 16)
        Me.ButtonClassEdit.Name = "ButtonClassEdit"
        Me.ButtonClassEdit.Size = New System.Drawing.Size(43, 23)
        Me.ButtonClassEdit.TabIndex = 4
        Me.ButtonClassEdit.Text = "Edit"
        Me.ButtonClassEdit.UseVisualStyleBackColor = True
        '
        'ButtonClassAdd
        '
        Me.ButtonClassAdd.Location = New System.Drawing.Point(164, 16)
        Me.ButtonClassAdd.Name = "ButtonClassAdd"
        Me.ButtonClassAdd.Size = New System.Drawing.Size(49, 23)
        Me.ButtonClassAdd.TabIndex = 2
        Me.ButtonClassAdd.Text = "Add"
        Me.ButtonClassAdd.UseVisualStyleBackColor = True
        '
        'ComboBoxClass
        '
        Me.ComboBoxClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxClass.FormattingEnabled = True
        Me.ComboBoxClass.Location = New System.Drawing.Point(5, 18)
        Me.ComboBoxClass.Name = "ComboBoxClass"
        Me.ComboBoxClass.Size = New System.Drawing.Size(144, 20)
        Me.ComboBoxClass.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(421, 123)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 48)
        Me.Label6.TabIndex = 52
        Me.Label6.Text = "->"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(178, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 48)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "->"
        '
        'ComboBoxQf2FinalVPoint
        '
        Me.ComboBoxQf2FinalVPoint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxQf2FinalVPoint.Enabled = False
        Me.ComboBoxQf2FinalVPoint.FormattingEnabled = True
        Me.ComboBoxQf2FinalVPoint.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.ComboBoxQf2FinalVPoint.Location = New System.Drawing.Point(424, 98)
        Me.ComboBoxQf2FinalVPoint.Name = "ComboBoxQf2FinalVPoint"
        Me.ComboBoxQf2FinalVPoint.Size = New System.Drawing.Size(68, 20)
        Me.ComboBoxQf2FinalVPoint.TabIndex = 50
        Me.ComboBoxQf2FinalVPoint.Visible = False
        '
        'ComboBoxQF2FinalResultOrder
        '
        Me.ComboBoxQF2FinalResultOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxQF2FinalResultOrder.Enabled = False
        Me.ComboBoxQF2FinalResultOrder.FormattingEnabled = True
        Me.ComboBoxQF2FinalResultOrder.Items.AddRange(New Object() {"BestLap", "CBest3Lap", "LapAndTime", "Point"})
        Me.ComboBoxQF2FinalResultOrder.Location = New System.Drawing.Point(412, 72)
        Me.ComboBoxQF2FinalResultOrder.Name = "ComboBoxQF2FinalResultOrder"
        Me.ComboBoxQF2FinalResultOrder.Size = New System.Drawing.Size(86, 20)
        Me.ComboBoxQF2FinalResultOrder.TabIndex = 50
        '
        'ComboBoxCp2QFGridOrder
        '
        Me.ComboBoxCp2QFGridOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCp2QFGridOrder.Enabled = False
        Me.ComboBoxCp2QFGridOrder.FormattingEnabled = True
        Me.ComboBoxCp2QFGridOrder.Items.AddRange(New Object() {"BestLap", "CBest3Lap", "Untouched"})
        Me.ComboBoxCp2QFGridOrder.Location = New System.Drawing.Point(169, 80)
        Me.ComboBoxCp2QFGridOrder.Name = "ComboBoxCp2QFGridOrder"
        Me.ComboBoxCp2QFGridOrder.Size = New System.Drawing.Size(86, 20)
        Me.ComboBoxCp2QFGridOrder.TabIndex = 49
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ComboBoxFinalRaceType)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.TextBoxFinalDrivers)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.TextBoxFinalDriversA)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.TextBoxFinalRaceTime)
        Me.GroupBox3.Controls.Add(Me.ComboBoxFinalStart)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.TextBoxFinalRaceTimeA)
        Me.GroupBox3.Controls.Add(Me.ComboBoxFinalRaceMode)
        Me.GroupBox3.Location = New System.Drawing.Point(504, 62)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(142, 175)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Final"
        '
        'ComboBoxFinalRaceType
        '
        Me.ComboBoxFinalRaceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFinalRaceType.Enabled = False
        Me.ComboBoxFinalRaceType.FormattingEnabled = True
        Me.ComboBoxFinalRaceType.Items.AddRange(New Object() {"BestLap", "CBest3Lap", "LapAndTime"})
        Me.ComboBoxFinalRaceType.Location = New System.Drawing.Point(6, 68)
        Me.ComboBoxFinalRaceType.Name = "ComboBoxFinalRaceType"
        Me.ComboBoxFinalRaceType.Size = New System.Drawing.Size(127, 20)
        Me.ComboBoxFinalRaceType.TabIndex = 67
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 148)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(22, 12)
        Me.Label23.TabIndex = 66
        Me.Label23.Text = "B ~"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 123)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(13, 12)
        Me.Label24.TabIndex = 65
        Me.Label24.Text = "A"
        '
        'TextBoxFinalDrivers
        '
        Me.TextBoxFinalDrivers.Location = New System.Drawing.Point(34, 145)
        Me.TextBoxFinalDrivers.Name = "TextBoxFinalDrivers"
        Me.TextBoxFinalDrivers.ReadOnly = True
        Me.TextBoxFinalDrivers.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxFinalDrivers.TabIndex = 64
        Me.TextBoxFinalDrivers.TabStop = False
        Me.TextBoxFinalDrivers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(91, 135)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(42, 12)
        Me.Label22.TabIndex = 63
        Me.Label22.Text = "Drivers"
        '
        'TextBoxFinalDriversA
        '
        Me.TextBoxFinalDriversA.Location = New System.Drawing.Point(34, 120)
        Me.TextBoxFinalDriversA.Name = "TextBoxFinalDriversA"
        Me.TextBoxFinalDriversA.ReadOnly = True
        Me.TextBoxFinalDriversA.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxFinalDriversA.TabIndex = 62
        Me.TextBoxFinalDriversA.TabStop = False
        Me.TextBoxFinalDriversA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(22, 12)
        Me.Label9.TabIndex = 61
        Me.Label9.Text = "B ~"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 12)
        Me.Label8.TabIndex = 60
        Me.Label8.Text = "A"
        '
        'TextBoxFinalRaceTime
        '
        Me.TextBoxFinalRaceTime.Location = New System.Drawing.Point(34, 43)
        Me.TextBoxFinalRaceTime.Name = "TextBoxFinalRaceTime"
        Me.TextBoxFinalRaceTime.ReadOnly = True
        Me.TextBoxFinalRaceTime.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxFinalRaceTime.TabIndex = 59
        Me.TextBoxFinalRaceTime.TabStop = False
        Me.TextBoxFinalRaceTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxFinalStart
        '
        Me.ComboBoxFinalStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFinalStart.Enabled = False
        Me.ComboBoxFinalStart.FormattingEnabled = True
        Me.ComboBoxFinalStart.Items.AddRange(New Object() {"0 Stugger", "1 Flag"})
        Me.ComboBoxFinalStart.Location = New System.Drawing.Point(6, 94)
        Me.ComboBoxFinalStart.Name = "ComboBoxFinalStart"
        Me.ComboBoxFinalStart.Size = New System.Drawing.Size(127, 20)
        Me.ComboBoxFinalStart.TabIndex = 58
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(80, 53)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(0, 12)
        Me.Label10.TabIndex = 57
        '
        'TextBoxFinalRaceTimeA
        '
        Me.TextBoxFinalRaceTimeA.Location = New System.Drawing.Point(34, 18)
        Me.TextBoxFinalRaceTimeA.Name = "TextBoxFinalRaceTimeA"
        Me.TextBoxFinalRaceTimeA.ReadOnly = True
        Me.TextBoxFinalRaceTimeA.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxFinalRaceTimeA.TabIndex = 56
        Me.TextBoxFinalRaceTimeA.TabStop = False
        Me.TextBoxFinalRaceTimeA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxFinalRaceMode
        '
        Me.ComboBoxFinalRaceMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFinalRaceMode.Enabled = False
        Me.ComboBoxFinalRaceMode.FormattingEnabled = True
        Me.ComboBoxFinalRaceMode.Items.AddRange(New Object() {"Min", "LAP"})
        Me.ComboBoxFinalRaceMode.Location = New System.Drawing.Point(82, 30)
        Me.ComboBoxFinalRaceMode.Name = "ComboBoxFinalRaceMode"
        Me.ComboBoxFinalRaceMode.Size = New System.Drawing.Size(51, 20)
        Me.ComboBoxFinalRaceMode.TabIndex = 55
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboBoxQFRaceType)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.TextBoxQFDrivers)
        Me.GroupBox2.Controls.Add(Me.ComboBoxQFStart)
        Me.GroupBox2.Controls.Add(Me.TextBoxQFRaceTime)
        Me.GroupBox2.Controls.Add(Me.ComboBoxQFRaceMode)
        Me.GroupBox2.Location = New System.Drawing.Point(262, 62)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(144, 125)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "QF"
        '
        'ComboBoxQFRaceType
        '
        Me.ComboBoxQFRaceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxQFRaceType.Enabled = False
        Me.ComboBoxQFRaceType.FormattingEnabled = True
        Me.ComboBoxQFRaceType.Items.AddRange(New Object() {"BestLap", "CBest3Lap", "LapAndTime"})
        Me.ComboBoxQFRaceType.Location = New System.Drawing.Point(8, 43)
        Me.ComboBoxQFRaceType.Name = "ComboBoxQFRaceType"
        Me.ComboBoxQFRaceType.Size = New System.Drawing.Size(130, 20)
        Me.ComboBoxQFRaceType.TabIndex = 61
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(91, 99)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(42, 12)
        Me.Label21.TabIndex = 60
        Me.Label21.Text = "Drivers"
        '
        'TextBoxQFDrivers
        '
        Me.TextBoxQFDrivers.Location = New System.Drawing.Point(8, 96)
        Me.TextBoxQFDrivers.Name = "TextBoxQFDrivers"
        Me.TextBoxQFDrivers.ReadOnly = True
        Me.TextBoxQFDrivers.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxQFDrivers.TabIndex = 59
        Me.TextBoxQFDrivers.TabStop = False
        Me.TextBoxQFDrivers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxQFStart
        '
        Me.ComboBoxQFStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxQFStart.Enabled = False
        Me.ComboBoxQFStart.FormattingEnabled = True
        Me.ComboBoxQFStart.Items.AddRange(New Object() {"0 Stagger", "1 Flag"})
        Me.ComboBoxQFStart.Location = New System.Drawing.Point(7, 69)
        Me.ComboBoxQFStart.Name = "ComboBoxQFStart"
        Me.ComboBoxQFStart.Size = New System.Drawing.Size(131, 20)
        Me.ComboBoxQFStart.TabIndex = 58
        '
        'TextBoxQFRaceTime
        '
        Me.TextBoxQFRaceTime.Location = New System.Drawing.Point(6, 18)
        Me.TextBoxQFRaceTime.Name = "TextBoxQFRaceTime"
        Me.TextBoxQFRaceTime.ReadOnly = True
        Me.TextBoxQFRaceTime.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxQFRaceTime.TabIndex = 56
        Me.TextBoxQFRaceTime.TabStop = False
        Me.TextBoxQFRaceTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxQFRaceMode
        '
        Me.ComboBoxQFRaceMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxQFRaceMode.Enabled = False
        Me.ComboBoxQFRaceMode.FormattingEnabled = True
        Me.ComboBoxQFRaceMode.Items.AddRange(New Object() {"Min", "LAP"})
        Me.ComboBoxQFRaceMode.Location = New System.Drawing.Point(84, 17)
        Me.ComboBoxQFRaceMode.Name = "ComboBoxQFRaceMode"
        Me.ComboBoxQFRaceMode.Size = New System.Drawing.Size(54, 20)
        Me.ComboBoxQFRaceMode.TabIndex = 54
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBoxCPRaceType)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.TextBoxCPDrivers)
        Me.GroupBox1.Controls.Add(Me.ComboBoxCPStart)
        Me.GroupBox1.Controls.Add(Me.TextBoxCpRaceTime)
        Me.GroupBox1.Controls.Add(Me.ComboBoxCPRaceMode)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 62)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(142, 125)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CP"
        '
        'ComboBoxCPRaceType
        '
        Me.ComboBoxCPRaceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCPRaceType.Enabled = False
        Me.ComboBoxCPRaceType.FormattingEnabled = True
        Me.ComboBoxCPRaceType.Items.AddRange(New Object() {"BestLap", "CBest3Lap", "LapAndTime"})
        Me.ComboBoxCPRaceType.Location = New System.Drawing.Point(6, 43)
        Me.ComboBoxCPRaceType.Name = "ComboBoxCPRaceType"
        Me.ComboBoxCPRaceType.Size = New System.Drawing.Size(127, 20)
        Me.ComboBoxCPRaceType.TabIndex = 59
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(89, 98)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(42, 12)
        Me.Label20.TabIndex = 58
        Me.Label20.Text = "Drivers"
        '
        'TextBoxCPDrivers
        '
        Me.TextBoxCPDrivers.Location = New System.Drawing.Point(6, 95)
        Me.TextBoxCPDrivers.Name = "TextBoxCPDrivers"
        Me.TextBoxCPDrivers.ReadOnly = True
        Me.TextBoxCPDrivers.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxCPDrivers.TabIndex = 57
        Me.TextBoxCPDrivers.TabStop = False
        Me.TextBoxCPDrivers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxCPStart
        '
        Me.ComboBoxCPStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCPStart.Enabled = False
        Me.ComboBoxCPStart.FormattingEnabled = True
        Me.ComboBoxCPStart.Items.AddRange(New Object() {"0 Stagger", "1 Flag"})
        Me.ComboBoxCPStart.Location = New System.Drawing.Point(6, 69)
        Me.ComboBoxCPStart.Name = "ComboBoxCPStart"
        Me.ComboBoxCPStart.Size = New System.Drawing.Size(127, 20)
        Me.ComboBoxCPStart.TabIndex = 56
        '
        'TextBoxCpRaceTime
        '
        Me.TextBoxCpRaceTime.Location = New System.Drawing.Point(6, 18)
        Me.TextBoxCpRaceTime.Name = "TextBoxCpRaceTime"
        Me.TextBoxCpRaceTime.ReadOnly = True
        Me.TextBoxCpRaceTime.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxCpRaceTime.TabIndex = 54
        Me.TextBoxCpRaceTime.TabStop = False
        Me.TextBoxCpRaceTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxCPRaceMode
        '
        Me.ComboBoxCPRaceMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCPRaceMode.Enabled = False
        Me.ComboBoxCPRaceMode.FormattingEnabled = True
        Me.ComboBoxCPRaceMode.Items.AddRange(New Object() {"Min", "LAP"})
        Me.ComboBoxCPRaceMode.Location = New System.Drawing.Point(78, 18)
        Me.ComboBoxCPRaceMode.Name = "ComboBoxCPRaceMode"
        Me.ComboBoxCPRaceMode.Size = New System.Drawing.Size(55, 20)
        Me.ComboBoxCPRaceMode.TabIndex = 53
        '
        'TabPageDriver
        '
        Me.TabPageDriver.Controls.Add(Me.LabelDriverNum)
        Me.TabPageDriver.Controls.Add(Me.ButtonDriverDelete)
        Me.TabPageDriver.Controls.Add(Me.ButtonDriverEdit)
        Me.TabPageDriver.Controls.Add(Me.ButtonDriverAdd)
        Me.TabPageDriver.Controls.Add(Me.ButtonDriverImport)
        Me.TabPageDriver.Controls.Add(Me.GroupBox7)
        Me.TabPageDriver.Controls.Add(Me.DataGridViewDriver)
        Me.TabPageDriver.Controls.Add(Me.Label11)
        Me.TabPageDriver.Controls.Add(Me.ComboBoxDriverClass)
        Me.TabPageDriver.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDriver.Name = "TabPageDriver"
        Me.TabPageDriver.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDriver.Size = New System.Drawing.Size(783, 359)
        Me.TabPageDriver.TabIndex = 1
        Me.TabPageDriver.Text = "Driver"
        Me.TabPageDriver.UseVisualStyleBackColor = True
        '
        'LabelDriverNum
        '
        Me.LabelDriverNum.AutoSize = True
        Me.LabelDriverNum.Location = New System.Drawing.Point(24, 60)
        Me.LabelDriverNum.Name = "LabelDriverNum"
        Me.LabelDriverNum.Size = New System.Drawing.Size(56, 12)
        Me.LabelDriverNum.TabIndex = 101
        Me.LabelDriverNum.Text = "0  Drivers"
        '
        'ButtonDriverDelete
        '
        Me.ButtonDriverDelete.Location = New System.Drawing.Point(243, 21)
        Me.ButtonDriverDelete.Name = "ButtonDriverDelete"
        Me.ButtonDriverDelete.Size = New System.Drawing.Size(55, 23)
        Me.ButtonDriverDelete.TabIndex = 100
        Me.ButtonDriverDelete.Text = "Delete"
        Me.ButtonDriverDelete.UseVisualStyleBackColor = True
        '
        'ButtonDriverEdit
        '
        Me.ButtonDriverEdit.Location = New System.Drawing.Point(304, 21)
        Me.ButtonDriverEdit.Name = "ButtonDriverEdit"
        Me.ButtonDriverEdit.Size = New System.Drawing.Size(43, 23)
        Me.ButtonDriverEdit.TabIndex = 99
        Me.ButtonDriverEdit.Text = "Edit"
        Me.ButtonDriverEdit.UseVisualStyleBackColor = True
        '
        'ButtonDriverAdd
        '
        Me.ButtonDriverAdd.Location = New System.Drawing.Point(188, 21)
        Me.ButtonDriverAdd.Name = "ButtonDriverAdd"
        Me.ButtonDriverAdd.Size = New System.Drawing.Size(49, 23)
        Me.ButtonDriverAdd.TabIndex = 98
        Me.ButtonDriverAdd.Text = "Add"
        Me.ButtonDriverAdd.UseVisualStyleBackColor = True
        '
        'ButtonDriverImport
        '
        Me.ButtonDriverImport.Location = New System.Drawing.Point(370, 21)
        Me.ButtonDriverImport.Name = "ButtonDriverImport"
        Me.ButtonDriverImport.Size = New System.Drawing.Size(128, 23)
        Me.ButtonDriverImport.TabIndex = 73
        Me.ButtonDriverImport.Text = "Import Driver Data"
        Me.ButtonDriverImport.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.ButtonDriverPrint)
        Me.GroupBox7.Location = New System.Drawing.Point(610, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(170, 56)
        Me.GroupBox7.TabIndex = 97
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "ALL Class"
        '
        'ButtonDriverPrint
        '
        Me.ButtonDriverPrint.Location = New System.Drawing.Point(28, 18)
        Me.ButtonDriverPrint.Name = "ButtonDriverPrint"
        Me.ButtonDriverPrint.Size = New System.Drawing.Size(128, 23)
        Me.ButtonDriverPrint.TabIndex = 74
        Me.ButtonDriverPrint.Text = "ドライバー印刷"
        Me.ButtonDriverPrint.UseVisualStyleBackColor = True
        '
        'DataGridViewDriver
        '
        Me.DataGridViewDriver.AllowUserToAddRows = False
        Me.DataGridViewDriver.AllowUserToDeleteRows = False
        Me.DataGridViewDriver.AllowUserToResizeColumns = False
        Me.DataGridViewDriver.AllowUserToResizeRows = False
        Me.DataGridViewDriver.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewDriver.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewDriver.Location = New System.Drawing.Point(6, 75)
        Me.DataGridViewDriver.MultiSelect = False
        Me.DataGridViewDriver.Name = "DataGridViewDriver"
        Me.DataGridViewDriver.ReadOnly = True
        Me.DataGridViewDriver.RowHeadersVisible = False
        Me.DataGridViewDriver.RowTemplate.Height = 21
        Me.DataGridViewDriver.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewDriver.Size = New System.Drawing.Size(771, 242)
        Me.DataGridViewDriver.TabIndex = 59
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(20, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 12)
        Me.Label11.TabIndex = 58
        Me.Label11.Text = "Class Name"
        '
        'ComboBoxDriverClass
        '
        Me.ComboBoxDriverClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxDriverClass.FormattingEnabled = True
        Me.ComboBoxDriverClass.Location = New System.Drawing.Point(22, 24)
        Me.ComboBoxDriverClass.Name = "ComboBoxDriverClass"
        Me.ComboBoxDriverClass.Size = New System.Drawing.Size(144, 20)
        Me.ComboBoxDriverClass.TabIndex = 57
        Me.ComboBoxDriverClass.TabStop = False
        '
        'TabPageCP
        '
        Me.TabPageCP.Controls.Add(Me.ButtonHeatEditCP)
        Me.TabPageCP.Controls.Add(Me.TextBoxNoCPDriver)
        Me.TabPageCP.Controls.Add(Me.DataGridViewCPDriver)
        Me.TabPageCP.Controls.Add(Me.GroupBox8)
        Me.TabPageCP.Controls.Add(Me.Label17)
        Me.TabPageCP.Controls.Add(Me.ComboBoxCPClass)
        Me.TabPageCP.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCP.Name = "TabPageCP"
        Me.TabPageCP.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCP.Size = New System.Drawing.Size(783, 359)
        Me.TabPageCP.TabIndex = 2
        Me.TabPageCP.Text = "Control Practice"
        Me.TabPageCP.UseVisualStyleBackColor = True
        '
        'ButtonHeatEditCP
        '
        Me.ButtonHeatEditCP.Location = New System.Drawing.Point(165, 24)
        Me.ButtonHeatEditCP.Name = "ButtonHeatEditCP"
        Me.ButtonHeatEditCP.Size = New System.Drawing.Size(136, 23)
        Me.ButtonHeatEditCP.TabIndex = 94
        Me.ButtonHeatEditCP.Text = "CP手動組み分け"
        Me.ButtonHeatEditCP.UseVisualStyleBackColor = True
        '
        'TextBoxNoCPDriver
        '
        Me.TextBoxNoCPDriver.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxNoCPDriver.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxNoCPDriver.Font = New System.Drawing.Font("MS UI Gothic", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxNoCPDriver.Location = New System.Drawing.Point(6, 75)
        Me.TextBoxNoCPDriver.Multiline = True
        Me.TextBoxNoCPDriver.Name = "TextBoxNoCPDriver"
        Me.TextBoxNoCPDriver.ReadOnly = True
        Me.TextBoxNoCPDriver.Size = New System.Drawing.Size(771, 242)
        Me.TextBoxNoCPDriver.TabIndex = 91
        Me.TextBoxNoCPDriver.Text = vbCrLf & "No CP"
        Me.TextBoxNoCPDriver.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DataGridViewCPDriver
        '
        Me.DataGridViewCPDriver.AllowUserToAddRows = False
        Me.DataGridViewCPDriver.AllowUserToDeleteRows = False
        Me.DataGridViewCPDriver.AllowUserToResizeColumns = False
        Me.DataGridViewCPDriver.AllowUserToResizeRows = False
        Me.DataGridViewCPDriver.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewCPDriver.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewCPDriver.Location = New System.Drawing.Point(6, 75)
        Me.DataGridViewCPDriver.MultiSelect = False
        Me.DataGridViewCPDriver.Name = "DataGridViewCPDriver"
        Me.DataGridViewCPDriver.ReadOnly = True
        Me.DataGridViewCPDriver.RowHeadersVisible = False
        Me.DataGridViewCPDriver.RowTemplate.Height = 21
        Me.DataGridViewCPDriver.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewCPDriver.Size = New System.Drawing.Size(771, 242)
        Me.DataGridViewCPDriver.TabIndex = 90
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.ButtonCPGrouping)
        Me.GroupBox8.Controls.Add(Me.ButtonCPPrint)
        Me.GroupBox8.Location = New System.Drawing.Point(500, 6)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(277, 56)
        Me.GroupBox8.TabIndex = 89
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "ALL Class"
        '
        'ButtonCPGrouping
        '
        Me.ButtonCPGrouping.Location = New System.Drawing.Point(6, 18)
        Me.ButtonCPGrouping.Name = "ButtonCPGrouping"
        Me.ButtonCPGrouping.Size = New System.Drawing.Size(128, 23)
        Me.ButtonCPGrouping.TabIndex = 55
        Me.ButtonCPGrouping.Text = "CP組み分け"
        Me.ButtonCPGrouping.UseVisualStyleBackColor = True
        '
        'ButtonCPPrint
        '
        Me.ButtonCPPrint.Location = New System.Drawing.Point(140, 18)
        Me.ButtonCPPrint.Name = "ButtonCPPrint"
        Me.ButtonCPPrint.Size = New System.Drawing.Size(128, 23)
        Me.ButtonCPPrint.TabIndex = 56
        Me.ButtonCPPrint.Text = "組み分け印刷"
        Me.ButtonCPPrint.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(14, 11)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(67, 12)
        Me.Label17.TabIndex = 60
        Me.Label17.Text = "Class Name"
        '
        'ComboBoxCPClass
        '
        Me.ComboBoxCPClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCPClass.FormattingEnabled = True
        Me.ComboBoxCPClass.Location = New System.Drawing.Point(15, 26)
        Me.ComboBoxCPClass.Name = "ComboBoxCPClass"
        Me.ComboBoxCPClass.Size = New System.Drawing.Size(144, 20)
        Me.ComboBoxCPClass.TabIndex = 59
        Me.ComboBoxCPClass.TabStop = False
        '
        'TabPageQF
        '
        Me.TabPageQF.Controls.Add(Me.ButtonHeatEditQF)
        Me.TabPageQF.Controls.Add(Me.TextBoxNoQFDriver)
        Me.TabPageQF.Controls.Add(Me.DataGridViewQFDriver)
        Me.TabPageQF.Controls.Add(Me.ButtonQFReGrouping)
        Me.TabPageQF.Controls.Add(Me.GroupBox5)
        Me.TabPageQF.Controls.Add(Me.Label18)
        Me.TabPageQF.Controls.Add(Me.ComboBoxQFClass)
        Me.TabPageQF.Location = New System.Drawing.Point(4, 22)
        Me.TabPageQF.Name = "TabPageQF"
        Me.TabPageQF.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageQF.Size = New System.Drawing.Size(783, 359)
        Me.TabPageQF.TabIndex = 3
        Me.TabPageQF.Text = "Qualify"
        Me.TabPageQF.UseVisualStyleBackColor = True
        '
        'ButtonHeatEditQF
        '
        Me.ButtonHeatEditQF.Location = New System.Drawing.Point(165, 24)
        Me.ButtonHeatEditQF.Name = "ButtonHeatEditQF"
        Me.ButtonHeatEditQF.Size = New System.Drawing.Size(136, 23)
        Me.ButtonHeatEditQF.TabIndex = 93
        Me.ButtonHeatEditQF.Text = "予選手動組み分け"
        Me.ButtonHeatEditQF.UseVisualStyleBackColor = True
        '
        'TextBoxNoQFDriver
        '
        Me.TextBoxNoQFDriver.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxNoQFDriver.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxNoQFDriver.Font = New System.Drawing.Font("MS UI Gothic", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxNoQFDriver.Location = New System.Drawing.Point(5, 75)
        Me.TextBoxNoQFDriver.Multiline = True
        Me.TextBoxNoQFDriver.Name = "TextBoxNoQFDriver"
        Me.TextBoxNoQFDriver.ReadOnly = True
        Me.TextBoxNoQFDriver.Size = New System.Drawing.Size(771, 242)
        Me.TextBoxNoQFDriver.TabIndex = 92
        Me.TextBoxNoQFDriver.Text = vbCrLf & "No QF"
        Me.TextBoxNoQFDriver.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DataGridViewQFDriver
        '
        Me.DataGridViewQFDriver.AllowUserToAddRows = False
        Me.DataGridViewQFDriver.AllowUserToDeleteRows = False
        Me.DataGridViewQFDriver.AllowUserToResizeColumns = False
        Me.DataGridViewQFDriver.AllowUserToResizeRows = False
        Me.DataGridViewQFDriver.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewQFDriver.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewQFDriver.Location = New System.Drawing.Point(6, 75)
        Me.DataGridViewQFDriver.MultiSelect = False
        Me.DataGridViewQFDriver.Name = "DataGridViewQFDriver"
        Me.DataGridViewQFDriver.ReadOnly = True
        Me.DataGridViewQFDriver.RowHeadersVisible = False
        Me.DataGridViewQFDriver.RowTemplate.Height = 21
        Me.DataGridViewQFDriver.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewQFDriver.Size = New System.Drawing.Size(771, 242)
        Me.DataGridViewQFDriver.TabIndex = 91
        '
        'ButtonQFReGrouping
        '
        Me.ButtonQFReGrouping.Location = New System.Drawing.Point(349, 24)
        Me.ButtonQFReGrouping.Name = "ButtonQFReGrouping"
        Me.ButtonQFReGrouping.Size = New System.Drawing.Size(128, 23)
        Me.ButtonQFReGrouping.TabIndex = 57
        Me.ButtonQFReGrouping.Text = "予選再組み分け"
        Me.ButtonQFReGrouping.UseVisualStyleBackColor = True
        Me.ButtonQFReGrouping.Visible = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ButtonQFGrouping)
        Me.GroupBox5.Controls.Add(Me.ButtonQFPrint)
        Me.GroupBox5.Location = New System.Drawing.Point(500, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(277, 56)
        Me.GroupBox5.TabIndex = 88
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "ALL Class"
        '
        'ButtonQFGrouping
        '
        Me.ButtonQFGrouping.Location = New System.Drawing.Point(6, 18)
        Me.ButtonQFGrouping.Name = "ButtonQFGrouping"
        Me.ButtonQFGrouping.Size = New System.Drawing.Size(128, 23)
        Me.ButtonQFGrouping.TabIndex = 55
        Me.ButtonQFGrouping.Text = "予選組み分け"
        Me.ButtonQFGrouping.UseVisualStyleBackColor = True
        '
        'ButtonQFPrint
        '
        Me.ButtonQFPrint.Location = New System.Drawing.Point(140, 18)
        Me.ButtonQFPrint.Name = "ButtonQFPrint"
        Me.ButtonQFPrint.Size = New System.Drawing.Size(128, 23)
        Me.ButtonQFPrint.TabIndex = 56
        Me.ButtonQFPrint.Text = "組み分け印刷"
        Me.ButtonQFPrint.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(14, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(67, 12)
        Me.Label18.TabIndex = 62
        Me.Label18.Text = "Class Name"
        '
        'ComboBoxQFClass
        '
        Me.ComboBoxQFClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxQFClass.FormattingEnabled = True
        Me.ComboBoxQFClass.Location = New System.Drawing.Point(15, 26)
        Me.ComboBoxQFClass.Name = "ComboBoxQFClass"
        Me.ComboBoxQFClass.Size = New System.Drawing.Size(144, 20)
        Me.ComboBoxQFClass.TabIndex = 61
        Me.ComboBoxQFClass.TabStop = False
        '
        'TabPageFinal
        '
        Me.TabPageFinal.Controls.Add(Me.ButtonHeatEditFinal)
        Me.TabPageFinal.Controls.Add(Me.DataGridViewFinalDriver)
        Me.TabPageFinal.Controls.Add(Me.GroupBox6)
        Me.TabPageFinal.Controls.Add(Me.Label19)
        Me.TabPageFinal.Controls.Add(Me.ComboBoxFinalClass)
        Me.TabPageFinal.Location = New System.Drawing.Point(4, 22)
        Me.TabPageFinal.Name = "TabPageFinal"
        Me.TabPageFinal.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageFinal.Size = New System.Drawing.Size(783, 359)
        Me.TabPageFinal.TabIndex = 4
        Me.TabPageFinal.Text = "Final"
        Me.TabPageFinal.UseVisualStyleBackColor = True
        '
        'ButtonHeatEditFinal
        '
        Me.ButtonHeatEditFinal.Location = New System.Drawing.Point(165, 24)
        Me.ButtonHeatEditFinal.Name = "ButtonHeatEditFinal"
        Me.ButtonHeatEditFinal.Size = New System.Drawing.Size(136, 23)
        Me.ButtonHeatEditFinal.TabIndex = 98
        Me.ButtonHeatEditFinal.Text = "決勝手動組み分け"
        Me.ButtonHeatEditFinal.UseVisualStyleBackColor = True
        '
        'DataGridViewFinalDriver
        '
        Me.DataGridViewFinalDriver.AllowUserToAddRows = False
        Me.DataGridViewFinalDriver.AllowUserToDeleteRows = False
        Me.DataGridViewFinalDriver.AllowUserToResizeColumns = False
        Me.DataGridViewFinalDriver.AllowUserToResizeRows = False
        Me.DataGridViewFinalDriver.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewFinalDriver.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewFinalDriver.Location = New System.Drawing.Point(6, 75)
        Me.DataGridViewFinalDriver.MultiSelect = False
        Me.DataGridViewFinalDriver.Name = "DataGridViewFinalDriver"
        Me.DataGridViewFinalDriver.ReadOnly = True
        Me.DataGridViewFinalDriver.RowHeadersVisible = False
        Me.DataGridViewFinalDriver.RowTemplate.Height = 21
        Me.DataGridViewFinalDriver.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewFinalDriver.Size = New System.Drawing.Size(771, 242)
        Me.DataGridViewFinalDriver.TabIndex = 97
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.ButtonRACGrouping)
        Me.GroupBox6.Controls.Add(Me.ButtonRACPrint)
        Me.GroupBox6.Location = New System.Drawing.Point(500, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(277, 56)
        Me.GroupBox6.TabIndex = 96
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "ALL Class"
        '
        'ButtonRACGrouping
        '
        Me.ButtonRACGrouping.Location = New System.Drawing.Point(6, 18)
        Me.ButtonRACGrouping.Name = "ButtonRACGrouping"
        Me.ButtonRACGrouping.Size = New System.Drawing.Size(128, 23)
        Me.ButtonRACGrouping.TabIndex = 62
        Me.ButtonRACGrouping.Text = "決勝組み分け"
        Me.ButtonRACGrouping.UseVisualStyleBackColor = True
        '
        'ButtonRACPrint
        '
        Me.ButtonRACPrint.Location = New System.Drawing.Point(140, 18)
        Me.ButtonRACPrint.Name = "ButtonRACPrint"
        Me.ButtonRACPrint.Size = New System.Drawing.Size(128, 23)
        Me.ButtonRACPrint.TabIndex = 63
        Me.ButtonRACPrint.Text = "組み分け印刷"
        Me.ButtonRACPrint.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(14, 11)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(67, 12)
        Me.Label19.TabIndex = 62
        Me.Label19.Text = "Class Name"
        '
        'ComboBoxFinalClass
        '
        Me.ComboBoxFinalClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFinalClass.FormattingEnabled = True
        Me.ComboBoxFinalClass.Location = New System.Drawing.Point(15, 26)
        Me.ComboBoxFinalClass.Name = "ComboBoxFinalClass"
        Me.ComboBoxFinalClass.Size = New System.Drawing.Size(144, 20)
        Me.ComboBoxFinalClass.TabIndex = 61
        Me.ComboBoxFinalClass.TabStop = False
        '
        'FormEvent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(815, 409)
        Me.Controls.Add(Me.TabControl1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormEvent"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Event Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageEvent.ResumeLayout(False)
        Me.TabPageEvent.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.TabPageClass.ResumeLayout(False)
        Me.TabPageClass.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPageDriver.ResumeLayout(False)
        Me.TabPageDriver.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.DataGridViewDriver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageCP.ResumeLayout(False)
        Me.TabPageCP.PerformLayout()
        CType(Me.DataGridViewCPDriver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.TabPageQF.ResumeLayout(False)
        Me.TabPageQF.PerformLayout()
        CType(Me.DataGridViewQFDriver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.TabPageFinal.ResumeLayout(False)
        Me.TabPageFinal.PerformLayout()
        CType(Me.DataGridViewFinalDriver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
