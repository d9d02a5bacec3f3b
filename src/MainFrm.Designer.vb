<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainFrm))
        Me.ASSMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateANewASMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.创建子总成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.创建子零件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModifyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.批量修改名称ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.批量重命名ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.添加后缀名ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.保存总成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.添加3DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.导出BOMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.零件工具ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除空几何体ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.零件转总成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllpartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.图纸工具ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.创建标题栏ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.编辑标题栏信息ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.编辑明细栏ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除图框ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除明细栏ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.百格线工具ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.帮助ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.关于ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdWrite = New System.Windows.Forms.Button()
        Me.SFD1 = New System.Windows.Forms.SaveFileDialog()
        Me.CmdSynBOM = New System.Windows.Forms.Button()
        Me.PrgB = New System.Windows.Forms.ProgressBar()
        Me.PrgL = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ASSMToolStripMenuItem
        '
        Me.ASSMToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateANewASMToolStripMenuItem, Me.创建子总成ToolStripMenuItem, Me.创建子零件ToolStripMenuItem})
        Me.ASSMToolStripMenuItem.Name = "ASSMToolStripMenuItem"
        Me.ASSMToolStripMenuItem.Size = New System.Drawing.Size(44, 21)
        Me.ASSMToolStripMenuItem.Text = "创建"
        '
        'CreateANewASMToolStripMenuItem
        '
        Me.CreateANewASMToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.Button_New_32px_567548_easyicon_net
        Me.CreateANewASMToolStripMenuItem.Name = "CreateANewASMToolStripMenuItem"
        Me.CreateANewASMToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.CreateANewASMToolStripMenuItem.Text = "创建新总成"
        '
        '创建子总成ToolStripMenuItem
        '
        Me.创建子总成ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.aim_gear_256px_1110495_easyicon_net
        Me.创建子总成ToolStripMenuItem.Name = "创建子总成ToolStripMenuItem"
        Me.创建子总成ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.创建子总成ToolStripMenuItem.Text = "创建子总成"
        '
        '创建子零件ToolStripMenuItem
        '
        Me.创建子零件ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.gear_preferences_128px_11038_easyicon_net
        Me.创建子零件ToolStripMenuItem.Name = "创建子零件ToolStripMenuItem"
        Me.创建子零件ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.创建子零件ToolStripMenuItem.Text = "创建子零件"
        '
        'ModifyToolStripMenuItem
        '
        Me.ModifyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.批量修改名称ToolStripMenuItem, Me.批量重命名ToolStripMenuItem, Me.添加后缀名ToolStripMenuItem, Me.保存总成ToolStripMenuItem, Me.添加3DToolStripMenuItem, Me.导出BOMToolStripMenuItem})
        Me.ModifyToolStripMenuItem.Name = "ModifyToolStripMenuItem"
        Me.ModifyToolStripMenuItem.Size = New System.Drawing.Size(68, 21)
        Me.ModifyToolStripMenuItem.Text = "总成工具"
        '
        '批量修改名称ToolStripMenuItem
        '
        Me.批量修改名称ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.Rename_256px_522626_easyicon_net
        Me.批量修改名称ToolStripMenuItem.Name = "批量修改名称ToolStripMenuItem"
        Me.批量修改名称ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.批量修改名称ToolStripMenuItem.Text = "批量改名"
        Me.批量修改名称ToolStripMenuItem.ToolTipText = "替换零件名中的指定字段"
        '
        '批量重命名ToolStripMenuItem
        '
        Me.批量重命名ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.Rename_256px_522626_easyicon_net
        Me.批量重命名ToolStripMenuItem.Name = "批量重命名ToolStripMenuItem"
        Me.批量重命名ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.批量重命名ToolStripMenuItem.Text = "批量重命名"
        Me.批量重命名ToolStripMenuItem.ToolTipText = "按指定规则重命名整个装配体"
        '
        '添加后缀名ToolStripMenuItem
        '
        Me.添加后缀名ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.pen_lime_128px_1086978_easyicon_net
        Me.添加后缀名ToolStripMenuItem.Name = "添加后缀名ToolStripMenuItem"
        Me.添加后缀名ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.添加后缀名ToolStripMenuItem.Text = "添加后缀名"
        '
        '保存总成ToolStripMenuItem
        '
        Me.保存总成ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.green_new_file_128px_569369_easyicon_net
        Me.保存总成ToolStripMenuItem.Name = "保存总成ToolStripMenuItem"
        Me.保存总成ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.保存总成ToolStripMenuItem.Text = "总成另存为"
        Me.保存总成ToolStripMenuItem.ToolTipText = "保存当前总成，使外部文件名继承Part number"
        '
        '添加3DToolStripMenuItem
        '
        Me.添加3DToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.plugin_edit_256px_527057_easyicon_net
        Me.添加3DToolStripMenuItem.Name = "添加3DToolStripMenuItem"
        Me.添加3DToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.添加3DToolStripMenuItem.Text = "添加3D属性"
        '
        '导出BOMToolStripMenuItem
        '
        Me.导出BOMToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.Image_BOM
        Me.导出BOMToolStripMenuItem.Name = "导出BOMToolStripMenuItem"
        Me.导出BOMToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.导出BOMToolStripMenuItem.Text = "导出BOM"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ASSMToolStripMenuItem, Me.ModifyToolStripMenuItem, Me.零件工具ToolStripMenuItem, Me.图纸工具ToolStripMenuItem, Me.帮助ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(384, 25)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '零件工具ToolStripMenuItem
        '
        Me.零件工具ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.删除空几何体ToolStripMenuItem, Me.零件转总成ToolStripMenuItem, Me.AllpartToolStripMenuItem})
        Me.零件工具ToolStripMenuItem.Name = "零件工具ToolStripMenuItem"
        Me.零件工具ToolStripMenuItem.Size = New System.Drawing.Size(68, 21)
        Me.零件工具ToolStripMenuItem.Text = "零件工具"
        '
        '删除空几何体ToolStripMenuItem
        '
        Me.删除空几何体ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.delete_file_512px_1187316_easyicon_net
        Me.删除空几何体ToolStripMenuItem.Name = "删除空几何体ToolStripMenuItem"
        Me.删除空几何体ToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.删除空几何体ToolStripMenuItem.Text = "删除空几何体"
        '
        '零件转总成ToolStripMenuItem
        '
        Me.零件转总成ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.arrow_change_180_5px_1189127_easyicon_net
        Me.零件转总成ToolStripMenuItem.Name = "零件转总成ToolStripMenuItem"
        Me.零件转总成ToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.零件转总成ToolStripMenuItem.Text = "零件转总成"
        '
        'AllpartToolStripMenuItem
        '
        Me.AllpartToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.AllCATPart_Tree_Cutter
        Me.AllpartToolStripMenuItem.Name = "AllpartToolStripMenuItem"
        Me.AllpartToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.AllpartToolStripMenuItem.Text = "Allpart Tree Cutter"
        '
        '图纸工具ToolStripMenuItem
        '
        Me.图纸工具ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.创建标题栏ToolStripMenuItem, Me.编辑标题栏信息ToolStripMenuItem, Me.编辑明细栏ToolStripMenuItem, Me.删除图框ToolStripMenuItem, Me.删除明细栏ToolStripMenuItem, Me.百格线工具ToolStripMenuItem})
        Me.图纸工具ToolStripMenuItem.Name = "图纸工具ToolStripMenuItem"
        Me.图纸工具ToolStripMenuItem.Size = New System.Drawing.Size(68, 21)
        Me.图纸工具ToolStripMenuItem.Text = "图纸工具"
        '
        '创建标题栏ToolStripMenuItem
        '
        Me.创建标题栏ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.green_table_48px_12650_easyicon_net
        Me.创建标题栏ToolStripMenuItem.Name = "创建标题栏ToolStripMenuItem"
        Me.创建标题栏ToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.创建标题栏ToolStripMenuItem.Text = "创建/更新标题栏"
        '
        '编辑标题栏信息ToolStripMenuItem
        '
        Me.编辑标题栏信息ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.table_tutorials_128px_12002_easyicon_net
        Me.编辑标题栏信息ToolStripMenuItem.Name = "编辑标题栏信息ToolStripMenuItem"
        Me.编辑标题栏信息ToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.编辑标题栏信息ToolStripMenuItem.Text = "编辑标题栏信息"
        '
        '编辑明细栏ToolStripMenuItem
        '
        Me.编辑明细栏ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.Table_Green_32px_1080185_easyicon_net
        Me.编辑明细栏ToolStripMenuItem.Name = "编辑明细栏ToolStripMenuItem"
        Me.编辑明细栏ToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.编辑明细栏ToolStripMenuItem.Text = "创建/编辑明细栏"
        '
        '删除图框ToolStripMenuItem
        '
        Me.删除图框ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.database_delete_64px_520128_easyicon_net
        Me.删除图框ToolStripMenuItem.Name = "删除图框ToolStripMenuItem"
        Me.删除图框ToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.删除图框ToolStripMenuItem.Text = "删除标题栏+明细栏"
        '
        '删除明细栏ToolStripMenuItem
        '
        Me.删除明细栏ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.database_delete_64px_520128_easyicon_net
        Me.删除明细栏ToolStripMenuItem.Name = "删除明细栏ToolStripMenuItem"
        Me.删除明细栏ToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.删除明细栏ToolStripMenuItem.Text = "删除明细栏"
        '
        '百格线工具ToolStripMenuItem
        '
        Me.百格线工具ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.net_870px_1193128_easyicon_net
        Me.百格线工具ToolStripMenuItem.Name = "百格线工具ToolStripMenuItem"
        Me.百格线工具ToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.百格线工具ToolStripMenuItem.Text = "百格线工具"
        '
        '帮助ToolStripMenuItem
        '
        Me.帮助ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.关于ToolStripMenuItem})
        Me.帮助ToolStripMenuItem.Name = "帮助ToolStripMenuItem"
        Me.帮助ToolStripMenuItem.Size = New System.Drawing.Size(44, 21)
        Me.帮助ToolStripMenuItem.Text = "帮助"
        '
        '关于ToolStripMenuItem
        '
        Me.关于ToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.help_1024px_1133620_easyicon_net
        Me.关于ToolStripMenuItem.Name = "关于ToolStripMenuItem"
        Me.关于ToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.关于ToolStripMenuItem.Text = "关于"
        '
        'CmdWrite
        '
        Me.CmdWrite.BackColor = System.Drawing.SystemColors.Control
        Me.CmdWrite.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CmdWrite.Location = New System.Drawing.Point(214, 98)
        Me.CmdWrite.Name = "CmdWrite"
        Me.CmdWrite.Size = New System.Drawing.Size(132, 30)
        Me.CmdWrite.TabIndex = 1
        Me.CmdWrite.Text = "明细栏信息写入图纸"
        Me.CmdWrite.UseVisualStyleBackColor = False
        Me.CmdWrite.Visible = False
        '
        'CmdSynBOM
        '
        Me.CmdSynBOM.Location = New System.Drawing.Point(214, 98)
        Me.CmdSynBOM.Name = "CmdSynBOM"
        Me.CmdSynBOM.Size = New System.Drawing.Size(132, 30)
        Me.CmdSynBOM.TabIndex = 2
        Me.CmdSynBOM.Text = "同步BOM信息到总成"
        Me.CmdSynBOM.UseVisualStyleBackColor = True
        Me.CmdSynBOM.Visible = False
        '
        'PrgB
        '
        Me.PrgB.Location = New System.Drawing.Point(12, 84)
        Me.PrgB.Name = "PrgB"
        Me.PrgB.Size = New System.Drawing.Size(360, 23)
        Me.PrgB.TabIndex = 3
        Me.PrgB.Visible = False
        '
        'PrgL
        '
        Me.PrgL.AutoSize = True
        Me.PrgL.BackColor = System.Drawing.Color.Transparent
        Me.PrgL.ForeColor = System.Drawing.Color.White
        Me.PrgL.Location = New System.Drawing.Point(145, 69)
        Me.PrgL.Name = "PrgL"
        Me.PrgL.Size = New System.Drawing.Size(41, 12)
        Me.PrgL.TabIndex = 4
        Me.PrgL.Text = "哈哈哈"
        Me.PrgL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PrgL.Visible = False
        '
        'MainFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.WindowsApplication1.My.Resources.Resources.main__0_00_08_02_
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(384, 202)
        Me.Controls.Add(Me.PrgL)
        Me.Controls.Add(Me.PrgB)
        Me.Controls.Add(Me.CmdSynBOM)
        Me.Controls.Add(Me.CmdWrite)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "MainFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "CatTool"
        Me.TopMost = True
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ASSMToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreateANewASMToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 创建子总成ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 创建子零件ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ModifyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents 批量修改名称ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 帮助ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 关于ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 添加3DToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 图纸工具ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 批量重命名ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 零件工具ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 删除空几何体ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 零件转总成ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 创建标题栏ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 编辑明细栏ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 删除图框ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 删除明细栏ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CmdWrite As Button
    Friend WithEvents 保存总成ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SFD1 As SaveFileDialog
    Friend WithEvents 百格线工具ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 编辑标题栏信息ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AllpartToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 导出BOMToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 添加后缀名ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CmdSynBOM As Button
    Friend WithEvents PrgB As ProgressBar
    Friend WithEvents PrgL As Label
End Class
