<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EdtTbIfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EdtTbIfo))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TDesigner = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TDate = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TSheets = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TMaterial = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TDrawingNumber = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TCompName = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TDrawingName = New System.Windows.Forms.TextBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "设    计："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TDesigner
        '
        Me.TDesigner.Location = New System.Drawing.Point(90, 25)
        Me.TDesigner.Name = "TDesigner"
        Me.TDesigner.Size = New System.Drawing.Size(94, 21)
        Me.TDesigner.TabIndex = 0
        Me.TDesigner.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(196, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "日    期："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TDate
        '
        Me.TDate.Location = New System.Drawing.Point(274, 25)
        Me.TDate.Name = "TDate"
        Me.TDate.Size = New System.Drawing.Size(98, 21)
        Me.TDate.TabIndex = 1
        Me.TDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(12, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "张    数："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TSheets
        '
        Me.TSheets.Location = New System.Drawing.Point(90, 52)
        Me.TSheets.Name = "TSheets"
        Me.TSheets.Size = New System.Drawing.Size(94, 21)
        Me.TSheets.TabIndex = 2
        Me.TSheets.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(196, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "材料标记："
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TMaterial
        '
        Me.TMaterial.Location = New System.Drawing.Point(274, 52)
        Me.TMaterial.Name = "TMaterial"
        Me.TMaterial.Size = New System.Drawing.Size(98, 21)
        Me.TMaterial.TabIndex = 3
        Me.TMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(12, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "图样代号："
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TDrawingNumber
        '
        Me.TDrawingNumber.Location = New System.Drawing.Point(90, 79)
        Me.TDrawingNumber.Name = "TDrawingNumber"
        Me.TDrawingNumber.Size = New System.Drawing.Size(94, 21)
        Me.TDrawingNumber.TabIndex = 4
        Me.TDrawingNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(196, 82)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 12)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "单位名称："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TCompName
        '
        Me.TCompName.Location = New System.Drawing.Point(274, 79)
        Me.TCompName.Name = "TCompName"
        Me.TCompName.Size = New System.Drawing.Size(98, 21)
        Me.TCompName.TabIndex = 5
        Me.TCompName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(12, 109)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 12)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "图样名称："
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TDrawingName
        '
        Me.TDrawingName.Location = New System.Drawing.Point(90, 106)
        Me.TDrawingName.Multiline = True
        Me.TDrawingName.Name = "TDrawingName"
        Me.TDrawingName.Size = New System.Drawing.Size(282, 36)
        Me.TDrawingName.TabIndex = 6
        Me.TDrawingName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(297, 167)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(75, 23)
        Me.CmdSave.TabIndex = 7
        Me.CmdSave.Text = "保存信息"
        Me.CmdSave.UseVisualStyleBackColor = True
        '
        'EdtTbIfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = My.Resources.Resources.main__0_00_08_02_
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(384, 202)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.TDesigner)
        Me.Controls.Add(Me.TDate)
        Me.Controls.Add(Me.TSheets)
        Me.Controls.Add(Me.TMaterial)
        Me.Controls.Add(Me.TDrawingNumber)
        Me.Controls.Add(Me.TCompName)
        Me.Controls.Add(Me.TDrawingName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "EdtTbIfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Title Block"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TDesigner As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TDate As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TSheets As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TMaterial As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TDrawingNumber As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TCompName As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents TDrawingName As TextBox
    Friend WithEvents CmdSave As Button
End Class
