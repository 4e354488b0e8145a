<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogEventDriverSuggest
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

    'windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.DataGridViewDriverList = New System.Windows.Forms.DataGridView()
        Me.ColumnID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.driverName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.driverSub = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.team = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.DataGridViewDriverList, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(298, 253)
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
        Me.Cancel_Button.Text = "Cancel"
        '
        'DataGridViewDriverList
        '
        Me.DataGridViewDriverList.AllowUserToAddRows = False
        Me.DataGridViewDriverList.AllowUserToDeleteRows = False
        Me.DataGridViewDriverList.AllowUserToResizeColumns = False
        Me.DataGridViewDriverList.AllowUserToResizeRows = False
        Me.DataGridViewDriverList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewDriverList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnID, Me.tpNo, Me.driverName, Me.driverSub, Me.team})
        Me.DataGridViewDriverList.Location = New System.Drawing.Point(12, 12)
        Me.DataGridViewDriverList.MultiSelect = False
        Me.DataGridViewDriverList.Name = "DataGridViewDriverList"
        Me.DataGridViewDriverList.ReadOnly = True
        Me.DataGridViewDriverList.RowHeadersVisible = False
        Me.DataGridViewDriverList.RowTemplate.Height = 21
        Me.DataGridViewDriverList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewDriverList.Size = New System.Drawing.Size(431, 221)
        Me.DataGridViewDriverList.TabIndex = 2
        '
        'ColumnID
        '
        Me.ColumnID.HeaderText = "ColumnID"
        Me.ColumnID.Name = "ColumnID"
        Me.ColumnID.ReadOnly = True
        Me.ColumnID.Visible = False
        Me.ColumnID.Width = 20
        '
        'tpNo
        '
        Me.tpNo.HeaderText = "TP#"
        Me.tpNo.Name = "tpNo"
        Me.tpNo.ReadOnly = True
        '
        'driverName
        '
        Me.driverName.HeaderText = "Driver Name"
        Me.driverName.Name = "driverName"
        Me.driverName.ReadOnly = True
        '
        'driverSub
        '
        Me.driverSub.HeaderText = "Name Sub"
        Me.driverSub.Name = "driverSub"
        Me.driverSub.ReadOnly = True
        '
        'team
        '
        Me.team.HeaderText = "Team"
        Me.team.Name = "team"
        Me.team.ReadOnly = True
        '
        'DialogEventDriverSuggest
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(456, 291)
        Me.Controls.Add(Me.DataGridViewDriverList)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogEventDriverSuggest"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DialogEventDriverSuggest"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.DataGridViewDriverList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents DataGridViewDriverList As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tpNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents driverName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents driverSub As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents team As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
