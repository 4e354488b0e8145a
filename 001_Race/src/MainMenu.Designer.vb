<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainMenu
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainMenu))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.toolDashBoard = New System.Windows.Forms.ToolStripButton
        Me.toolSettings = New System.Windows.Forms.ToolStripButton
        Me.toolStripDropDownHelp = New System.Windows.Forms.ToolStripDropDownButton
        Me.thisVersion = New System.Windows.Forms.ToolStripMenuItem
        Me.Pit = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Label77 = New System.Windows.Forms.Label
        Me.dgvPitDetail = New System.Windows.Forms.DataGridView
        Me.text_max_speed = New System.Windows.Forms.TextBox
        Me.dgvPit = New System.Windows.Forms.DataGridView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.label_max_speed = New System.Windows.Forms.Label
        Me.dtpPitTo = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.dtpPitFrom = New System.Windows.Forms.DateTimePicker
        Me.btnPitRetrieve = New System.Windows.Forms.Button
        Me.Lap = New System.Windows.Forms.TabPage
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.Label1 = New System.Windows.Forms.Label
        Me.dgvLapSession = New System.Windows.Forms.DataGridView
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.comboLapClass = New System.Windows.Forms.ComboBox
        Me.dgvLapByHeat = New System.Windows.Forms.DataGridView
        Me.Label2 = New System.Windows.Forms.Label
        Me.dgvLapDetail = New System.Windows.Forms.DataGridView
        Me.Button1 = New System.Windows.Forms.Button
        Me.Pass = New System.Windows.Forms.TabPage
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.Button2 = New System.Windows.Forms.Button
        Me.btnBackup = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.Pit.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvPitDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvPit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Lap.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.dgvLapSession, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvLapByHeat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvLapDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pass.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AllowMerge = False
        Me.ToolStrip1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolDashBoard, Me.toolSettings, Me.toolStripDropDownHelp})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.Size = New System.Drawing.Size(1318, 31)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'toolDashBoard
        '
        Me.toolDashBoard.Image = CType(resources.GetObject("toolDashBoard.Image"), System.Drawing.Image)
        Me.toolDashBoard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolDashBoard.Name = "toolDashBoard"
        Me.toolDashBoard.Size = New System.Drawing.Size(125, 28)
        Me.toolDashBoard.Text = "ダッシュボード"
        '
        'toolSettings
        '
        Me.toolSettings.Image = CType(resources.GetObject("toolSettings.Image"), System.Drawing.Image)
        Me.toolSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolSettings.Name = "toolSettings"
        Me.toolSettings.Size = New System.Drawing.Size(51, 28)
        Me.toolSettings.Text = "設定"
        '
        'toolStripDropDownHelp
        '
        Me.toolStripDropDownHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.thisVersion})
        Me.toolStripDropDownHelp.Image = CType(resources.GetObject("toolStripDropDownHelp.Image"), System.Drawing.Image)
        Me.toolStripDropDownHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripDropDownHelp.Name = "toolStripDropDownHelp"
        Me.toolStripDropDownHelp.ShowDropDownArrow = False
        Me.toolStripDropDownHelp.Size = New System.Drawing.Size(41, 28)
        Me.toolStripDropDownHelp.Text = "toolStripDropDownButton1"
        '
        'thisVersion
        '
        Me.thisVersion.Enabled = False
        Me.thisVersion.Name = "thisVersion"
        Me.thisVersion.Size = New System.Drawing.Size(163, 22)
        Me.thisVersion.Text = "V0.1.10.0"
        '
        'Pit
        '
        Me.Pit.Controls.Add(Me.SplitContainer1)
        Me.Pit.Location = New System.Drawing.Point(4, 23)
        Me.Pit.Name = "Pit"
        Me.Pit.Padding = New System.Windows.Forms.Padding(3)
        Me.Pit.Size = New System.Drawing.Size(1310, 916)
        Me.Pit.TabIndex = 3
        Me.Pit.Text = "ピット"
        Me.Pit.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label77)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvPitDetail)
        Me.SplitContainer1.Panel1.Controls.Add(Me.text_max_speed)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvPit)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dtpPitFrom)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnPitRetrieve)
        Me.SplitContainer1.Panel2MinSize = 40
        Me.SplitContainer1.Size = New System.Drawing.Size(1304, 910)
        Me.SplitContainer1.SplitterDistance = 813
        Me.SplitContainer1.TabIndex = 15
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(3, 219)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(35, 12)
        Me.Label77.TabIndex = 15
        Me.Label77.Text = "星取表"
        '
        'dgvPitDetail
        '
        Me.dgvPitDetail.AllowUserToAddRows = False
        Me.dgvPitDetail.AllowUserToResizeColumns = False
        Me.dgvPitDetail.AllowUserToResizeRows = False
        Me.dgvPitDetail.Location = New System.Drawing.Point(1, 236)
        Me.dgvPitDetail.Name = "dgvPitDetail"
        Me.dgvPitDetail.ReadOnly = True
        Me.dgvPitDetail.RowHeadersVisible = False
        Me.dgvPitDetail.Size = New System.Drawing.Size(832, 571)
        Me.dgvPitDetail.TabIndex = 0
        '
        'text_max_speed
        '
        Me.text_max_speed.Location = New System.Drawing.Point(759, 54)
        Me.text_max_speed.Name = "text_max_speed"
        Me.text_max_speed.Size = New System.Drawing.Size(40, 19)
        Me.text_max_speed.TabIndex = 12
        '
        'dgvPit
        '
        Me.dgvPit.AllowUserToAddRows = False
        Me.dgvPit.AllowUserToResizeColumns = False
        Me.dgvPit.AllowUserToResizeRows = False
        Me.dgvPit.ColumnHeadersVisible = False
        Me.dgvPit.Location = New System.Drawing.Point(0, 0)
        Me.dgvPit.Name = "dgvPit"
        Me.dgvPit.ReadOnly = True
        Me.dgvPit.RowHeadersVisible = False
        Me.dgvPit.Size = New System.Drawing.Size(832, 200)
        Me.dgvPit.TabIndex = 11
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.label_max_speed)
        Me.Panel1.Location = New System.Drawing.Point(9, 78)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(560, 128)
        Me.Panel1.TabIndex = 13
        '
        'label_max_speed
        '
        Me.label_max_speed.AutoSize = True
        Me.label_max_speed.Location = New System.Drawing.Point(4, 10)
        Me.label_max_speed.Name = "label_max_speed"
        Me.label_max_speed.Size = New System.Drawing.Size(53, 12)
        Me.label_max_speed.TabIndex = 8
        Me.label_max_speed.Text = "MAX速度"
        '
        'dtpPitTo
        '
        Me.dtpPitTo.CustomFormat = "yyyy/MM/dd HH:mm:ss"
        Me.dtpPitTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPitTo.Location = New System.Drawing.Point(786, 28)
        Me.dtpPitTo.Name = "dtpPitTo"
        Me.dtpPitTo.Size = New System.Drawing.Size(125, 19)
        Me.dtpPitTo.TabIndex = 2
        Me.dtpPitTo.Visible = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(778, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(141, 18)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "～"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.Visible = False
        '
        'dtpPitFrom
        '
        Me.dtpPitFrom.CustomFormat = "yyyy/MM/dd HH:mm:ss"
        Me.dtpPitFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPitFrom.Location = New System.Drawing.Point(646, 28)
        Me.dtpPitFrom.Name = "dtpPitFrom"
        Me.dtpPitFrom.Size = New System.Drawing.Size(133, 19)
        Me.dtpPitFrom.TabIndex = 0
        Me.dtpPitFrom.Visible = False
        '
        'btnPitRetrieve
        '
        Me.btnPitRetrieve.Location = New System.Drawing.Point(9, 4)
        Me.btnPitRetrieve.Name = "btnPitRetrieve"
        Me.btnPitRetrieve.Size = New System.Drawing.Size(113, 32)
        Me.btnPitRetrieve.TabIndex = 9
        Me.btnPitRetrieve.Text = "再取得"
        Me.btnPitRetrieve.UseVisualStyleBackColor = True
        Me.btnPitRetrieve.Visible = False
        '
        'Lap
        '
        Me.Lap.Controls.Add(Me.SplitContainer2)
        Me.Lap.Location = New System.Drawing.Point(4, 23)
        Me.Lap.Name = "Lap"
        Me.Lap.Padding = New System.Windows.Forms.Padding(3)
        Me.Lap.Size = New System.Drawing.Size(1310, 916)
        Me.Lap.TabIndex = 1
        Me.Lap.Text = "ラップ"
        Me.Lap.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.dgvLapSession)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.dgvLapByHeat)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.dgvLapDetail)
        Me.SplitContainer2.Panel2MinSize = 50
        Me.SplitContainer2.Size = New System.Drawing.Size(1304, 910)
        Me.SplitContainer2.SplitterDistance = 19
        Me.SplitContainer2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "星取表"
        '
        'dgvLapSession
        '
        Me.dgvLapSession.AllowUserToAddRows = False
        Me.dgvLapSession.AllowUserToResizeColumns = False
        Me.dgvLapSession.AllowUserToResizeRows = False
        Me.dgvLapSession.Location = New System.Drawing.Point(0, 31)
        Me.dgvLapSession.Name = "dgvLapSession"
        Me.dgvLapSession.ReadOnly = True
        Me.dgvLapSession.RowHeadersVisible = False
        Me.dgvLapSession.Size = New System.Drawing.Size(92, 580)
        Me.dgvLapSession.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.comboLapClass)
        Me.Panel2.Location = New System.Drawing.Point(628, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(662, 249)
        Me.Panel2.TabIndex = 18
        '
        'comboLapClass
        '
        Me.comboLapClass.Location = New System.Drawing.Point(5, 16)
        Me.comboLapClass.Name = "comboLapClass"
        Me.comboLapClass.Size = New System.Drawing.Size(121, 20)
        Me.comboLapClass.TabIndex = 0
        '
        'dgvLapByHeat
        '
        Me.dgvLapByHeat.AllowUserToAddRows = False
        Me.dgvLapByHeat.AllowUserToResizeColumns = False
        Me.dgvLapByHeat.AllowUserToResizeRows = False
        Me.dgvLapByHeat.ColumnHeadersVisible = False
        Me.dgvLapByHeat.Location = New System.Drawing.Point(4, 0)
        Me.dgvLapByHeat.Name = "dgvLapByHeat"
        Me.dgvLapByHeat.ReadOnly = True
        Me.dgvLapByHeat.RowHeadersVisible = False
        Me.dgvLapByHeat.Size = New System.Drawing.Size(1270, 200)
        Me.dgvLapByHeat.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 220)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 12)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "ﾗｯﾌﾟ"
        '
        'dgvLapDetail
        '
        Me.dgvLapDetail.AllowUserToAddRows = False
        Me.dgvLapDetail.AllowUserToResizeColumns = False
        Me.dgvLapDetail.AllowUserToResizeRows = False
        Me.dgvLapDetail.Location = New System.Drawing.Point(4, 237)
        Me.dgvLapDetail.Name = "dgvLapDetail"
        Me.dgvLapDetail.ReadOnly = True
        Me.dgvLapDetail.RowHeadersVisible = False
        Me.dgvLapDetail.Size = New System.Drawing.Size(1286, 650)
        Me.dgvLapDetail.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(670, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(96, 29)
        Me.Button1.TabIndex = 26
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Pass
        '
        Me.Pass.Controls.Add(Me.SplitContainer3)
        Me.Pass.Location = New System.Drawing.Point(4, 23)
        Me.Pass.Name = "Pass"
        Me.Pass.Size = New System.Drawing.Size(1310, 916)
        Me.Pass.TabIndex = 4
        Me.Pass.Text = "パス"
        Me.Pass.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Button2)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.btnBackup)
        Me.SplitContainer3.Size = New System.Drawing.Size(1310, 916)
        Me.SplitContainer3.SplitterDistance = 439
        Me.SplitContainer3.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(109, 235)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(236, 41)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "パス"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnBackup
        '
        Me.btnBackup.Location = New System.Drawing.Point(141, 235)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(367, 44)
        Me.btnBackup.TabIndex = 9
        Me.btnBackup.Text = "データのBackupを作る"
        Me.btnBackup.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(64, 64)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'MainMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1318, 963)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainMenu"
        Me.Text = "ダッシュボード"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Pit.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvPitDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvPit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Lap.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.dgvLapSession, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgvLapByHeat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvLapDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pass.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Private WithEvents toolDashBoard As System.Windows.Forms.ToolStripButton
    Private WithEvents toolSettings As System.Windows.Forms.ToolStripButton
    Private WithEvents toolStripDropDownHelp As System.Windows.Forms.ToolStripDropDownButton
    Private WithEvents thisVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Pit As System.Windows.Forms.TabPage
    Friend WithEvents Lap As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Pass As System.Windows.Forms.TabPage
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpPitFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dgvPit As System.Windows.Forms.DataGridView
    Friend WithEvents btnPitRetrieve As System.Windows.Forms.Button
    Friend WithEvents label_max_speed As System.Windows.Forms.Label
    Friend WithEvents dgvLapByHeat As System.Windows.Forms.DataGridView
    Friend WithEvents text_max_speed As System.Windows.Forms.TextBox
    Friend WithEvents btnBackup As System.Windows.Forms.Button
    Friend WithEvents dtpPitTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvLapSession As System.Windows.Forms.DataGridView
    Friend WithEvents dgvLapDetail As System.Windows.Forms.DataGridView
    Friend WithEvents dgvPitDetail As System.Windows.Forms.DataGridView
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents comboLapClass As System.Windows.Forms.ComboBox
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer

End Class
