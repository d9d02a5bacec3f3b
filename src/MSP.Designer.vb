<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MSP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MSP))
        Me.OP1 = New System.Windows.Forms.RadioButton()
        Me.OP2 = New System.Windows.Forms.RadioButton()
        Me.TName = New System.Windows.Forms.TextBox()
        Me.CmdPick = New System.Windows.Forms.Button()
        Me.LbNm = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TChName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TEngName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TDesigner = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TMaterial = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TCompName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TDrawingNumber = New System.Windows.Forms.TextBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'OP1
        '
        Me.OP1.AutoSize = True
        Me.OP1.BackColor = System.Drawing.Color.Transparent
        Me.OP1.Checked = True
        Me.OP1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.OP1.ForeColor = System.Drawing.Color.Black
        Me.OP1.Location = New System.Drawing.Point(25, 12)
        Me.OP1.Name = "OP1"
        Me.OP1.Size = New System.Drawing.Size(155, 16)
        Me.OP1.TabIndex = 8
        Me.OP1.TabStop = True
        Me.OP1.Text = "为选定部件添加附加属性"
        Me.OP1.UseVisualStyleBackColor = False
        '
        'OP2
        '
        Me.OP2.AutoSize = True
        Me.OP2.BackColor = System.Drawing.Color.Transparent
        Me.OP2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.OP2.ForeColor = System.Drawing.Color.Black
        Me.OP2.Location = New System.Drawing.Point(203, 12)
        Me.OP2.Name = "OP2"
        Me.OP2.Size = New System.Drawing.Size(155, 16)
        Me.OP2.TabIndex = 8
        Me.OP2.TabStop = True
        Me.OP2.Text = "为所有部件添加附加属性"
        Me.OP2.UseVisualStyleBackColor = False
        Me.OP2.Visible = False
        '
        'TName
        '
        Me.TName.Location = New System.Drawing.Point(25, 55)
        Me.TName.Name = "TName"
        Me.TName.ReadOnly = True
        Me.TName.Size = New System.Drawing.Size(254, 21)
        Me.TName.TabIndex = 8
        Me.TName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CmdPick
        '
        Me.CmdPick.Location = New System.Drawing.Point(283, 54)
        Me.CmdPick.Name = "CmdPick"
        Me.CmdPick.Size = New System.Drawing.Size(75, 23)
        Me.CmdPick.TabIndex = 8
        Me.CmdPick.Text = "选择部件"
        Me.CmdPick.UseVisualStyleBackColor = True
        '
        'LbNm
        '
        Me.LbNm.AutoSize = True
        Me.LbNm.BackColor = System.Drawing.Color.Transparent
        Me.LbNm.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LbNm.ForeColor = System.Drawing.Color.Black
        Me.LbNm.Location = New System.Drawing.Point(23, 40)
        Me.LbNm.Name = "LbNm"
        Me.LbNm.Size = New System.Drawing.Size(59, 12)
        Me.LbNm.TabIndex = 4
        Me.LbNm.Text = "部件名称:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(21, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "中文名称："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TChName
        '
        Me.TChName.Location = New System.Drawing.Point(81, 82)
        Me.TChName.Name = "TChName"
        Me.TChName.Size = New System.Drawing.Size(108, 21)
        Me.TChName.TabIndex = 0
        Me.TChName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(200, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "英文名称："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TEngName
        '
        Me.TEngName.Location = New System.Drawing.Point(260, 82)
        Me.TEngName.Name = "TEngName"
        Me.TEngName.Size = New System.Drawing.Size(108, 21)
        Me.TEngName.TabIndex = 1
        Me.TEngName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(21, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "设计者："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TDesigner
        '
        Me.TDesigner.Location = New System.Drawing.Point(81, 109)
        Me.TDesigner.Name = "TDesigner"
        Me.TDesigner.Size = New System.Drawing.Size(108, 21)
        Me.TDesigner.TabIndex = 2
        Me.TDesigner.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(200, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "材  料："
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TMaterial
        '
        Me.TMaterial.Location = New System.Drawing.Point(260, 109)
        Me.TMaterial.Name = "TMaterial"
        Me.TMaterial.Size = New System.Drawing.Size(108, 21)
        Me.TMaterial.TabIndex = 3
        Me.TMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(21, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "单位名称："
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TCompName
        '
        Me.TCompName.Location = New System.Drawing.Point(81, 136)
        Me.TCompName.Name = "TCompName"
        Me.TCompName.Size = New System.Drawing.Size(108, 21)
        Me.TCompName.TabIndex = 4
        Me.TCompName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(200, 139)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 12)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "图样代号："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TDrawingNumber
        '
        Me.TDrawingNumber.Location = New System.Drawing.Point(260, 136)
        Me.TDrawingNumber.Name = "TDrawingNumber"
        Me.TDrawingNumber.Size = New System.Drawing.Size(108, 21)
        Me.TDrawingNumber.TabIndex = 5
        Me.TDrawingNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(283, 167)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(75, 23)
        Me.CmdSave.TabIndex = 6
        Me.CmdSave.Text = "保存信息"
        Me.CmdSave.UseVisualStyleBackColor = True
        '
        'MSP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = My.Resources.main__0_00_08_02_
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(384, 202)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.TDrawingNumber)
        Me.Controls.Add(Me.TMaterial)
        Me.Controls.Add(Me.TEngName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TCompName)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TDesigner)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TChName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LbNm)
        Me.Controls.Add(Me.CmdPick)
        Me.Controls.Add(Me.TName)
        Me.Controls.Add(Me.OP2)
        Me.Controls.Add(Me.OP1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "MSP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modify Additional Properties"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OP1 As RadioButton
    Friend WithEvents OP2 As RadioButton
    Friend WithEvents TName As TextBox
    Friend WithEvents CmdPick As Button
    Friend WithEvents LbNm As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TChName As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TEngName As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TDesigner As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TMaterial As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TCompName As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TDrawingNumber As TextBox
    Friend WithEvents CmdSave As Button
End Class
