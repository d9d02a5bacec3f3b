''' <summary>
''' Serves as the main window of a CATIA helper. On load it places itself near the screen's
''' lower-right corner and attaches to a running CATIA session through COM, ending the program if
''' none is found. Each menu handler reads the shared CATIA object and checks the active document's
''' type name (ProductDocument, PartDocument or DrawingDocument) under On Error Resume Next. On a
''' match it either hides this form and shows another form, or calls a routine directly. Load must
''' finish before any menu is used, because CATIA is assigned only there, and the save handler must
''' set SavPath before it calls SaveDocNames.
''' </summary>
Public Class MainFrm
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' SY is set to True just before the test, so SHIYONG runs on every load.
        SY = True
        If SY = True Then
            SHIYONG()
        End If

        screenWidth = Screen.PrimaryScreen.Bounds.Width
        screenHeight = Screen.PrimaryScreen.Bounds.Height

        ' The window keeps a 50-pixel margin on the right and a 110-pixel margin at the bottom.
        ' For example, a 1920x1080 screen and a 300x200 form give Left = 1920-300-50 = 1570 and
        ' Top = 1080-200-110 = 770.
        Me.Left = screenWidth - Me.Width - 50
        Me.Top = screenHeight - Me.Height - 110

        On Error Resume Next '出错略过

        ' GetObject with an empty path and a class name binds to an already running CATIA instance
        ' and does not start one. If none is running, the error is skipped and only recorded in
        ' Err.Number.
        CATIA = GetObject(, "catia.application")

        ' End stops the whole application at once, so no menu can run without a CATIA object.
        If Err.Number <> 0 Then
            MsgBox("请先启动CATIA！", vbOKOnly, "CatTool")
            End '如果没打开catia就会退出程序
        End If
        On Error GoTo 0     '恢复出错提示
    End Sub

    '  属于创建
    Private Sub CreateANewASMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateANewASMToolStripMenuItem.Click
        ' InputBox returns an empty string on Cancel or on a cleared box, and both are treated as
        ' giving up.
        Dim newpnum As String = InputBox("输入零件名称", "Add new ASM", "XXXX")
        If newpnum = "" Then     '判断是否输入新零件号，不输入直接点击取消则退出
            Exit Sub
        End If
        Dim CATASM As Object
        On Error Resume Next
        ' If no document with that name is open, the lookup raises an error and the assignment is
        ' skipped, so CATASM stays Nothing. For example, entering A100 looks for A100.CATProduct.
        CATASM = CATIA.documents.item(newpnum + ".CATProduct")
        If IsNothing(CATASM) Then
            ' A new Product document is created and its root product takes the typed part number.
            ' The save command below offers that number as the default file name.
            CATASM = CATIA.documents.add("Product")
            CATASM.product.partnumber = newpnum
        Else
            MsgBox("已存在名为" & newpnum & "的总成文件！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0

    End Sub

    Private Sub 创建子总成ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 创建子总成ToolStripMenuItem.Click
        On Error Resume Next
        ' Assembly commands open with this guard. TypeName gives the COM class name of the active
        ' document, and either a different type or a raised error ends the handler with the same
        ' message before normal error handling is restored.
        If TypeName(CATIA.activedocument) <> "ProductDocument" Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        ' One child-creation form serves two commands, and the hidden button decides which one
        ' runs. Here Button2 is hidden, while the next handler hides Button1 instead.
        Me.Hide()
        FrmCreateChildren.Show()
        FrmCreateChildren.Button2.Visible = False
    End Sub
    Private Sub 创建子零件ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 创建子零件ToolStripMenuItem.Click
        On Error Resume Next
        If TypeName(CATIA.activedocument) <> "ProductDocument" Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        Me.Hide()
        FrmCreateChildren.Show()
        FrmCreateChildren.Button1.Visible = False
    End Sub


    ''以下属于 修改
    Private Sub 批量修改名称ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 批量修改名称ToolStripMenuItem.Click
        On Error Resume Next
        If TypeName(CATIA.activedocument) <> "ProductDocument" Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        ' The main window stays hidden while FrmModify is open.
        Me.Hide()
        FrmModify.Show()
    End Sub


    Private Sub 关于ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 关于ToolStripMenuItem.Click
        Dim ifo
        ' The about text depends on SY, and only the trial branch includes YXQ.
        If SY = True Then
            ifo = "当前为试用版，将于" & YXQ & "失效" & vbNewLine & "请联系作者张三 QQ：123456789 购买正式版"
        Else
            ifo = "当前版本为正式版，可永久使用！" & vbCrLf & "本工具由张三开发，感谢支持！" & vbCrLf & "作者QQ：123456789"
        End If
        MsgBox(ifo, vbOKOnly, "CatTool")
    End Sub


    Private Sub 批量重命名ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 批量重命名ToolStripMenuItem.Click
        On Error Resume Next

        If TypeName(CATIA.activedocument) <> "ProductDocument" Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        ' Renaming runs directly on the active product, and the main window stays visible.
        Call MultiRename()
    End Sub

    Private Sub 添加3DToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 添加3DToolStripMenuItem.Click
        On Error Resume Next
        If TypeName(CATIA.activedocument) <> "ProductDocument" Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0

        Me.Hide()
        ' MSP is shown in place of the main window, as with the other form-based commands.
        MSP.Show()
    End Sub

    '零件工具
    Private Sub 删除空几何体ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除空几何体ToolStripMenuItem.Click
        On Error Resume Next
        ' Part commands use the same guard but require a PartDocument.
        If TypeName(CATIA.activedocument) <> "PartDocument" Then
            MsgBox("必须打开一个Part文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个Part文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        DeleteEmptyBody()
    End Sub

    Private Sub 零件转总成ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 零件转总成ToolStripMenuItem.Click
        Dim cm
        On Error Resume Next
        ' Here only the type is tested first. Err.Number is checked after the confirmation prompt.
        If TypeName(CATIA.activedocument) <> "PartDocument" Then
            MsgBox("必须打开一个Part文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        ' The user must confirm that part and body names contain no Chinese characters. Choosing
        ' No leaves the part untouched.
        cm = MsgBox("请确保零件名几何体命名中无中文，否则无法生成总成。" & vbCrLf & "是否要继续", vbYesNo, "CatTool")
        If cm = vbNo Then
            Exit Sub
        End If
        If Err.Number <> 0 Then
            MsgBox("必须打开一个Part文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        ' Allpart2Product runs only after the type check, a Yes answer and a clear error state.
        Allpart2Product()
    End Sub


    '图纸工具
    Private Sub 创建标题栏ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 创建标题栏ToolStripMenuItem.Click
        On Error Resume Next
        ' Drawing commands use the same guard but require a DrawingDocument.
        If TypeName(CATIA.activedocument) <> "DrawingDocument" Then
            MsgBox("必须打开一个Drawing文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个Drawing文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        CreateTitleBlock()
    End Sub

    Private Sub 删除图框ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除图框ToolStripMenuItem.Click
        On Error Resume Next
        If TypeName(CATIA.activedocument) <> "DrawingDocument" Then
            MsgBox("必须打开一个Drawing文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个Drawing文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        DeleteTitleBlock()
    End Sub

    Private Sub 删除明细栏ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除明细栏ToolStripMenuItem.Click
        On Error Resume Next
        If TypeName(CATIA.activedocument) <> "DrawingDocument" Then
            MsgBox("必须打开一个Drawing文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个Drawing文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        Call DeleteDetail()
    End Sub
    Private Sub 编辑明细栏ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 编辑明细栏ToolStripMenuItem.Click
        On Error Resume Next
        If TypeName(CATIA.activedocument) <> "DrawingDocument" Then
            MsgBox("必须打开一个Drawing文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个Drawing文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        ' CmdWrite is shown before the detail table is built, so the user can press it afterwards
        ' to run WriteDetailInfo.
        CmdWrite.Visible = True
        CreateDetail()
    End Sub

    Private Sub CmdWrite_Click(sender As Object, e As EventArgs) Handles CmdWrite.Click
        Call WriteDetailInfo()
    End Sub

    Private Sub 保存总成ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 保存总成ToolStripMenuItem.Click
        On Error Resume Next
        If TypeName(CATIA.activedocument) <> "ProductDocument" Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        ' The root product's part number becomes the suggested file name. For example, part number
        ' A100 gives A100.CATProduct.
        Dim Opname = CATIA.activedocument.product.partnumber
        ' The starting folder is the Windows desktop, built from the username environment
        ' variable.
        SFD1.InitialDirectory = "C:\Users\" & Environ("username") & "\Desktop"
        ' The filter label names CATProduct files, but the pattern *.* lists every file.
        SFD1.Filter = "产品文档(*.CATProduct)|*.*"
        SFD1.FileName = Opname & ".CATProduct"
        If SFD1.ShowDialog() = DialogResult.OK Then
            ' Only the folder is kept, up to and including the last path separator ("\" on
            ' Windows, "/" under Mono). For example, "D:\Work\A.CATProduct" gives "D:\Work\". The
            ' typed file name itself is not passed on, and SaveDocNames works from SavPath.
            SavPath = Mid(SFD1.FileName, 1, InStrRev(SFD1.FileName, IO.Path.DirectorySeparatorChar))    '保存文件路径为对话框窗口里选择的路
            ' SaveDocNames is called only after SavPath has been set, and not at all if the dialog
            ' is cancelled.
            Call SaveDocNames()
        End If
    End Sub

    Private Sub 百格线工具ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 百格线工具ToolStripMenuItem.Click
        On Error Resume Next
        If TypeName(CATIA.activedocument) <> "DrawingDocument" Then
            MsgBox("必须打开一个Drawing文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个Drawing文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        Call CreateNetLines()
    End Sub

    Private Sub 编辑标题栏信息ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 编辑标题栏信息ToolStripMenuItem.Click
        On Error Resume Next
        If TypeName(CATIA.activedocument) <> "DrawingDocument" Then
            MsgBox("必须打开一个Drawing文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个Drawing文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        ' EdtTbIfo replaces the main window on screen while title block data is edited.
        Me.Hide()
        EdtTbIfo.Show()
    End Sub

    Private Sub AllpartToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AllpartToolStripMenuItem.Click
        On Error Resume Next
        If TypeName(CATIA.activedocument) <> "PartDocument" Then
            MsgBox("必须打开一个Part文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个Part文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        ' AllpartTreeCutter works on the active part once the type check passes.
        AllpartTreeCutter()
    End Sub

    Private Sub 添加后缀名ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 添加后缀名ToolStripMenuItem.Click
        On Error Resume Next
        If TypeName(CATIA.activedocument) <> "ProductDocument" Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        ' AddSuffix is called directly on the active assembly without hiding this window.
        AddSuffix()
    End Sub
    Private Sub 导出BOMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 导出BOMToolStripMenuItem.Click
        On Error Resume Next
        If TypeName(CATIA.activedocument) <> "ProductDocument" Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        ElseIf Err.Number <> 0 Then
            MsgBox("必须打开一个总成文件才可运行此命令！", vbOKOnly, "CatTool")
            Exit Sub
        End If
        On Error GoTo 0
        ' The label text is set and made visible before ExportBOM, so it is on screen while the
        ' export runs.
        PrgL.Text = "正在生成BOM，请稍后…"

        PrgL.Visible = True
        Call ExportBOM()

    End Sub
    Private Sub CmdSynBOM_Click(sender As Object, e As EventArgs) Handles CmdSynBOM.Click

        ' The progress bar and label are shown, and the button hidden, for the length of SynBOM,
        ' so the button cannot be clicked again during a run. Afterwards only the progress
        ' controls are hidden.
        PrgB.Visible = True
        PrgL.Visible = True

        CmdSynBOM.Visible = False

        Call SynBOM()

        PrgB.Visible = False
        PrgL.Visible = False

    End Sub

End Class
