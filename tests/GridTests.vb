''' <summary>
''' Exercises the grid-line command on a one-view drawing: the lines and labels it places, the
''' messages that stop it, and the two numeric helpers it uses. Drawing builds the session, marks
''' the requested view active, and lets a test choose the Front view's scale and plane. Els and N
''' read the produced elements and their numbers back as invariant-culture doubles. Dialogs answers
''' the confirmation and spacing prompts in order, so the answers given decide how far the command
''' gets.
''' </summary>
Public Class GridTests

    ''' <summary>A drawing whose active view is the one named so; the Front view is projected along Z.</summary>
    Private Shared Function Drawing(active As String, Optional scale As String = "1", Optional plane As String = "1 0 0 0 1 0") As CatiaStub.Application
        Dim app = Session.Open("<session active=""A.CATDrawing""><ProductDocument name=""A.CATProduct""><product partNumber=""A"" /></ProductDocument>" &
            "<DrawingDocument name=""A.CATDrawing""><sheet name=""Sheet.1"" width=""420"" height=""297"" active=""1""><view name=""Main View"" />" &
            "<view name=""Background View"" /><view name=""Front view"" scale=""" & scale & """ x=""210"" y=""160"" angle=""0"" frame=""10 410 30 290"" plane=""" &
            plane & """ document=""A.CATProduct"" /></sheet></DrawingDocument></session>")
        ' The view is marked active after the XML is built, so exactly one view carries active=1.
        app.Session.Descendants("view").Single(Function(v) CStr(v.Attribute("name")) = active).SetAttributeValue("active", "1")
        Return app
    End Function

    Private Shared Function Els(app As CatiaStub.Application, tag As String) As List(Of XElement)
        Return app.Session.Descendants(tag).ToList()
    End Function

    Private Shared Function N(e As XElement, attr As String) As Double
        ' Invariant culture parses values such as 0.5 and 4.6 the same on any locale.
        Return Double.Parse(CStr(e.Attribute(attr)), Globalization.CultureInfo.InvariantCulture)
    End Function

    <Theory>
    <InlineData("1", 5, 3)>
    <InlineData("0.5", 9, 5)>
    Public Sub GridLinesAndLabelsCoverTheFrameOfTheActiveView(scale As String, xLines As Integer, yLines As Integer)
        Dim app = Drawing("Front view", scale)
        ' s turns sheet millimetres into view units; at scale 0.5 it is 2, doubling the
        ' half-extents to 400 and 260.
        Dim s = 1 / Double.Parse(scale, Globalization.CultureInfo.InvariantCulture)
        ' The answers confirm and then give a spacing of 100; both prompts count as shown
        ' messages.
        Using d As New Dialogs("OK", "100")
            Main.百格线工具ToolStripMenuItem.PerformClick()
            Assert.Equal(2, d.Shown.Count)
        End Using
        ' Frame 400 x 260 on the sheet around the view origin: x within +-200 s, y within +-130 s.
        Dim lines = Els(app, "line")
        ' At scale 1, X lines run at -200 to 200 in steps of 100 (5) and Y lines at -100 to 100
        ' (3); at scale 0.5 they make 9 and 5.
        Assert.Equal(xLines + yLines, lines.Count)
        Dim texts = Els(app, "text").ToDictionary(Function(t) CStr(t.Attribute("name")))
        ' Each line has a start label and an end label.
        Assert.Equal(2 * lines.Count, texts.Count)
        For Each l In lines
            ' Substring(18) strips the JALBERIO_GRD_Line_ prefix and leaves the label, X or Y plus
            ' the coordinate, such as X100.
            Dim lbl = CStr(l.Attribute("name")).Substring(18)
            Dim c = Double.Parse(lbl.Substring(1))
            Assert.Equal(0, c Mod 100)
            Assert.Equal("1", CStr(l.Attribute("width")))
            Dim st = texts("JALBERIO_GRD_Start_txt_" & lbl), en = texts("JALBERIO_GRD_End_txt_" & lbl)
            Assert.Equal(lbl, st.Value)
            Assert.Equal(lbl, en.Value)
            Assert.Equal("3", CStr(st.Attribute("anchor")))
            Assert.Equal(N(l, "x2"), N(en, "x"), 6)
            ' The end label sits exactly on the line's second point.
            Assert.Equal(N(l, "y2"), N(en, "y"), 6)
            If lbl.StartsWith("X") Then
                Assert.True(Math.Abs(c) <= 200 * s)
                ' An X line spans the frame's y range plus 50 at each end; at scale 1 it runs from
                ' -180 to 180.
                Assert.Equal({c, -130 * s - 50, c, 130 * s + 50}, {N(l, "x1"), N(l, "y1"), N(l, "x2"), N(l, "y2")})
                ' The start label sits 2 s below the line's start and is turned 90 degrees.
                Assert.Equal({c, -130 * s - 50 - 2 * s, 90}, {N(st, "x"), N(st, "y"), N(st, "angle")})
            Else
                Assert.True(Math.Abs(c) <= 130 * s)
                Assert.Equal({-200 * s - 50, c, 200 * s + 50, c}, {N(l, "x1"), N(l, "y1"), N(l, "x2"), N(l, "y2")})
                ' A Y line's start label sits 4.6 s left of its start, level with the line.
                Assert.Equal(-200 * s - 50 - 4.6 * s, N(st, "x"), 6)
                Assert.Equal(c, N(st, "y"))
            End If
        Next
    End Sub

    <Theory>
    <InlineData("Main View", "1 0 0 0 1 0", "当前文件无激活的视图，请激活想要绘制百格线的视图后再运行本程序")>
    <InlineData("Background View", "1 0 0 0 1 0", "当前文件无激活的视图，请激活想要绘制百格线的视图后再运行本程序")>
    <InlineData("Front view", "1 0 0 0 1 0", "您已取消操作", "Cancel")>
    <InlineData("Front view", "0.6 0.8 0 0 0 1", "只有以绝对坐标的正x向，正y向，正z向投影的视图才可以绘制百格线", "OK", "100")>
    <InlineData("Front view", "1 0 0 0 1 0", "输入的间距值无效", "OK", "")>
    <InlineData("Front view", "1 0 0 0 1 0", "输入的间距值无效", "OK", "0.4")>
    Public Sub NothingIsDrawnWithoutAUserViewAConfirmationAnAxisViewOrAValidSpacing(active As String, plane As String, message As String, ParamArray answers() As String)
        ' Each case stops at a different check: no user view active (Main View and Background View
        ' count as none), a cancelled confirmation, a plane off the axes, or an empty or 0.4
        ' spacing. The last message names the reason, and nothing is drawn.
        Dim app = Drawing(active, plane:=plane)
        Using d As New Dialogs(answers)
            Main.百格线工具ToolStripMenuItem.PerformClick()
            Assert.Equal(message, d.Shown.Last())
        End Using
        Assert.Empty(Els(app, "line"))
        Assert.Empty(Els(app, "text"))
    End Sub

    <Fact>
    Public Sub TheCommandNeedsADrawing()
        Session.Open("<session active=""A.CATProduct""><ProductDocument name=""A.CATProduct""><product partNumber=""A"" /></ProductDocument></session>")
        Using d As New Dialogs()
            Main.百格线工具ToolStripMenuItem.PerformClick()
            Assert.Equal("必须打开一个Drawing文件才可运行此命令！", d.Shown.Single())
        End Using
    End Sub

    <Fact>
    Public Sub LinesRunAlongTheLongerOfTheTwoCornerSegmentsOverhangingHalfASpacing()
        ' Axes turned in the view plane: X = 100 meets the frame's corners 1-2 on 476 mm, 3-4 on
        ' 164; Y = 100 meets them on 32 and 448.
        Dim app = Drawing("Front view", plane:="0.6 0.8 0 -0.8 0.6 0")
        Using d As New Dialogs("OK", "100")
            Main.百格线工具ToolStripMenuItem.PerformClick()
        End Using
        Dim ends = Function(name As String) Els(app, "line").Single(Function(l) CStr(l.Attribute("name")) = name) _
            .Attributes().Skip(1).Take(4).Select(Function(a) Math.Round(CDbl(a.Value), 6)).ToArray()
        ' The longer segment, 476, plus 50 at each end gives 576, the distance between these
        ' endpoints (460.8 across, 345.6 up); for Y100, 448 plus 100 gives 548.
        Assert.Equal({-170.4, -252.8, 290.4, 92.8}, ends("JALBERIO_GRD_Line_X100"))
        Assert.Equal({244.4, -159.2, -84.4, 279.2}, ends("JALBERIO_GRD_Line_Y100"))
    End Sub

    <Fact>
    Public Sub TransformCoordMapsViewPointsBackThroughTheInverseMatrix()
        Dim glb(2) As Double
        ' The result glb solves M times glb equals the input: (2, 11, 0) gives (0.6*2 + 0.8*11,
        ' -0.8*2 + 0.6*11) = (10, 5).
        NetLine.CATTransformCoord(New Double(,) {{0.6, 0.8, 0}, {-0.8, 0.6, 0}, {0, 0, 1}}, New Double() {10, 5, 0}, glb)
        Assert.Equal({2.0, 11.0, 0.0}, glb.Select(Function(v) Math.Round(v, 9)))
        ' This matrix is not orthogonal, so the check needs a true inverse rather than a
        ' transpose: (1, 2, 3) gives (2, 8, 1 + 3).
        NetLine.CATTransformCoord(New Double(,) {{2, 0, 0}, {0, 4, 0}, {1, 0, 1}}, New Double() {2, 8, 4}, glb)
        Assert.Equal({1.0, 2.0, 3.0}, glb.Select(Function(v) Math.Round(v, 9)))
    End Sub

    <Fact>
    Public Sub InvcosGivesDegreesRoundedToHundredths()
        ' ToDeg reads pi, which the job sets first.
        Drawing("Main View")
        Using d As New Dialogs()
            ' Main View is active, so the command stops at its first check.
            Main.百格线工具ToolStripMenuItem.PerformClick()
        End Using
        ' acos 0.75 is 41.4096 degrees, which rounds to 41.41.
        Assert.Equal({0.0, 60.0, 90.0, 120.0, 180.0, 41.41}, {1, 0.5, 0, -0.5, -1, 0.75}.Select(Function(x) CDbl(NetLine.Invcos(x))))
        ' One radian is 57.2958 degrees, so this equality holds only with rounding.
        Assert.Equal(57.3, NetLine.ToDeg(1))
    End Sub

End Class
