<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogEventClass
    Inherits System.Windows.Forms.Form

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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TextBoxClassName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboBoxQf2FinalVPoint = New System.Windows.Forms.ComboBox()
        Me.ComboBoxQF2FinalResultOrder = New System.Windows.Forms.ComboBox()
        Me.GroupBoxFinal = New System.Windows.Forms.GroupBox()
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
        Me.GroupBoxQF = New System.Windows.Forms.GroupBox()
        Me.ComboBoxQFRaceType = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBoxQFDrivers = New System.Windows.Forms.TextBox()
        Me.ComboBoxQFStart = New System.Windows.Forms.ComboBox()
        Me.TextBoxQFRaceTime = New System.Windows.Forms.TextBox()
        Me.ComboBoxQFRaceMode = New System.Windows.Forms.ComboBox()
        Me.GroupBoxCP = New System.Windows.Forms.GroupBox()
        Me.ComboBoxCPRaceType = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBoxCPDrivers = New System.Windows.Forms.TextBox()
        Me.ComboBoxCPStart = New System.Windows.Forms.ComboBox()
        Me.TextBoxCpRaceTime = New System.Windows.Forms.TextBox()
        Me.ComboBoxCPRaceMode = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBoxCp2QFGridOrder = New System.Windows.Forms.ComboBox()
        Me.TextBoxNoQF = New System.Windows.Forms.TextBox()
        Me.TextBoxNoCP = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBoxFinal.SuspendLayout()
        Me.GroupBoxQF.SuspendLayout()
        Me.GroupBoxCP.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(629, 275)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        '
        'TextBoxClassName
        '
        Me.TextBoxClassName.Location = New System.Drawing.Point(12, 12)
        Me.TextBoxClassName.Name = "TextBoxClassName"
        Me.TextBoxClassName.Size = New System.Drawing.Size(100, 19)
        Me.TextBoxClassName.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(412, 107)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 48)
        Me.Label6.TabIndex = 69
        Me.Label6.Text = "->"
        '
        'ComboBoxQf2FinalVPoint
        '
        Me.ComboBoxQf2FinalVPoint.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBoxQf2FinalVPoint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxQf2FinalVPoint.FormattingEnabled = True
        Me.ComboBoxQf2FinalVPoint.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.ComboBoxQf2FinalVPoint.Location = New System.Drawing.Point(415, 82)
        Me.ComboBoxQf2FinalVPoint.Name = "ComboBoxQf2FinalVPoint"
        Me.ComboBoxQf2FinalVPoint.Size = New System.Drawing.Size(68, 20)
        Me.ComboBoxQf2FinalVPoint.TabIndex = 6
        Me.ComboBoxQf2FinalVPoint.Visible = False
        '
        'ComboBoxQF2FinalResultOrder
        '
        Me.ComboBoxQF2FinalResultOrder.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBoxQF2FinalResultOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxQF2FinalResultOrder.FormattingEnabled = True
        Me.ComboBoxQF2FinalResultOrder.Items.AddRange(New Object() {"BestLap", "CBest3Lap", "LapAndTime", "Point"})
        Me.ComboBoxQF2FinalResultOrder.Location = New System.Drawing.Point(403, 56)
        Me.ComboBoxQF2FinalResultOrder.Name = "ComboBoxQF2FinalResultOrder"
        Me.ComboBoxQF2FinalResultOrder.Size = New System.Drawing.Size(86, 20)
        Me.ComboBoxQF2FinalResultOrder.TabIndex = 5
        '
        'GroupBoxFinal
        '
        Me.GroupBoxFinal.Controls.Add(Me.ComboBoxFinalRaceType)
        Me.GroupBoxFinal.Controls.Add(Me.Label23)
        Me.GroupBoxFinal.Controls.Add(Me.Label24)
        Me.GroupBoxFinal.Controls.Add(Me.TextBoxFinalDrivers)
        Me.GroupBoxFinal.Controls.Add(Me.Label22)
        Me.GroupBoxFinal.Controls.Add(Me.TextBoxFinalDriversA)
        Me.GroupBoxFinal.Controls.Add(Me.Label9)
        Me.GroupBoxFinal.Controls.Add(Me.Label8)
        Me.GroupBoxFinal.Controls.Add(Me.TextBoxFinalRaceTime)
        Me.GroupBoxFinal.Controls.Add(Me.ComboBoxFinalStart)
        Me.GroupBoxFinal.Controls.Add(Me.Label10)
        Me.GroupBoxFinal.Controls.Add(Me.TextBoxFinalRaceTimeA)
        Me.GroupBoxFinal.Controls.Add(Me.ComboBoxFinalRaceMode)
        Me.GroupBoxFinal.Location = New System.Drawing.Point(495, 46)
        Me.GroupBoxFinal.Name = "GroupBoxFinal"
        Me.GroupBoxFinal.Size = New System.Drawing.Size(142, 175)
        Me.GroupBoxFinal.TabIndex = 7
        Me.GroupBoxFinal.TabStop = False
        Me.GroupBoxFinal.Text = "Final"
        '
        'ComboBoxFinalRaceType
        '
        Me.ComboBoxFinalRaceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFinalRaceType.FormattingEnabled = True
        Me.ComboBoxFinalRaceType.Items.AddRange(New Object() {"BestLap", "CBest3Lap", "LapAndTime"})
        Me.ComboBoxFinalRaceType.Location = New System.Drawing.Point(6, 68)
        Me.ComboBoxFinalRaceType.Name = "ComboBoxFinalRaceType"
        Me.ComboBoxFinalRaceType.Size = New System.Drawing.Size(127, 20)
        Me.ComboBoxFinalRaceType.TabIndex = 17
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
        Me.TextBoxFinalDrivers.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxFinalDrivers.TabIndex = 20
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
        Me.TextBoxFinalDriversA.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxFinalDriversA.TabIndex = 19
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
        Me.TextBoxFinalRaceTime.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxFinalRaceTime.TabIndex = 15
        Me.TextBoxFinalRaceTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxFinalStart
        '
        Me.ComboBoxFinalStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFinalStart.FormattingEnabled = True
        Me.ComboBoxFinalStart.Items.AddRange(New Object() {"0 Stugger", "1 Flag"})
        Me.ComboBoxFinalStart.Location = New System.Drawing.Point(6, 94)
        Me.ComboBoxFinalStart.Name = "ComboBoxFinalStart"
        Me.ComboBoxFinalStart.Size = New System.Drawing.Size(127, 20)
        Me.ComboBoxFinalStart.TabIndex = 18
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
        Me.TextBoxFinalRaceTimeA.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxFinalRaceTimeA.TabIndex = 14
        Me.TextBoxFinalRaceTimeA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxFinalRaceMode
        '
        Me.ComboBoxFinalRaceMode.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBoxFinalRaceMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFinalRaceMode.FormattingEnabled = True
        Me.ComboBoxFinalRaceMode.Items.AddRange(New Object() {"Min", "LAP"})
        Me.ComboBoxFinalRaceMode.Location = New System.Drawing.Point(82, 30)
        Me.ComboBoxFinalRaceMode.Name = "ComboBoxFinalRaceMode"
        Me.ComboBoxFinalRaceMode.Size = New System.Drawing.Size(51, 20)
        Me.ComboBoxFinalRaceMode.TabIndex = 16
        '
        'GroupBoxQF
        '
        Me.GroupBoxQF.Controls.Add(Me.ComboBoxQFRaceType)
        Me.GroupBoxQF.Controls.Add(Me.Label21)
        Me.GroupBoxQF.Controls.Add(Me.TextBoxQFDrivers)
        Me.GroupBoxQF.Controls.Add(Me.ComboBoxQFStart)
        Me.GroupBoxQF.Controls.Add(Me.TextBoxQFRaceTime)
        Me.GroupBoxQF.Controls.Add(Me.ComboBoxQFRaceMode)
        Me.GroupBoxQF.Location = New System.Drawing.Point(253, 46)
        Me.GroupBoxQF.Name = "GroupBoxQF"
        Me.GroupBoxQF.Size = New System.Drawing.Size(144, 125)
        Me.GroupBoxQF.TabIndex = 4
        Me.GroupBoxQF.TabStop = False
        Me.GroupBoxQF.Text = "QF"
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
        Me.ComboBoxQFRaceType.TabIndex = 9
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
        Me.TextBoxQFDrivers.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxQFDrivers.TabIndex = 11
        Me.TextBoxQFDrivers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxQFStart
        '
        Me.ComboBoxQFStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxQFStart.FormattingEnabled = True
        Me.ComboBoxQFStart.Items.AddRange(New Object() {"0 Stagger", "1 Flag"})
        Me.ComboBoxQFStart.Location = New System.Drawing.Point(7, 69)
        Me.ComboBoxQFStart.Name = "ComboBoxQFStart"
        Me.ComboBoxQFStart.Size = New System.Drawing.Size(131, 20)
        Me.ComboBoxQFStart.TabIndex = 10
        '
        'TextBoxQFRaceTime
        '
        Me.TextBoxQFRaceTime.Location = New System.Drawing.Point(6, 18)
        Me.TextBoxQFRaceTime.Name = "TextBoxQFRaceTime"
        Me.TextBoxQFRaceTime.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxQFRaceTime.TabIndex = 7
        Me.TextBoxQFRaceTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxQFRaceMode
        '
        Me.ComboBoxQFRaceMode.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBoxQFRaceMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxQFRaceMode.FormattingEnabled = True
        Me.ComboBoxQFRaceMode.Items.AddRange(New Object() {"Min", "LAP"})
        Me.ComboBoxQFRaceMode.Location = New System.Drawing.Point(84, 17)
        Me.ComboBoxQFRaceMode.Name = "ComboBoxQFRaceMode"
        Me.ComboBoxQFRaceMode.Size = New System.Drawing.Size(54, 20)
        Me.ComboBoxQFRaceMode.TabIndex = 8
        '
        'GroupBoxCP
        '
        Me.GroupBoxCP.Controls.Add(Me.ComboBoxCPRaceType)
        Me.GroupBoxCP.Controls.Add(Me.Label20)
        Me.GroupBoxCP.Controls.Add(Me.TextBoxCPDrivers)
        Me.GroupBoxCP.Controls.Add(Me.ComboBoxCPStart)
        Me.GroupBoxCP.Controls.Add(Me.TextBoxCpRaceTime)
        Me.GroupBoxCP.Controls.Add(Me.ComboBoxCPRaceMode)
        Me.GroupBoxCP.Location = New System.Drawing.Point(12, 46)
        Me.GroupBoxCP.Name = "GroupBoxCP"
        Me.GroupBoxCP.Size = New System.Drawing.Size(142, 125)
        Me.GroupBoxCP.TabIndex = 2
        Me.GroupBoxCP.TabStop = False
        Me.GroupBoxCP.Text = "CP"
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
        Me.ComboBoxCPRaceType.TabIndex = 4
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
        Me.TextBoxCPDrivers.TabIndex = 5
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
        Me.ComboBoxCPStart.TabIndex = 5
        '
        'TextBoxCpRaceTime
        '
        Me.TextBoxCpRaceTime.Location = New System.Drawing.Point(6, 18)
        Me.TextBoxCpRaceTime.Name = "TextBoxCpRaceTime"
        Me.TextBoxCpRaceTime.Size = New System.Drawing.Size(37, 19)
        Me.TextBoxCpRaceTime.TabIndex = 2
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
        Me.ComboBoxCPRaceMode.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(169, 107)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 48)
        Me.Label5.TabIndex = 77
        Me.Label5.Text = "->"
        '
        'ComboBoxCp2QFGridOrder
        '
        Me.ComboBoxCp2QFGridOrder.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBoxCp2QFGridOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCp2QFGridOrder.FormattingEnabled = True
        Me.ComboBoxCp2QFGridOrder.Items.AddRange(New Object() {"BestLap", "CBest3Lap", "Untouched"})
        Me.ComboBoxCp2QFGridOrder.Location = New System.Drawing.Point(160, 63)
        Me.ComboBoxCp2QFGridOrder.Name = "ComboBoxCp2QFGridOrder"
        Me.ComboBoxCp2QFGridOrder.Size = New System.Drawing.Size(86, 20)
        Me.ComboBoxCp2QFGridOrder.TabIndex = 3
        '
        'TextBoxNoQF
        '
        Me.TextBoxNoQF.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxNoQF.Font = New System.Drawing.Font("MS UI Gothic", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxNoQF.Location = New System.Drawing.Point(252, 40)
        Me.TextBoxNoQF.Multiline = True
        Me.TextBoxNoQF.Name = "TextBoxNoQF"
        Me.TextBoxNoQF.ReadOnly = True
        Me.TextBoxNoQF.Size = New System.Drawing.Size(237, 205)
        Me.TextBoxNoQF.TabIndex = 78
        Me.TextBoxNoQF.TabStop = False
        Me.TextBoxNoQF.Text = vbCrLf & "No QF"
        Me.TextBoxNoQF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxNoCP
        '
        Me.TextBoxNoCP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxNoCP.Font = New System.Drawing.Font("MS UI Gothic", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxNoCP.Location = New System.Drawing.Point(10, 40)
        Me.TextBoxNoCP.Multiline = True
        Me.TextBoxNoCP.Name = "TextBoxNoCP"
        Me.TextBoxNoCP.ReadOnly = True
        Me.TextBoxNoCP.Size = New System.Drawing.Size(237, 205)
        Me.TextBoxNoCP.TabIndex = 79
        Me.TextBoxNoCP.TabStop = False
        Me.TextBoxNoCP.Text = vbCrLf & "No CP"
        Me.TextBoxNoCP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DialogEventClass
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(787, 313)
        Me.Controls.Add(Me.TextBoxNoCP)
        Me.Controls.Add(Me.TextBoxNoQF)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ComboBoxCp2QFGridOrder)
        Me.Controls.Add(Me.GroupBoxFinal)
        Me.Controls.Add(Me.GroupBoxQF)
        Me.Controls.Add(Me.GroupBoxCP)
        Me.Controls.Add(Me.TextBoxClassName)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ComboBoxQf2FinalVPoint)
        Me.Controls.Add(Me.ComboBoxQF2FinalResultOrder)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogEventClass"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Class Config"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBoxFinal.ResumeLayout(False)
        Me.GroupBoxFinal.PerformLayout()
        Me.GroupBoxQF.ResumeLayout(False)
        Me.GroupBoxQF.PerformLayout()
        Me.GroupBoxCP.ResumeLayout(False)
        Me.GroupBoxCP.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TextBoxClassName As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxQf2FinalVPoint As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxQF2FinalResultOrder As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxFinal As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxFinalRaceType As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFinalDrivers As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFinalDriversA As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFinalRaceTime As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxFinalStart As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFinalRaceTimeA As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxFinalRaceMode As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxQF As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxQFRaceType As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBoxQFDrivers As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxQFStart As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxQFRaceTime As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxQFRaceMode As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxCP As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxCPRaceType As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCPDrivers As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxCPStart As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxCpRaceTime As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxCPRaceMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxCp2QFGridOrder As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxNoQF As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNoCP As System.Windows.Forms.TextBox

End Class
