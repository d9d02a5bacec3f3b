''' <summary>
''' Runs the three part commands on a part whose six bodies differ in content and naming, then
''' checks the bodies left behind, the components built and the counts reported. PartXml is opened
''' fresh in each test, so every command starts from the same six bodies. BodyNames reads their
''' names back in document order. Dialogs answers the prompts, and its Shown list captures the count
''' message each command ends with.
''' </summary>
Public Class PartToolsTests

    ''' <summary>
    ''' PartBody is the main body and is empty; Body.3 and Body.6 are empty; Body.5 holds only a
    ''' sketch; the two bodies with backslash paths hold content.
    ''' </summary>
    Private Const PartXml = "<session active='F600.CATPart'>" &
        "<ProductDocument name='A100.CATProduct'><product partNumber='A100' /></ProductDocument>" &
        "<PartDocument name='F600.CATPart'><product partNumber='F600' /><part>" &
        "<body name='PartBody' main='1' />" &
        "<body name='Housing\Cover.PartBody'><shape name='Pad.1' /><sketch name='Sketch.1' /></body>" &
        "<body name='Body.3' />" &
        "<body name='Tools\Pin'><set name='Geometrical Set.1' /></body>" &
        "<body name='Body.5'><sketch name='Sketch.2' /></body>" &
        "<body name='Body.6' />" &
        "</part></PartDocument></session>"

    Private Shared Function BodyNames(app As CatiaStub.Application, doc As String) As String()
        Return app.Session.Root.Elements().Single(Function(d) CStr(d.Attribute("name")) = doc).
            Element("part").Elements("body").Select(Function(b) CStr(b.Attribute("name"))).ToArray()
    End Function

    <Fact>
    Public Sub DeleteEmptyBodyDeletesTheEmptyBodiesButTheMainOne()
        Dim app = Session.Open(PartXml)
        Using d As New Dialogs("OK")
            Main.删除空几何体ToolStripMenuItem.PerformClick()
            Assert.Equal({"共删除了2个空body"}, d.Shown)
        End Using
        ' Body.3 and Body.6 are gone. PartBody stays, though empty, because it is the main body,
        ' and Body.5 stays because a sketch counts as content.
        Assert.Equal({"PartBody", "Housing\Cover.PartBody", "Tools\Pin", "Body.5"}, BodyNames(app, "F600.CATPart"))
    End Sub

    <Fact>
    Public Sub Allpart2ProductMakesAProductWithOnePartPerBody()
        Session.Open(PartXml)
        ' Yes confirms the conversion and OK closes the count message.
        Using d As New Dialogs("Yes", "OK")
            Main.零件转总成ToolStripMenuItem.PerformClick()
            Assert.Equal("共生成了6个零件", d.Shown.Last())
        End Using
        Dim product = CATIA.ActiveDocument.Product
        Assert.Equal("F600", product.PartNumber)
        Dim bodies = CATIA.Documents.Item("F600.CATPart").Part.Bodies
        ' There is one component per body, in body order, including the main body, for six.
        Assert.Equal(bodies.Count, product.Products.Count)
        For i = 1 To bodies.Count
            Dim component = product.Products.Item(i)
            Assert.Equal(bodies.Item(i).Name, component.PartNumber)
            ' The new part keeps its own empty PartBody; the pasted body, with its content, is beside it.
            Dim pasted = New XElement(DirectCast(component.ReferenceProduct.Parent.Part.Bodies.Item(2), CatiaStub.Node).El)
            Assert.Equal("CATPrtResultWithOutLink", CStr(pasted.Attribute("pasted")))
            ' The pasted attribute records the paste mode and is cleared before the comparison.
            pasted.SetAttributeValue("pasted", Nothing)
            Dim source = New XElement(DirectCast(bodies.Item(i), CatiaStub.Node).El)
            ' The main flag belongs only to the source's PartBody and is not carried into the
            ' copy.
            source.SetAttributeValue("main", Nothing)
            Assert.True(XNode.DeepEquals(source, pasted), pasted.ToString())
        Next
    End Sub

    <Fact>
    Public Sub AllpartTreeCutterCutsAndCountsTheBodyNames()
        Dim app = Session.Open(PartXml)
        Using d As New Dialogs("OK")
            Main.AllpartToolStripMenuItem.PerformClick()
            Assert.Equal({"共简化了2个body命名"}, d.Shown)
        End Using
        ' Only the two names with a backslash path or a .PartBody suffix change; names that are
        ' already plain are not counted.
        Assert.Equal({"PartBody", "Cover", "Body.3", "Pin", "Body.5", "Body.6"}, BodyNames(app, "F600.CATPart"))
    End Sub

    <Fact>
    Public Sub PartToolsNeedAnActivePart()
        ' With the product as the active document, all three commands must stop at their guard.
        Dim app = Session.Open(PartXml.Replace("active='F600.CATPart'", "active='A100.CATProduct'"))
        Dim before = app.Session.ToString()
        Using d As New Dialogs("OK", "OK", "OK")
            Main.删除空几何体ToolStripMenuItem.PerformClick()
            Main.零件转总成ToolStripMenuItem.PerformClick()
            Main.AllpartToolStripMenuItem.PerformClick()
            Assert.Equal(Enumerable.Repeat("必须打开一个Part文件才可运行此命令！", 3), d.Shown)
        End Using
        ' The whole serialized session is compared, showing that no command changed any document.
        Assert.Equal(before, app.Session.ToString())
    End Sub

End Class
