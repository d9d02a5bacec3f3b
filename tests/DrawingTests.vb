''' <summary>
''' Drives the drawing menu commands of the main window against a session built from XML, and checks
''' the Background View elements they leave behind. Each test opens a fresh session through Drawing,
''' which embeds the shared product properties and an A3 sheet and lets a test seed extra elements
''' into the Background View. Background and Named then read results back from that same XML. Order
''' of clicks matters: until the title block is created, the edit-info and detail-list commands only
''' show a message. Later assertions in a test rely on state left by its earlier clicks.
''' </summary>
Public Class DrawingTests

    ''' <summary>
    ''' The product's properties reappear in the title block: the drawing number as GBT_Text_21, the
    ''' two names as GBT_Text_22, the unit name as GBT_Text_23, and the designer in the edit form
    ''' and GBT_Text_5.
    ''' </summary>
    Private Const Product As String = "<ProductDocument name='A100.CATProduct'><product partNumber='A100'>" &
        "<property name='中文名称' value='支架总成' /><property name='英文名称' value='Bracket' /><property name='设计者' value='李四' />" &
        "<property name='材料' value='' /><property name='单位名称' value='某某厂' /><property name='图样代号' value='A100-000' /></product></ProductDocument>"

    ''' <summary>A session whose active drawing has an A3 sheet; extra goes into its Background View.</summary>
    Private Shared Function Drawing(Optional extra As String = "") As CatiaStub.Application
        ' Extra goes only into the Background View; Main View stays empty, and the Front view
        ' refers to the product document through its document attribute.
        Return Session.Open("<session active='A100.CATDrawing'>" & Product & "<DrawingDocument name='A100.CATDrawing'>" &
            "<sheet name='Sheet.1' width='420' height='297' active='1'><view name='Main View' /><view name='Background View'>" & extra &
            "</view><view name='Front view' document='A100.CATProduct' /></sheet></DrawingDocument></session>")
    End Function

    Private Shared Function Background(app As CatiaStub.Application) As XElement
        ' Single throws unless exactly one view has this name, so a command that added a second
        ' Background View would break every lookup.
        Return app.Session.Descendants("view").Single(Function(v) CStr(v.Attribute("name")) = "Background View")
    End Function

    Private Shared Function Named(app As CatiaStub.Application, name As String) As XElement
        ' Returns Nothing when no direct child has the name, which the deletion checks rely on; a
        ' duplicated name throws, so every lookup also shows that a rebuild did not duplicate the
        ' element.
        Return Background(app).Elements().SingleOrDefault(Function(e) CStr(e.Attribute("name")) = name)
    End Function

    <Fact>
    Public Sub EveryDrawingMenuNeedsAnActiveDrawing()
        ' Only a product is open and active, so each drawing command must stop at its guard.
        Session.Open("<session active='A100.CATProduct'>" & Product & "</session>")
        Dim items = {Main.创建标题栏ToolStripMenuItem, Main.编辑标题栏信息ToolStripMenuItem, Main.编辑明细栏ToolStripMenuItem, Main.删除图框ToolStripMenuItem, Main.删除明细栏ToolStripMenuItem}
        Using d As New Dialogs()
            For Each item In items
                ' Each of the five clicks must add exactly one message to the Dialogs record, in
                ' click order.
                item.PerformClick()
            Next
            Assert.Equal(Enumerable.Repeat("必须打开一个Drawing文件才可运行此命令！", 5), d.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub TitleBlockIsDrawnThenResetThenRebuiltWhereThePaperNowEnds()
        ' The two detail-list tables are seeded at x 230, so the rebuild can be checked for moving
        ' the title part while leaving the table part's y alone.
        Dim app = Drawing("<table name='GBT_PL_Title' x='230' y='66' /><table name='GBT_PL_Table' x='230' y='80' />")
        Main.创建标题栏ToolStripMenuItem.PerformClick()
        ' Creating adds seven tables to the two seeded ones, for nine.
        Assert.Equal(9, Background(app).Elements("table").Count())
        Dim texts = Background(app).Elements("text").ToList()
        ' Texts come in document order as GBT_Text_1 to GBT_Text_23, so texts(i) is
        ' GBT_Text_(i+1).
        Assert.Equal(Enumerable.Range(1, 23).Select(Function(i) "GBT_Text_" & i), texts.Select(Function(t) CStr(t.Attribute("name"))))
        Assert.All(texts, Sub(t) Assert.Equal({"5", "3.5"}, {CStr(t.Attribute("anchor")), CStr(t.Attribute("fontSize"))}))
        ' On the 420-wide sheet the first text sits at x 236; after widening to 594 it sits at
        ' 410, moved by 174, the same as the width change.
        Assert.Equal({"236", "13.5"}, {CStr(texts(0).Attribute("x")), CStr(texts(0).Attribute("y"))})
        ' GBT_Text_22 joins the two name properties with a line break.
        Assert.Equal({"工艺", "A100-000", "支架总成" & vbNewLine & "Bracket", "某某厂"}, {texts(0).Value, texts(20).Value, texts(21).Value, texts(22).Value})

        texts(0).Value = "edited"
        ' Creating again on an unchanged sheet resets an edited text to its default.
        Main.创建标题栏ToolStripMenuItem.PerformClick()
        Assert.Equal("工艺", Named(app, "GBT_Text_1").Value)

        Named(app, "GBT_Text_1").Value = "edited"
        app.Session.Descendants("sheet").Single().SetAttributeValue("width", 594)
        ' Widening from 420 to 594 makes create rebuild at the new right edge: x values move by
        ' 174, so 236 becomes 410 and the seeded title part goes from 230 to 404. Edited text is
        ' kept, and the counts stay at 9 tables and 23 texts.
        Main.创建标题栏ToolStripMenuItem.PerformClick()
        Assert.Equal(9, Background(app).Elements("table").Count())
        Assert.Equal(23, Background(app).Elements("text").Count())
        Assert.Equal("488", CStr(Named(app, "GBT_Table_Thick_3").Attribute("x")))
        Assert.Equal({"edited", "410"}, {Named(app, "GBT_Text_1").Value, CStr(Named(app, "GBT_Text_1").Attribute("x"))})
        Assert.Equal({"404", "66"}, {CStr(Named(app, "GBT_PL_Title").Attribute("x")), CStr(Named(app, "GBT_PL_Title").Attribute("y"))})
        ' Only x moves; the seeded y values of 66 and 80 are left as they were.
        Assert.Equal("80", CStr(Named(app, "GBT_PL_Table").Attribute("y")))
    End Sub

    <Fact>
    Public Sub EditFormShowsAndSavesTheFilledInTexts()
        Dim app = Drawing()
        Using d As New Dialogs()
            Main.编辑标题栏信息ToolStripMenuItem.PerformClick()
            ' Before any title block exists, the edit command only shows a message and leaves no
            ' live EdtTbIfo.
            Assert.Equal("请先创建标题栏！", d.Shown.Single())
        End Using
        Assert.True(Application.OpenForms.OfType(Of EdtTbIfo)().All(Function(f) f.IsDisposed))

        Main.创建标题栏ToolStripMenuItem.PerformClick()
        Main.编辑标题栏信息ToolStripMenuItem.PerformClick()
        ' The default instance is the form the command showed, so the test can read and fill its
        ' fields directly.
        Dim form = Global.WindowsApplication1.My.MyProject.Forms.EdtTbIfo
        ' The fields open filled from the texts written by the create step.
        Assert.Equal({"李四", "A100-000", "支架总成" & vbNewLine & "Bracket"}, {form.TDesigner.Text, form.TDrawingNumber.Text, form.TDrawingName.Text})
        form.TDate.Text = "20260101"
        form.TSheets.Text = "共 2 张"
        form.CmdSave.PerformClick()
        ' Saving writes the date into GBT_Text_7 and the sheet count into GBT_Text_16, keeps the
        ' designer in GBT_Text_5, and closes the form.
        Assert.Equal({"20260101", "共 2 张", "李四"}, {Named(app, "GBT_Text_7").Value, Named(app, "GBT_Text_16").Value, Named(app, "GBT_Text_5").Value})
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub DetailListGoesThroughTheSheetAndIsWrittenBottomUp()
        Dim sheet = IO.Path.GetTempFileName()
        ' The program reads and writes the detail list through the temporary tab-separated file
        ' named by EXCEL_SHEET; the test edits that file directly between commands.
        Environment.SetEnvironmentVariable("EXCEL_SHEET", sheet)
        Dim app = Drawing()
        Main.Show() ' CmdWrite is clicked on the shown main window
        Using d As New Dialogs()
            Main.编辑明细栏ToolStripMenuItem.PerformClick()
            Assert.Equal("请先创建标题栏！", d.Shown.Single())
        End Using

        Main.创建标题栏ToolStripMenuItem.PerformClick()
        Main.编辑明细栏ToolStripMenuItem.PerformClick()
        ' The second line of the export is the column header, which begins with the number, code
        ' and name columns.
        Assert.StartsWith("序号" & vbTab & "代号" & vbTab & "名称", IO.File.ReadAllLines(sheet)(1))
        IO.File.AppendAllLines(sheet, {"1" & vbTab & "C300", "2" & vbTab & "D400", "3" & vbTab & "E500"})
        Main.CmdWrite.PerformClick()
        ' A lambda, so each call re-reads GBT_PL_Table, which later steps remove and recreate; it
        ' takes column 2 in row order.
        Dim rows = Function() Named(app, "GBT_PL_Table").Elements("cell").Where(Function(c) CStr(c.Attribute("column")) = "2").OrderBy(Function(c) CInt(c.Attribute("row"))).Select(Function(c) c.Value)
        ' The list is written bottom-up: file rows C300, D400, E500 come out with E500 in row 1.
        Assert.Equal({"E500", "D400", "C300"}, rows())
        Assert.NotNull(Named(app, "GBT_PL_Title"))

        Main.编辑明细栏ToolStripMenuItem.PerformClick()
        ' Exporting an existing list puts its first item, 1 and C300, on the fourth line, in file
        ' order rather than table order.
        Assert.Equal({"1", "C300"}, IO.File.ReadAllLines(sheet)(3).Split(vbTab).Take(2))
        ' Keeping the first four lines leaves only the C300 row, so the rewrite shrinks the table
        ' to one row and must not add a second GBT_PL_Title.
        IO.File.WriteAllLines(sheet, IO.File.ReadAllLines(sheet).Take(4))
        Main.CmdWrite.PerformClick()
        Assert.Equal({"C300"}, rows())
        Assert.Equal(1, Background(app).Elements("table").Count(Function(t) CStr(t.Attribute("name")) = "GBT_PL_Title"))

        ' A drawing without a list starts a new one, header included.
        Main.删除明细栏ToolStripMenuItem.PerformClick()
        Main.编辑明细栏ToolStripMenuItem.PerformClick()
        ' With no list in the drawing, the export holds just three lines, ending with the header.
        Assert.Equal(3, IO.File.ReadAllLines(sheet).Length)
        IO.File.AppendAllLines(sheet, {"1" & vbTab & "F600"})
        Main.CmdWrite.PerformClick()
        Assert.Equal({"F600"}, rows())
        Assert.NotNull(Named(app, "GBT_PL_Title"))

        ' A header without a list keeps its one header.
        Named(app, "GBT_PL_Table").Remove()
        Main.编辑明细栏ToolStripMenuItem.PerformClick()
        IO.File.AppendAllLines(sheet, {"1" & vbTab & "G700"})
        Main.CmdWrite.PerformClick()
        Assert.Equal({"G700"}, rows())
        Assert.Equal(1, Background(app).Elements("table").Count(Function(t) CStr(t.Attribute("name")) = "GBT_PL_Title"))
    End Sub

    <Fact>
    Public Sub DeleteDetailKeepsTheTitleBlockAndDeleteTitleBlockTakesEveryGbtItem()
        ' Other is not GBT-named, which shows that deleting the title block takes only GBT items.
        Dim app = Drawing("<table name='GBT_PL_Title' /><table name='GBT_PL_Table' /><table name='Other' />")
        Main.创建标题栏ToolStripMenuItem.PerformClick()
        Main.删除明细栏ToolStripMenuItem.PerformClick()
        Assert.Null(Named(app, "GBT_PL_Title"))
        Assert.Null(Named(app, "GBT_PL_Table"))
        ' Deleting the detail list removes both seeded GBT_PL tables and leaves the seven created
        ' tables plus Other, with all 23 texts.
        Assert.Equal(8, Background(app).Elements("table").Count())
        Assert.Equal(23, Background(app).Elements("text").Count())

        Main.删除图框ToolStripMenuItem.PerformClick()
        Assert.Equal({"Other"}, Background(app).Elements().Select(Function(e) CStr(e.Attribute("name"))))
    End Sub

End Class
