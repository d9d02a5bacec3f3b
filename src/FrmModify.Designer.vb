<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmModify
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmModify))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FindText = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RepText = New System.Windows.Forms.TextBox()
        Me.CmdReplace = New System.Windows.Forms.Button()
        Me.CkIns = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(18, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "查找字段："
        '
        'FindText
        '
        Me.FindText.Location = New System.Drawing.Point(20, 54)
        Me.FindText.Name = "FindText"
        Me.FindText.Size = New System.Drawing.Size(150, 21)
        Me.FindText.TabIndex = 0
        Me.FindText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(207, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "替换为："
        '
        'RepText
        '
        Me.RepText.Location = New System.Drawing.Point(209, 54)
        Me.RepText.Name = "RepText"
        Me.RepText.Size = New System.Drawing.Size(150, 21)
        Me.RepText.TabIndex = 1
        Me.RepText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CmdReplace
        '
        Me.CmdReplace.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CmdReplace.Location = New System.Drawing.Point(242, 142)
        Me.CmdReplace.Name = "CmdReplace"
        Me.CmdReplace.Size = New System.Drawing.Size(117, 26)
        Me.CmdReplace.TabIndex = 2
        Me.CmdReplace.Text = "全部替换"
        Me.CmdReplace.UseVisualStyleBackColor = False
        '
        'CkIns
        '
        Me.CkIns.AutoSize = True
        Me.CkIns.BackColor = System.Drawing.Color.Transparent
        Me.CkIns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CkIns.Checked = True
        Me.CkIns.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkIns.Location = New System.Drawing.Point(209, 102)
        Me.CkIns.Name = "CkIns"
        Me.CkIns.Size = New System.Drawing.Size(150, 16)
        Me.CkIns.TabIndex = 4
        Me.CkIns.Text = "同时更改Instance name"
        Me.CkIns.UseVisualStyleBackColor = False
        '
        'FrmModify
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BackgroundImage = My.Resources.Resources.main__0_00_08_02_
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(384, 202)
        Me.Controls.Add(Me.CkIns)
        Me.Controls.Add(Me.CmdReplace)
        Me.Controls.Add(Me.RepText)
        Me.Controls.Add(Me.FindText)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmModify"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Name Modify"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FindText As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RepText As System.Windows.Forms.TextBox
    Friend WithEvents CmdReplace As System.Windows.Forms.Button
    Friend WithEvents CmdSaveAll As System.Windows.Forms.Button
    Friend WithEvents CkIns As System.Windows.Forms.CheckBox
End Class
