<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogEvent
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboBoxEventDates = New System.Windows.Forms.ComboBox()
        Me.ComboBoxCPRaceCount = New System.Windows.Forms.ComboBox()
        Me.ComboBoxFinalRaceCount = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBoxQFRaceCount = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxEventName = New System.Windows.Forms.TextBox()
        Me.DateTimePickerFirstDay = New System.Windows.Forms.DateTimePicker()
        Me.TableLayoutPanel1.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(173, 184)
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
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 12)
        Me.Label12.TabIndex = 75
        Me.Label12.Text = "Event Date"
        '
        'ComboBoxEventDates
        '
        Me.ComboBoxEventDates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEventDates.FormattingEnabled = True
        Me.ComboBoxEventDates.Items.AddRange(New Object() {"1 Day", "2 Days", "3 Days"})
        Me.ComboBoxEventDates.Location = New System.Drawing.Point(176, 59)
        Me.ComboBoxEventDates.Name = "ComboBoxEventDates"
        Me.ComboBoxEventDates.Size = New System.Drawing.Size(68, 20)
        Me.ComboBoxEventDates.TabIndex = 74
        '
        'ComboBoxCPRaceCount
        '
        Me.ComboBoxCPRaceCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCPRaceCount.FormattingEnabled = True
        Me.ComboBoxCPRaceCount.Items.AddRange(New Object() {"0", "1", "2", "3"})
        Me.ComboBoxCPRaceCount.Location = New System.Drawing.Point(14, 99)
        Me.ComboBoxCPRaceCount.Name = "ComboBoxCPRaceCount"
        Me.ComboBoxCPRaceCount.Size = New System.Drawing.Size(68, 20)
        Me.ComboBoxCPRaceCount.TabIndex = 3
        '
        'ComboBoxFinalRaceCount
        '
        Me.ComboBoxFinalRaceCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFinalRaceCount.FormattingEnabled = True
        Me.ComboBoxFinalRaceCount.Items.AddRange(New Object() {"1", "2", "3"})
        Me.ComboBoxFinalRaceCount.Location = New System.Drawing.Point(14, 175)
        Me.ComboBoxFinalRaceCount.Name = "ComboBoxFinalRaceCount"
        Me.ComboBoxFinalRaceCount.Size = New System.Drawing.Size(68, 20)
        Me.ComboBoxFinalRaceCount.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 122)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.TabIndex = 71
        Me.Label3.Text = "Number of QF"
        '
        'ComboBoxQFRaceCount
        '
        Me.ComboBoxQFRaceCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxQFRaceCount.FormattingEnabled = True
        Me.ComboBoxQFRaceCount.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ComboBoxQFRaceCount.Location = New System.Drawing.Point(14, 137)
        Me.ComboBoxQFRaceCount.Name = "ComboBoxQFRaceCount"
        Me.ComboBoxQFRaceCount.Size = New System.Drawing.Size(68, 20)
        Me.ComboBoxQFRaceCount.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 69
        Me.Label2.Text = "Number of CP"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 12)
        Me.Label4.TabIndex = 72
        Me.Label4.Text = "Number of Final"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 12)
        Me.Label1.TabIndex = 66
        Me.Label1.Text = "Event Name"
        '
        'TextBoxEventName
        '
        Me.TextBoxEventName.Location = New System.Drawing.Point(12, 24)
        Me.TextBoxEventName.Name = "TextBoxEventName"
        Me.TextBoxEventName.Size = New System.Drawing.Size(274, 19)
        Me.TextBoxEventName.TabIndex = 0
        '
        'DateTimePickerFirstDay
        '
        Me.DateTimePickerFirstDay.Location = New System.Drawing.Point(14, 60)
        Me.DateTimePickerFirstDay.Name = "DateTimePickerFirstDay"
        Me.DateTimePickerFirstDay.Size = New System.Drawing.Size(144, 19)
        Me.DateTimePickerFirstDay.TabIndex = 1
        '
        'DialogEvent
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(331, 222)
        Me.Controls.Add(Me.DateTimePickerFirstDay)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ComboBoxEventDates)
        Me.Controls.Add(Me.ComboBoxCPRaceCount)
        Me.Controls.Add(Me.ComboBoxFinalRaceCount)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBoxQFRaceCount)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxEventName)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogEvent"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DialogEvent"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxEventDates As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxCPRaceCount As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFinalRaceCount As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxQFRaceCount As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxEventName As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePickerFirstDay As System.Windows.Forms.DateTimePicker
End Class
