<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class FoundationTests

    <Fact>
    Public Sub AboutNamesTheExpiryDateOfTheTrial()
        SY = True
        Using d As New Dialogs()
            Main.关于ToolStripMenuItem.PerformClick()
            Assert.Equal("当前为试用版，将于" & YXQ & "失效" & vbNewLine & "请联系作者张三 QQ：123456789 购买正式版", d.Shown.Single())
        End Using
        Assert.True(YXQ < Today)
    End Sub

    <Fact>
    Public Sub StartSaysTheTrialHasEndedAndExits()
        Dim session = IO.Path.GetTempFileName()
        IO.File.Copy("../../../../stubs/session.xml", session, True)
        ' Mono runs the built assembly in its own process; UseShellExecute must be False for
        ' EnvironmentVariables to reach it.
        Dim start As New Diagnostics.ProcessStartInfo("mono", GetType(MainFrm).Assembly.Location) With {.UseShellExecute = False}
        start.EnvironmentVariables("CATIA_SESSION") = session
        Using program = Diagnostics.Process.Start(start)
            ' The message waits for its answer: Return is pressed until the program has ended.
            For i = 1 To 30
                If program.WaitForExit(1000) Then Exit For
                ' Each round waits up to a second, then has xdotool press Return on the open
                ' message box; after 30 rounds the program counts as hung.
                Diagnostics.Process.Start("xdotool", "key Return").WaitForExit()
            Next
            Assert.True(program.HasExited, "still running")
            ' Exit code 0 means the trial ending is an orderly exit.
            Assert.Equal(0, program.ExitCode)
        End Using
        ' The process worked on a copy of the session file, and the copy must match the original,
        ' so ending the trial left the session untouched.
        Assert.Equal(IO.File.ReadAllText("../../../../stubs/session.xml"), IO.File.ReadAllText(session))
    End Sub

    <Theory>
    <InlineData("Housing\Cover.PartBody", "Cover")>
    <InlineData("Cover.PartBody", "Cover")>
    <InlineData("Housing\Tools\Pin", "Pin")>
    <InlineData("PartBody", "PartBody")>
    Public Sub CutNameKeepsTheLastSegmentWithoutThePartBodySuffix(name As String, expected As String)
        ' Keeps the text after the last backslash and drops a trailing .PartBody; a bare PartBody
        ' has no dot and comes back as is.
        Assert.Equal(expected, CutName(name))
    End Sub

End Class
