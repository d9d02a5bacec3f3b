''' <summary>
''' Exports the active assembly's bill of materials to the workbook sheet and syncs edited rows back
''' into the document properties. Each test instance points EXCEL_SHEET at its own temporary file,
''' which the workbook code reads and writes as tab-separated text. Export fills one row per part
''' number and reveals the sync button. Sync reads rows until the first empty part number and writes
''' each row into every product with that part number.
''' </summary>
Public Class BomTests

    ' A100 holds the sub-assembly B200 (C300, E500), C300 twice more and D400: C300 is used three
    ' times; C300 has all six properties, E500 only its Chinese name, B200 and D400 none.
    Private Const Tree As String =
        "<session active=""A100.CATProduct"">" &
        "<ProductDocument name=""A100.CATProduct""><product partNumber=""A100"">" &
        "<property name=""中文名称"" value=""支架总成"" />" &
        "<instance name=""B200.1"" document=""B200.CATProduct"" /><instance name=""C300.1"" document=""C300.CATPart"" />" &
        "<instance name=""C300.2"" document=""C300.CATPart"" /><instance name=""D400.1"" document=""D400.CATPart"" />" &
        "</product></ProductDocument>" &
        "<ProductDocument name=""B200.CATProduct""><product partNumber=""B200"">" &
        "<instance name=""C300.1"" document=""C300.CATPart"" /><instance name=""E500.1"" document=""E500.CATPart"" />" &
        "</product></ProductDocument>" &
        "<PartDocument name=""C300.CATPart""><product partNumber=""C300"">" &
        "<property name=""中文名称"" value=""螺栓"" /><property name=""英文名称"" value=""Bolt"" /><property name=""设计者"" value=""李四"" />" &
        "<property name=""材料"" value=""45"" /><property name=""单位名称"" value=""某厂"" /><property name=""图样代号"" value=""C300-001"" />" &
        "</product><part /></PartDocument>" &
        "<PartDocument name=""D400.CATPart""><product partNumber=""D400"" /><part /></PartDocument>" &
        "<PartDocument name=""E500.CATPart""><product partNumber=""E500""><property name=""中文名称"" value=""垫圈"" /></product><part /></PartDocument>" &
        "</session>"

    ''' <summary>
    ''' GetTempFileName creates the file empty, so a test that exports nothing can still read it and
    ''' get "".
    ''' </summary>
    Private ReadOnly Sheet As String = IO.Path.GetTempFileName()

    Public Sub New()
        Environment.SetEnvironmentVariable("EXCEL_SHEET", Sheet)
        ' Shown, so that its controls report their own Visible and the sync button takes a click.
        Main.Show()
        ' Hiding the button here means a later Visible check reflects only what export or sync
        ' did.
        Main.CmdSynBOM.Visible = False
    End Sub

    Private Function Prop(doc As String, name As String) As String
        ' This reads through the program's CATIA document collection rather than the session XML.
        Return CATIA.Documents.Item(doc).Product.UserRefProperties.Item(name).Value
    End Function

    <Fact>
    Public Sub ExportWritesOneRowPerPartNumberWithItsCountAndProperties()
        Session.Open(Tree)
        Main.导出BOMToolStripMenuItem.PerformClick()

        ' Rows follow first appearance in the tree walk, so E500 inside B200 comes before D400,
        ' and the root is not listed. C300 counts 3: once in B200 and twice in A100.
        Assert.Equal({"序号|零件号|数量|中文名称|英文名称|设计者|材料|单位名称|图样代号",
                      "1|B200|1||||||",
                      "2|C300|3|螺栓|Bolt|李四|45|某厂|C300-001",
                      "3|E500|1|垫圈|||||",
                      "4|D400|1||||||"}, IO.File.ReadAllLines(Sheet).Select(Function(r) r.Replace(vbTab, "|")))
        Assert.True(Main.CmdSynBOM.Visible)
        Assert.False(Main.PrgL.Visible)
    End Sub

    <Fact>
    Public Sub SyncWritesTheEditedRowsToEveryProductOfThatPartNumber()
        Session.Open(Tree)
        Main.导出BOMToolStripMenuItem.PerformClick()
        ' The person edits the workbook: C300's material, E500's English name, and adds a part
        ' that is not in the tree; the row after the first empty part number is not read.
        Dim rows = IO.File.ReadAllLines(Sheet).ToList()
        ' Row 2 is C300, since row 0 is the header; the tabs around 45 keep the match inside the
        ' material column.
        rows(2) = rows(2).Replace(vbTab & "45" & vbTab, vbTab & "Q235" & vbTab)
        rows(3) = "3|E500|1|垫圈|Washer|王五|||E500-001"
        rows.AddRange({"5|Z999|1|无|None||||", "", "7|D400|1|不读"})
        IO.File.WriteAllLines(Sheet, rows.Select(Function(r) r.Replace("|", vbTab)))

        Using d As New Dialogs("OK")
            Main.CmdSynBOM.PerformClick()
            ' Five rows are read, B200 through Z999. Z999 matches no document, so four parts are
            ' synced, while the progress bar still counts all five rows.
            Assert.Equal({"共完成4个零件BOM信息同步！"}, d.Shown)
        End Using

        Assert.Equal("Q235", Prop("C300.CATPart", "材料"))
        Assert.Equal("螺栓", Prop("C300.CATPart", "中文名称"))
        Assert.Equal("Washer", Prop("E500.CATPart", "英文名称"))
        Assert.Equal("E500-001", Prop("E500.CATPart", "图样代号"))
        ' D400 gets all six properties, left empty from its first row; the row after the blank one
        ' is never read.
        Assert.Equal("", Prop("D400.CATPart", "中文名称"))
        Assert.Equal(6, CATIA.Documents.Item("D400.CATPart").Product.UserRefProperties.Count)
        ' A100 is no row's part number, so it keeps only its one property.
        Assert.Equal(1, CATIA.Documents.Item("A100.CATProduct").Product.UserRefProperties.Count)
        Assert.Equal(5, Main.PrgB.Maximum)
        Assert.Equal(5, Main.PrgB.Value)
        Assert.False(Main.CmdSynBOM.Visible)
        Assert.False(Main.PrgB.Visible)
        ' Sync clears the Excel reference once it finishes.
        Assert.Null(Excel)
    End Sub

    <Fact>
    Public Sub ExportNeedsAnAssembly()
        Session.Open(Tree.Replace("active=""A100.CATProduct""", "active=""C300.CATPart"""))
        Using d As New Dialogs("OK")
            Main.导出BOMToolStripMenuItem.PerformClick()
            Assert.Equal({"必须打开一个总成文件才可运行此命令！"}, d.Shown)
        End Using
        ' The refused export leaves the sheet as created and the sync button hidden.
        Assert.False(Main.CmdSynBOM.Visible)
        Assert.Equal("", IO.File.ReadAllText(Sheet))
    End Sub

End Class
