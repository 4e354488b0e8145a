<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormConfig))
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxTrackName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxMinLap = New System.Windows.Forms.TextBox()
        Me.TextBoxMaxLap = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabControlConfig = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NumericUpDownStartCallGap = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ComboBoxComPort = New System.Windows.Forms.ComboBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ComboBoxSoundRaceStart = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBoxTimeReadLanguage = New System.Windows.Forms.ComboBox()
        Me.TabPageData = New System.Windows.Forms.TabPage()
        Me.TabPageSecurity = New System.Windows.Forms.TabPage()
        Me.GroupBoxNeedPasswd = New System.Windows.Forms.GroupBox()
        Me.CheckBoxApplicationShutdown = New System.Windows.Forms.CheckBox()
        Me.OpenFileDialogTPImport = New System.Windows.Forms.OpenFileDialog()
        Me.TabControlConfig.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.NumericUpDownStartCallGap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPageSecurity.SuspendLayout()
        Me.GroupBoxNeedPasswd.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOK
        '
        resources.ApplyResources(Me.ButtonOK, "ButtonOK")
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TextBoxTrackName
        '
        resources.ApplyResources(Me.TextBoxTrackName, "TextBoxTrackName")
        Me.TextBoxTrackName.Name = "TextBoxTrackName"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TextBoxMinLap
        '
        resources.ApplyResources(Me.TextBoxMinLap, "TextBoxMinLap")
        Me.TextBoxMinLap.Name = "TextBoxMinLap"
        '
        'TextBoxMaxLap
        '
        resources.ApplyResources(Me.TextBoxMaxLap, "TextBoxMaxLap")
        Me.TextBoxMaxLap.Name = "TextBoxMaxLap"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'TabControlConfig
        '
        resources.ApplyResources(Me.TabControlConfig, "TabControlConfig")
        Me.TabControlConfig.Controls.Add(Me.TabPage1)
        Me.TabControlConfig.Controls.Add(Me.TabPage2)
        Me.TabControlConfig.Controls.Add(Me.TabPageData)
        Me.TabControlConfig.Controls.Add(Me.TabPageSecurity)
        Me.TabControlConfig.Name = "TabControlConfig"
        Me.TabControlConfig.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.NumericUpDownStartCallGap)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.ComboBoxComPort)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.TextBoxTrackName)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TextBoxMaxLap)
        Me.TabPage1.Controls.Add(Me.TextBoxMinLap)
        Me.TabPage1.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'NumericUpDownStartCallGap
        '
        Me.NumericUpDownStartCallGap.DecimalPlaces = 1
        Me.NumericUpDownStartCallGap.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        resources.ApplyResources(Me.NumericUpDownStartCallGap, "NumericUpDownStartCallGap")
        Me.NumericUpDownStartCallGap.Maximum = New Decimal(New Integer() {30, 0, 0, 65536})
        Me.NumericUpDownStartCallGap.Minimum = New Decimal(New Integer() {10, 0, 0, 65536})
        Me.NumericUpDownStartCallGap.Name = "NumericUpDownStartCallGap"
        Me.NumericUpDownStartCallGap.Value = New Decimal(New Integer() {14, 0, 0, 65536})
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'ComboBoxComPort
        '
        Me.ComboBoxComPort.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBoxComPort, "ComboBoxComPort")
        Me.ComboBoxComPort.Name = "ComboBoxComPort"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ComboBoxSoundRaceStart)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.ComboBoxTimeReadLanguage)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ComboBoxSoundRaceStart
        '
        Me.ComboBoxSoundRaceStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSoundRaceStart.FormattingEnabled = True
        Me.ComboBoxSoundRaceStart.Items.AddRange(New Object() {resources.GetString("ComboBoxSoundRaceStart.Items"), resources.GetString("ComboBoxSoundRaceStart.Items1"), resources.GetString("ComboBoxSoundRaceStart.Items2")})
        resources.ApplyResources(Me.ComboBoxSoundRaceStart, "ComboBoxSoundRaceStart")
        Me.ComboBoxSoundRaceStart.Name = "ComboBoxSoundRaceStart"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'ComboBoxTimeReadLanguage
        '
        Me.ComboBoxTimeReadLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTimeReadLanguage.FormattingEnabled = True
        Me.ComboBoxTimeReadLanguage.Items.AddRange(New Object() {resources.GetString("ComboBoxTimeReadLanguage.Items"), resources.GetString("ComboBoxTimeReadLanguage.Items1")})
        resources.ApplyResources(Me.ComboBoxTimeReadLanguage, "ComboBoxTimeReadLanguage")
        Me.ComboBoxTimeReadLanguage.Name = "ComboBoxTimeReadLanguage"
        '
        'TabPageData
        '
        resources.ApplyResources(Me.TabPageData, "TabPageData")
        Me.TabPageData.Name = "TabPageData"
        Me.TabPageData.UseVisualStyleBackColor = True
        '
        'TabPageSecurity
        '
        Me.TabPageSecurity.Controls.Add(Me.GroupBoxNeedPasswd)
        resources.ApplyResources(Me.TabPageSecurity, "TabPageSecurity")
        Me.TabPageSecurity.Name = "TabPageSecurity"
        Me.TabPageSecurity.UseVisualStyleBackColor = True
        '
        'GroupBoxNeedPasswd
        '
        Me.GroupBoxNeedPasswd.Controls.Add(Me.CheckBoxApplicationShutdown)
        resources.ApplyResources(Me.GroupBoxNeedPasswd, "GroupBoxNeedPasswd")
        Me.GroupBoxNeedPasswd.Name = "GroupBoxNeedPasswd"
        Me.GroupBoxNeedPasswd.TabStop = False
        '
        'CheckBoxApplicationShutdown
        '
        resources.ApplyResources(Me.CheckBoxApplicationShutdown, "CheckBoxApplicationShutdown")
        Me.CheckBoxApplicationShutdown.Name = "CheckBoxApplicationShutdown"
        Me.CheckBoxApplicationShutdown.UseVisualStyleBackColor = True
        '
        'OpenFileDialogTPImport
        '
        Me.OpenFileDialogTPImport.FileName = "TPData.txt"
        '
        'FormConfig
        '
        Me.AcceptButton = Me.ButtonOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.Controls.Add(Me.TabControlConfig)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormConfig"
        Me.TabControlConfig.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.NumericUpDownStartCallGap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPageSecurity.ResumeLayout(False)
        Me.GroupBoxNeedPasswd.ResumeLayout(False)
        Me.GroupBoxNeedPasswd.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTrackName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxMinLap As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxMaxLap As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabControlConfig As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBoxComPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TabPageData As System.Windows.Forms.TabPage
    Friend WithEvents OpenFileDialogTPImport As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabPageSecurity As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxNeedPasswd As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxApplicationShutdown As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxTimeReadLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents NumericUpDownStartCallGap As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSoundRaceStart As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
