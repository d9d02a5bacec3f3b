''' <summary>
''' Drives the assembly menu commands of the main form against session trees written as XML,
''' checking both the dialogs each command shows and the tree it leaves behind. Each test opens a
''' session with Session.Open, clicks menu items or form buttons, and answers modal dialogs through
''' a Dialogs instance, which hands out its answers in the order the dialogs appear. Names reads one
''' document back as its part number followed by its instance names, so a single string compares a
''' whole level of the tree. Tree2 differs from Tree only by a second use of E, which lets the
''' rename tests check that a document used twice is changed once.
''' </summary>
Public Class AssemblyTests

    ' A100 holds D (hidden), E, B (holding C and K, unsaved) and, in Tree2 only, E again.
    Private Const E2 As String = "<instance name='A100-E.2' document='E.CATPart'/>"
    Private Const Tree2 As String = "<session active='A100.CATProduct'>" &
        "<ProductDocument name='A100.CATProduct'><product partNumber='A100'><instance name='A100-D.1' document='D.CATPart' hidden='1'/>" &
        "<instance name='A100-E.1' document='E.CATPart'/><instance name='A100-B.1' document='B.CATProduct'/>" & E2 & "</product></ProductDocument>" &
        "<ProductDocument name='B.CATProduct'><product partNumber='A100-B'><instance name='A100-C.1' document='C.CATPart'/><instance name='A100-K.1' document='K.CATfct'/></product></ProductDocument>" &
        "<PartDocument name='C.CATPart'><product partNumber='A100-C'><property name='中文名称' value='轴'/><property name='英文名称' value='Shaft'/><property name='设计者' value='王五'/>" &
        "<property name='材料' value='45'/><property name='单位名称' value='厂'/><property name='图样代号' value='C-1'/></product></PartDocument>" &
        "<PartDocument name='D.CATPart'><product partNumber='A100-D'/></PartDocument><PartDocument name='E.CATPart'><product partNumber='A100-E'/></PartDocument>" &
        "<PartDocument name='K.CATfct'><product partNumber='A100-K'/></PartDocument></session>"
    ''' <summary>
    ''' Tree drops the second E instance, leaving A100 with D, E and B.
    ''' </summary>
    Private Shared ReadOnly Tree As String = Tree2.Replace(E2, "")

    ''' <summary>
    ''' The tests reach the project's default form instances through this, so after a menu command
    ''' opens a form they drive that form's controls.
    ''' </summary>
    Private Shared Function Forms() As Global.WindowsApplication1.My.MyProject.MyForms
        Return Global.WindowsApplication1.My.MyProject.Forms
    End Function

    ''' <summary>
    ''' Single throws unless exactly one top-level element has the name doc; for Tree's B.CATProduct
    ''' the result is "A100-B A100-C.1 A100-K.1", instances in document order.
    ''' </summary>
    Private Shared Function Names(app As CatiaStub.Application, doc As String) As String
        Dim p = app.Session.Root.Elements().Single(Function(d) CStr(d.Attribute("name")) = doc).Element("product")
        Return String.Join(" ", {CStr(p.Attribute("partNumber"))}.Concat(p.Elements("instance").Select(Function(i) CStr(i.Attribute("name")))))
    End Function

    <Fact>
    Public Sub AssemblyMenusNeedAnOpenProduct()
        ' There are seven commands, and each click must show exactly one refusal, so the expected
        ' list repeats the message items.Length times.
        Dim items = {Main.创建子总成ToolStripMenuItem, Main.创建子零件ToolStripMenuItem, Main.批量修改名称ToolStripMenuItem, Main.批量重命名ToolStripMenuItem,
                     Main.添加后缀名ToolStripMenuItem, Main.保存总成ToolStripMenuItem, Main.添加3DToolStripMenuItem}
        ' There are two sessions that must both be refused: one whose active document is a part,
        ' and one with no documents at all.
        For Each s In {Tree.Replace("active='A100.CATProduct'", "active='E.CATPart'"), "<session/>"}
            Session.Open(s)
            Using d As New Dialogs()
                For Each item In items
                    item.PerformClick()
                Next
                Assert.Equal(Enumerable.Repeat("必须打开一个总成文件才可运行此命令！", items.Length), d.Shown)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub CreateNewAssemblyMakesAProductUnlessTheNameIsEmptyOrOpen()
        Dim app = Session.Open(Tree)
        Using d As New Dialogs("N1", "", "B", Nothing)
            Main.CreateANewASMToolStripMenuItem.PerformClick()
            Main.CreateANewASMToolStripMenuItem.PerformClick()
            Main.CreateANewASMToolStripMenuItem.PerformClick()
            Assert.Equal("已存在名为B的总成文件！", d.Shown.Last())
        End Using
        ' Tree has six documents, so skipping six leaves only what the three clicks added: N1. The
        ' empty name and the existing B add nothing.
        Assert.Equal({"N1"}, app.Session.Root.Elements().Skip(6).Select(Function(e) e.Element("product").Attribute("partNumber").Value))
    End Sub

    <Theory>
    <InlineData("Product")>
    <InlineData("Part")>
    Public Sub CreateChildrenNumbersThemAfterTheParentsChildren(type As String)
        Dim app = Session.Open(Tree)
        ' Either command opens the same children form; the theory only changes which create button
        ' is pressed and which document type is expected.
        If type = "Product" Then Main.创建子总成ToolStripMenuItem.PerformClick() Else Main.创建子零件ToolStripMenuItem.PerformClick()
        Dim f = Forms.FrmCreateChildren, create = If(type = "Product", f.Button1, f.Button2)
        Using d As New Dialogs(Nothing, Nothing, "A100")
            ' Pressing create before a parent is chosen must show the choose-parent message first;
            ' the remaining answers go to the dialogs shown while choosing the parent, ending with
            ' A100.
            create.PerformClick()
            f.CmdChooseFather.PerformClick()
            f.CmdChooseFather.PerformClick()
            Assert.Equal("请先选择父级总成", d.Shown(0))
        End Using
        ' A100 already holds three instances, so two new children are numbered 04 and 05. Each
        ' gets a document named after its part number, such as A100-05.CATPart.
        f.NumericUpDown1.Value = 2
        create.PerformClick()
        Assert.Equal("A100 A100-D.1 A100-E.1 A100-B.1 A100-04 A100-05", Names(app, "A100.CATProduct"))
        Assert.Equal("A100-05", Names(app, "A100-05.CAT" & type))
    End Sub

    <Fact>
    Public Sub ReplaceRenamesRootAndShownComponents()
        Dim app = Session.Open(Tree2)
        Main.批量修改名称ToolStripMenuItem.PerformClick()
        Dim f = Forms.FrmModify
        ' The replacement holds the text it replaces: E, used twice, is replaced once.
        f.FindText.Text = "A1"
        f.RepText.Text = "A1Z"
        Using d As New Dialogs()
            ' Five names change: the root A100, E, B, C and K. Hidden D keeps A100-D.1, and E's
            ' second instance follows its single document.
            f.CmdReplace.PerformClick()
            Assert.Equal({"共替换5个部件名称"}, d.Shown)
        End Using
        Assert.Equal("A1Z00 A100-D.1 A1Z00-E.1 A1Z00-B.1 A1Z00-E.2", Names(app, "A100.CATProduct"))
        Assert.Equal("A1Z00-B A1Z00-C.1 A1Z00-K.1", Names(app, "B.CATProduct"))

        ' An assembly without components: only the root is renamed.
        app = Session.Open("<session active='A.CATProduct'><ProductDocument name='A.CATProduct'><product partNumber='A100'/></ProductDocument></session>")
        ' With no instances the count is 1, and "A100" becomes "Z900".
        Main.批量修改名称ToolStripMenuItem.PerformClick()
        Forms.FrmModify.FindText.Text = "A1"
        Forms.FrmModify.RepText.Text = "Z9"
        Using d As New Dialogs()
            Forms.FrmModify.CmdReplace.PerformClick()
            Assert.Equal({"共替换1个部件名称"}, d.Shown)
        End Using
        Assert.Equal("Z900", Names(app, "A.CATProduct"))
    End Sub

    <Fact>
    Public Sub MultiRenameNumbersByPositionAndStopsOnEmptyInput()
        Dim app = Session.Open(Tree)
        ' Run one ends on the empty answer and run two on Cancel, so neither renames anything. Run
        ' three uses XXXX and "-", and its final message box takes OK.
        Using d As New Dialogs("", "XXXX", Nothing, "XXXX", "-", "OK")
            Main.批量重命名ToolStripMenuItem.PerformClick()
            Main.批量重命名ToolStripMenuItem.PerformClick()
            Assert.Equal("A100 A100-D.1 A100-E.1 A100-B.1", Names(app, "A100.CATProduct"))
            Main.批量重命名ToolStripMenuItem.PerformClick()
            Assert.Equal("共完成5个部件重命名,", d.Shown.Last())
        End Using
        ' Numbers follow sibling position, with hidden D still holding position 1, so E becomes
        ' XXXX-2 and B XXXX-3. B's children extend B's new name with their own positions, which
        ' gives five renames in all.
        Assert.Equal("XXXX A100-D.1 XXXX-2.1 XXXX-3.1", Names(app, "A100.CATProduct"))
        Assert.Equal("XXXX-3 XXXX-3-1.1 XXXX-3-2.1", Names(app, "B.CATProduct"))
    End Sub

    <Fact>
    Public Sub AddSuffixAppendsTheSuffixToRootAndShownComponents()
        Dim app = Session.Open(Tree2)
        Using d As New Dialogs("_01")
            Main.添加后缀名ToolStripMenuItem.PerformClick()
            ' Skip(1) passes over the suffix prompt itself, so the summary is the only other
            ' dialog shown.
            Assert.Equal({"共完成6个部件后缀名添加,"}, d.Shown.Skip(1))
        End Using
        ' E, used twice, takes the suffix once.
        Assert.Equal("A100_01 A100-D.1 A100-E_01.1 A100-B_01.1 A100-E_01.2", Names(app, "A100.CATProduct"))
        Assert.Equal("A100-B_01 A100-C_01.1 A100-K_01.1", Names(app, "B.CATProduct"))
    End Sub

    <Fact>
    Public Sub SaveAsWritesEveryDocumentByPartNumberIntoTheChosenFolder()
        ' The slash makes D's part number unusable as a file name, and the root document is
        ' renamed so that the saved copy is named by part number rather than by document name.
        Dim app = Session.Open(Tree.Replace("'A100-D'", "'A100-D/1'").Replace("A100.CATProduct", "Asm.CATProduct"))
        Dim dir = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim d As Dialogs = Nothing
        ' The save dialog opens inside the menu click, before any Dialogs instance exists, so this
        ' timer answers it. It creates d only afterwards, so d records just the message boxes that
        ' follow.
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                ' The save dialog: type the full path into its file name box and press Save.
                Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal AndAlso x.Visible)
                If f Is Nothing Then Return
                t.Stop()
                d = New Dialogs()
                ' The file name box starts with the root's part number. Only the folder of the
                ' typed path matters, since every file is saved under its own part number.
                f.Controls.OfType(Of ComboBox)().Single(Function(c) c.Text = "A100.CATProduct").Text = IO.Path.Combine(dir, "X.CATProduct")
                f.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Save").PerformClick()
            End Sub
            t.Start()
            Main.保存总成ToolStripMenuItem.PerformClick()
        End Using
        Using d
            Assert.Equal({"名为A100-D/1的文件保存失败，请检查文件名是否合法", "共保存了5个文件"}, d.Shown)
        End Using
        ' D is missing because its save failed, and the other five files sort ordinally with
        ' A100.CATProduct last.
        Assert.Equal({"A100-B.CATProduct", "A100-C.CATPart", "A100-E.CATPart", "A100-K.CATfct", "A100.CATProduct"}, IO.Directory.GetFiles(dir).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(f) f, StringComparer.Ordinal))
        ' The saved assemblies link to the saved copies of their components.
        Dim links = Function(file As String) XDocument.Load(IO.Path.Combine(dir, file)).Descendants("instance").Select(Function(i) CStr(i.Attribute("document")))
        ' D's link keeps its old document name because no copy of D was written.
        Assert.Equal({"D.CATPart", "A100-E.CATPart", "A100-B.CATProduct"}, links("A100.CATProduct"))
        Assert.Equal({"A100-C.CATPart", "A100-K.CATfct"}, links("A100-B.CATProduct"))
        IO.Directory.Delete(dir, True)
        ' The saved assembly stays the active one; the part that failed keeps its name.
        Assert.Equal("A100-D/1", Names(app, "D.CATPart"))
        Using New Dialogs("_01")
            Main.添加后缀名ToolStripMenuItem.PerformClick()
        End Using
        ' The root is now found under A100.CATProduct, and the suffix reaches it, E and B but not
        ' hidden D.
        Assert.Equal("A100_01 A100-D.1 A100-E_01.1 A100-B_01.1", Names(app, "A100.CATProduct"))
    End Sub

    <Fact>
    Public Sub PropertiesAreCreatedOrReadThenSavedUnlessTheDocumentIsUnsaved()
        ' A drawing, which has no product, comes before the parts.
        Dim app = Session.Open(Tree.Replace("<PartDocument name='C.CATPart'>", "<DrawingDocument name='A100.CATDrawing'/><PartDocument name='C.CATPart'>"))
        ' This is a deferred query, so each later Count or Single sees the properties as they are
        ' at that moment.
        Dim props = app.Session.Root.Elements().Single(Function(e) CStr(e.Attribute("name")) = "E.CATPart").Descendants("property")
        ' This is a function, so every use reads Forms.MSP again and follows a form instance
        ' recreated after a save.
        Dim m = Function() Forms.MSP
        Main.添加3DToolStripMenuItem.PerformClick()
        Using d As New Dialogs(Nothing, "A100-E.1", "OK", "A100-C.1", "A100-K.1", "OK")
            ' The first pick gets Nothing and is cancelled, so the form stays open. The second
            ' pick chooses E, which has no properties, so they are created empty.
            m().CmdPick.PerformClick()
            Assert.True(m().Visible)
            m().CmdPick.PerformClick()
            Assert.Equal(11, props.Count(Function(p) p.Attribute("value").Value = ""))
            ' If no user name variable is set, Environ returns Nothing, and the expected designer
            ' becomes "".
            Assert.Equal(If(Environ("username"), ""), m().TDesigner.Text)
            m().TMaterial.Text = "Q235"
            m().CmdSave.PerformClick()
            Main.添加3DToolStripMenuItem.PerformClick()
            ' Picking C, which already has all six properties, loads their values into the boxes
            ' instead of creating them.
            m().CmdPick.PerformClick()
            Assert.Equal({"轴", "Shaft", "王五", "45", "厂", "C-1"}, {m().TChName, m().TEngName, m().TDesigner, m().TMaterial, m().TCompName, m().TDrawingNumber}.Select(Function(b) b.Text))
            m().CmdPick.PerformClick()
            ' Only messages ending in "！" are compared. Saving E reports success, while picking K
            ' reports that its document is unsaved.
            Assert.Equal({"附件属性信息已保存至A100-E中！", "部件A100-K未保存，请保存后重试！"}, d.Shown.Where(Function(x) x.EndsWith("！")))
        End Using
        Assert.Equal("Q235", props.Single(Function(p) p.Attribute("name").Value = "材料").Attribute("value").Value)
    End Sub

End Class
