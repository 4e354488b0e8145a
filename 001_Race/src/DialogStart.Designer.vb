<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogStart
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.DataGridViewStartOrder = New System.Windows.Forms.DataGridView()
        Me.LabelRound = New System.Windows.Forms.Label()
        Me.LabelClass = New System.Windows.Forms.Label()
        Me.LabelHeat = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButtonLastRound = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCarNo = New System.Windows.Forms.RadioButton()
        Me.TimerCheckTpNo = New System.Windows.Forms.Timer(Me.components)
        Me.TextBoxRaceNum = New System.Windows.Forms.TextBox()
        Me.TimerOpenTimeCountUp = New System.Windows.Forms.Timer(Me.components)
        Me.TextBoxOpenTimeCountUp = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.DataGridViewStartOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(626, 414)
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
        Me.OK_Button.Text = "Start (S)"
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
        'DataGridViewStartOrder
        '
        Me.DataGridViewStartOrder.AllowUserToAddRows = False
        Me.DataGridViewStartOrder.AllowUserToDeleteRows = False
        Me.DataGridViewStartOrder.AllowUserToResizeColumns = False
        Me.DataGridViewStartOrder.AllowUserToResizeRows = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DataGridViewStartOrder.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewStartOrder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewStartOrder.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Meiryo", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewStartOrder.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewStartOrder.Location = New System.Drawing.Point(12, 96)
        Me.DataGridViewStartOrder.MultiSelect = False
        Me.DataGridViewStartOrder.Name = "DataGridViewStartOrder"
        Me.DataGridViewStartOrder.ReadOnly = True
        Me.DataGridViewStartOrder.RowHeadersWidth = 20
        Me.DataGridViewStartOrder.RowTemplate.Height = 27
        Me.DataGridViewStartOrder.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewStartOrder.Size = New System.Drawing.Size(757, 302)
        Me.DataGridViewStartOrder.TabIndex = 10
        '
        'LabelRound
        '
        Me.LabelRound.AutoSize = True
        Me.LabelRound.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelRound.Location = New System.Drawing.Point(306, 12)
        Me.LabelRound.Name = "LabelRound"
        Me.LabelRound.Size = New System.Drawing.Size(84, 19)
        Me.LabelRound.TabIndex = 11
        Me.LabelRound.Text = "Round X"
        '
        'LabelClass
        '
        Me.LabelClass.AutoSize = True
        Me.LabelClass.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelClass.Location = New System.Drawing.Point(306, 36)
        Me.LabelClass.Name = "LabelClass"
        Me.LabelClass.Size = New System.Drawing.Size(58, 19)
        Me.LabelClass.TabIndex = 12
        Me.LabelClass.Text = "Class"
        '
        'LabelHeat
        '
        Me.LabelHeat.AutoSize = True
        Me.LabelHeat.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelHeat.Location = New System.Drawing.Point(306, 62)
        Me.LabelHeat.Name = "LabelHeat"
        Me.LabelHeat.Size = New System.Drawing.Size(51, 19)
        Me.LabelHeat.TabIndex = 13
        Me.LabelHeat.Text = "Heat"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.RadioButtonLastRound)
        Me.GroupBox1.Controls.Add(Me.RadioButtonCarNo)
        Me.GroupBox1.Location = New System.Drawing.Point(661, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(106, 70)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Start Order"
        '
        'RadioButtonLastRound
        '
        Me.RadioButtonLastRound.AutoSize = True
        Me.RadioButtonLastRound.Location = New System.Drawing.Point(18, 40)
        Me.RadioButtonLastRound.Name = "RadioButtonLastRound"
        Me.RadioButtonLastRound.Size = New System.Drawing.Size(81, 16)
        Me.RadioButtonLastRound.TabIndex = 1
        Me.RadioButtonLastRound.TabStop = True
        Me.RadioButtonLastRound.Text = "Last Round"
        Me.RadioButtonLastRound.UseVisualStyleBackColor = True
        '
        'RadioButtonCarNo
        '
        Me.RadioButtonCarNo.AutoSize = True
        Me.RadioButtonCarNo.Location = New System.Drawing.Point(18, 18)
        Me.RadioButtonCarNo.Name = "RadioButtonCarNo"
        Me.RadioButtonCarNo.Size = New System.Drawing.Size(59, 16)
        Me.RadioButtonCarNo.TabIndex = 0
        Me.RadioButtonCarNo.TabStop = True
        Me.RadioButtonCarNo.Text = "Car No"
        Me.RadioButtonCarNo.UseVisualStyleBackColor = True
        '
        'TimerCheckTpNo
        '
        Me.TimerCheckTpNo.Interval = 500
        '
        'TextBoxRaceNum
        '
        Me.TextBoxRaceNum.Font = New System.Drawing.Font("MS UI Gothic", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxRaceNum.Location = New System.Drawing.Point(12, 12)
        Me.TextBoxRaceNum.Name = "TextBoxRaceNum"
        Me.TextBoxRaceNum.ReadOnly = True
        Me.TextBoxRaceNum.Size = New System.Drawing.Size(288, 71)
        Me.TextBoxRaceNum.TabIndex = 65
        Me.TextBoxRaceNum.Text = "Race 1"
        Me.TextBoxRaceNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TimerOpenTimeCountUp
        '
        Me.TimerOpenTimeCountUp.Interval = 500
        '
        'TextBoxOpenTimeCountUp
        '
        Me.TextBoxOpenTimeCountUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxOpenTimeCountUp.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxOpenTimeCountUp.Location = New System.Drawing.Point(16, 417)
        Me.TextBoxOpenTimeCountUp.Name = "TextBoxOpenTimeCountUp"
        Me.TextBoxOpenTimeCountUp.ReadOnly = True
        Me.TextBoxOpenTimeCountUp.Size = New System.Drawing.Size(81, 26)
        Me.TextBoxOpenTimeCountUp.TabIndex = 66
        Me.TextBoxOpenTimeCountUp.Text = "00:00"
        Me.TextBoxOpenTimeCountUp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 401)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 12)
        Me.Label1.TabIndex = 67
        Me.Label1.Text = "Practice Time"
        '
        'DialogStart
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(784, 452)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxOpenTimeCountUp)
        Me.Controls.Add(Me.TextBoxRaceNum)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LabelHeat)
        Me.Controls.Add(Me.LabelClass)
        Me.Controls.Add(Me.LabelRound)
        Me.Controls.Add(Me.DataGridViewStartOrder)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogStart"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DialogStart"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.DataGridViewStartOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents DataGridViewStartOrder As System.Windows.Forms.DataGridView
    Friend WithEvents LabelRound As System.Windows.Forms.Label
    Friend WithEvents LabelClass As System.Windows.Forms.Label
    Friend WithEvents LabelHeat As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonLastRound As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCarNo As System.Windows.Forms.RadioButton
    Friend WithEvents TimerCheckTpNo As System.Windows.Forms.Timer
    Friend WithEvents TextBoxRaceNum As System.Windows.Forms.TextBox
    Friend WithEvents TimerOpenTimeCountUp As System.Windows.Forms.Timer
    Friend WithEvents TextBoxOpenTimeCountUp As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
