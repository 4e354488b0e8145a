<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Setting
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabPageSettingEvents = New System.Windows.Forms.TabPage
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.tSubMenuClassList = New System.Windows.Forms.ToolStripMenuItem
        Me.tSubMenuEvents = New System.Windows.Forms.ToolStripMenuItem
        Me.gridEvents = New System.Windows.Forms.DataGridView
        Me.dgvEventSession = New System.Windows.Forms.DataGridView
        Me.tabPageSettingDrivers = New System.Windows.Forms.TabPage
        Me.comboSugest = New System.Windows.Forms.ComboBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.gridDrivers = New System.Windows.Forms.DataGridView
        Me.DataGridSugest = New System.Windows.Forms.DataGridView
        Me.tabPageSettingComm = New System.Windows.Forms.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label114 = New System.Windows.Forms.Label
        Me.combo_AMB_IC_Model = New System.Windows.Forms.ComboBox
        Me.text_AMB_Loc = New System.Windows.Forms.TextBox
        Me.Label116 = New System.Windows.Forms.Label
        Me.text_AMB_ID = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.DataGridNewDriver = New System.Windows.Forms.DataGridView
        Me.MainMenu = New System.Windows.Forms.Panel
        Me.Button4 = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.tabPageSettingEvents.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.gridEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvEventSession, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageSettingDrivers.SuspendLayout()
        CType(Me.gridDrivers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridSugest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageSettingComm.SuspendLayout()
        CType(Me.DataGridNewDriver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabPageSettingEvents)
        Me.TabControl1.Controls.Add(Me.tabPageSettingDrivers)
        Me.TabControl1.Controls.Add(Me.tabPageSettingComm)
        Me.TabControl1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(3, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(593, 791)
        Me.TabControl1.TabIndex = 11
        '
        'tabPageSettingEvents
        '
        Me.tabPageSettingEvents.Controls.Add(Me.MenuStrip1)
        Me.tabPageSettingEvents.Controls.Add(Me.gridEvents)
        Me.tabPageSettingEvents.Controls.Add(Me.dgvEventSession)
        Me.tabPageSettingEvents.Location = New System.Drawing.Point(4, 35)
        Me.tabPageSettingEvents.Name = "tabPageSettingEvents"
        Me.tabPageSettingEvents.Size = New System.Drawing.Size(585, 752)
        Me.tabPageSettingEvents.TabIndex = 5
        Me.tabPageSettingEvents.Text = "イベント"
        Me.tabPageSettingEvents.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Meiryo", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tSubMenuClassList, Me.tSubMenuEvents})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(585, 26)
        Me.MenuStrip1.TabIndex = 9
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tSubMenuClassList
        '
        Me.tSubMenuClassList.Name = "tSubMenuClassList"
        Me.tSubMenuClassList.Size = New System.Drawing.Size(75, 22)
        Me.tSubMenuClassList.Text = "Class List"
        '
        'tSubMenuEvents
        '
        Me.tSubMenuEvents.Name = "tSubMenuEvents"
        Me.tSubMenuEvents.Size = New System.Drawing.Size(74, 22)
        Me.tSubMenuEvents.Text = "New Event"
        '
        'gridEvents
        '
        Me.gridEvents.Location = New System.Drawing.Point(0, 29)
        Me.gridEvents.Name = "gridEvents"
        Me.gridEvents.Size = New System.Drawing.Size(581, 200)
        Me.gridEvents.TabIndex = 6
        '
        'dgvEventSession
        '
        Me.dgvEventSession.AllowUserToAddRows = False
        Me.dgvEventSession.AllowUserToResizeColumns = False
        Me.dgvEventSession.AllowUserToResizeRows = False
        Me.dgvEventSession.ColumnHeadersVisible = False
        Me.dgvEventSession.Location = New System.Drawing.Point(0, 235)
        Me.dgvEventSession.Name = "dgvEventSession"
        Me.dgvEventSession.ReadOnly = True
        Me.dgvEventSession.RowHeadersVisible = False
        Me.dgvEventSession.Size = New System.Drawing.Size(581, 228)
        Me.dgvEventSession.TabIndex = 7
        '
        'tabPageSettingDrivers
        '
        Me.tabPageSettingDrivers.Controls.Add(Me.comboSugest)
        Me.tabPageSettingDrivers.Controls.Add(Me.Label29)
        Me.tabPageSettingDrivers.Controls.Add(Me.gridDrivers)
        Me.tabPageSettingDrivers.Controls.Add(Me.DataGridSugest)
        Me.tabPageSettingDrivers.Location = New System.Drawing.Point(4, 35)
        Me.tabPageSettingDrivers.Name = "tabPageSettingDrivers"
        Me.tabPageSettingDrivers.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPageSettingDrivers.Size = New System.Drawing.Size(585, 752)
        Me.tabPageSettingDrivers.TabIndex = 2
        Me.tabPageSettingDrivers.Text = "選手情報"
        Me.tabPageSettingDrivers.UseVisualStyleBackColor = True
        '
        'comboSugest
        '
        Me.comboSugest.FormattingEnabled = True
        Me.comboSugest.Location = New System.Drawing.Point(104, 26)
        Me.comboSugest.Name = "comboSugest"
        Me.comboSugest.Size = New System.Drawing.Size(158, 26)
        Me.comboSugest.TabIndex = 9
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label29.Location = New System.Drawing.Point(11, 36)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(87, 14)
        Me.Label29.TabIndex = 8
        Me.Label29.Text = "表示ソート順:"
        '
        'gridDrivers
        '
        Me.gridDrivers.BackgroundColor = System.Drawing.SystemColors.Window
        Me.gridDrivers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridDrivers.Location = New System.Drawing.Point(3, 381)
        Me.gridDrivers.Name = "gridDrivers"
        Me.gridDrivers.Size = New System.Drawing.Size(530, 371)
        Me.gridDrivers.TabIndex = 3
        '
        'DataGridSugest
        '
        Me.DataGridSugest.AllowUserToAddRows = False
        Me.DataGridSugest.AllowUserToDeleteRows = False
        Me.DataGridSugest.AllowUserToResizeColumns = False
        Me.DataGridSugest.AllowUserToResizeRows = False
        Me.DataGridSugest.ColumnHeadersVisible = False
        Me.DataGridSugest.Location = New System.Drawing.Point(3, 88)
        Me.DataGridSugest.Name = "DataGridSugest"
        Me.DataGridSugest.ReadOnly = True
        Me.DataGridSugest.RowHeadersVisible = False
        Me.DataGridSugest.Size = New System.Drawing.Size(566, 638)
        Me.DataGridSugest.TabIndex = 2
        '
        'tabPageSettingComm
        '
        Me.tabPageSettingComm.Controls.Add(Me.Label3)
        Me.tabPageSettingComm.Controls.Add(Me.Label114)
        Me.tabPageSettingComm.Controls.Add(Me.combo_AMB_IC_Model)
        Me.tabPageSettingComm.Controls.Add(Me.text_AMB_Loc)
        Me.tabPageSettingComm.Controls.Add(Me.Label116)
        Me.tabPageSettingComm.Controls.Add(Me.text_AMB_ID)
        Me.tabPageSettingComm.Controls.Add(Me.Label24)
        Me.tabPageSettingComm.Location = New System.Drawing.Point(4, 35)
        Me.tabPageSettingComm.Name = "tabPageSettingComm"
        Me.tabPageSettingComm.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPageSettingComm.Size = New System.Drawing.Size(585, 752)
        Me.tabPageSettingComm.TabIndex = 0
        Me.tabPageSettingComm.Text = "通信"
        Me.tabPageSettingComm.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(18, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 16)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "AMB(IC搭載車両)"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("MS UI Gothic", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label114.Location = New System.Drawing.Point(47, 135)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(61, 13)
        Me.Label114.TabIndex = 42
        Me.Label114.Text = "IC Model:"
        '
        'combo_AMB_IC_Model
        '
        Me.combo_AMB_IC_Model.Font = New System.Drawing.Font("MS UI Gothic", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.combo_AMB_IC_Model.FormattingEnabled = True
        Me.combo_AMB_IC_Model.Location = New System.Drawing.Point(114, 132)
        Me.combo_AMB_IC_Model.Name = "combo_AMB_IC_Model"
        Me.combo_AMB_IC_Model.Size = New System.Drawing.Size(260, 18)
        Me.combo_AMB_IC_Model.TabIndex = 41
        '
        'text_AMB_Loc
        '
        Me.text_AMB_Loc.Font = New System.Drawing.Font("MS UI Gothic", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.text_AMB_Loc.Location = New System.Drawing.Point(114, 90)
        Me.text_AMB_Loc.Name = "text_AMB_Loc"
        Me.text_AMB_Loc.Size = New System.Drawing.Size(260, 20)
        Me.text_AMB_Loc.TabIndex = 37
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Font = New System.Drawing.Font("MS UI Gothic", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label116.Location = New System.Drawing.Point(58, 92)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(50, 13)
        Me.Label116.TabIndex = 36
        Me.Label116.Text = "Hex Loc:"
        '
        'text_AMB_ID
        '
        Me.text_AMB_ID.Font = New System.Drawing.Font("MS UI Gothic", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.text_AMB_ID.Location = New System.Drawing.Point(80, 38)
        Me.text_AMB_ID.Name = "text_AMB_ID"
        Me.text_AMB_ID.Size = New System.Drawing.Size(294, 20)
        Me.text_AMB_ID.TabIndex = 35
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("MS UI Gothic", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(44, 40)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(35, 13)
        Me.Label24.TabIndex = 38
        Me.Label24.Text = "ID No:"
        '
        'FolderBrowserDialog1
        '
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'DataGridNewDriver
        '
        Me.DataGridNewDriver.AllowUserToAddRows = False
        Me.DataGridNewDriver.AllowUserToDeleteRows = False
        Me.DataGridNewDriver.AllowUserToResizeColumns = False
        Me.DataGridNewDriver.AllowUserToResizeRows = False
        Me.DataGridNewDriver.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridNewDriver.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridNewDriver.Location = New System.Drawing.Point(603, 48)
        Me.DataGridNewDriver.Name = "DataGridNewDriver"
        Me.DataGridNewDriver.Size = New System.Drawing.Size(530, 670)
        Me.DataGridNewDriver.TabIndex = 1
        '
        'MainMenu
        '
        Me.MainMenu.BackColor = System.Drawing.Color.White
        Me.MainMenu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MainMenu.Location = New System.Drawing.Point(867, 460)
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Size = New System.Drawing.Size(1, 1)
        Me.MainMenu.TabIndex = 13
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(602, 7)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(130, 34)
        Me.Button4.TabIndex = 14
        Me.Button4.Text = "Sugest新規登録"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Setting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1132, 723)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.MainMenu)
        Me.Controls.Add(Me.DataGridNewDriver)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "Setting"
        Me.Text = " "
        Me.TabControl1.ResumeLayout(False)
        Me.tabPageSettingEvents.ResumeLayout(False)
        Me.tabPageSettingEvents.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.gridEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvEventSession, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageSettingDrivers.ResumeLayout(False)
        Me.tabPageSettingDrivers.PerformLayout()
        CType(Me.gridDrivers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridSugest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageSettingComm.ResumeLayout(False)
        Me.tabPageSettingComm.PerformLayout()
        CType(Me.DataGridNewDriver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents TabControl1 As System.Windows.Forms.TabControl
    Private WithEvents tabPageSettingEvents As System.Windows.Forms.TabPage
    Private WithEvents gridEvents As System.Windows.Forms.DataGridView
    Private WithEvents dgvEventSession As System.Windows.Forms.DataGridView
    Private WithEvents tabPageSettingDrivers As System.Windows.Forms.TabPage
    Private WithEvents gridDrivers As System.Windows.Forms.DataGridView
    Private WithEvents DataGridSugest As System.Windows.Forms.DataGridView
    Private WithEvents tabPageSettingComm As System.Windows.Forms.TabPage
    Private WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Private WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Private WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Private WithEvents tSubMenuClassList As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tSubMenuEvents As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Label114 As System.Windows.Forms.Label
    Private WithEvents combo_AMB_IC_Model As System.Windows.Forms.ComboBox
    Private WithEvents text_AMB_Loc As System.Windows.Forms.TextBox
    Private WithEvents Label116 As System.Windows.Forms.Label
    Private WithEvents text_AMB_ID As System.Windows.Forms.TextBox
    Private WithEvents Label24 As System.Windows.Forms.Label
    Private WithEvents DataGridNewDriver As System.Windows.Forms.DataGridView
    Private WithEvents MainMenu As System.Windows.Forms.Panel
    Private WithEvents Button4 As System.Windows.Forms.Button
    Private WithEvents comboSugest As System.Windows.Forms.ComboBox
    Private WithEvents Label29 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
End Class
