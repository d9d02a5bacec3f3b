''' <summary>Attaches the program to a CATIA stand-in holding the session given as XML.</summary>
Friend Module Session

    ''' <summary>The program's main window, as its modules reach it (not shown: its Load ends a trial).</summary>
    Public ReadOnly Property Main As MainFrm
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.MainFrm
        End Get
    End Property

    Public Function Open(xml As String) As CatiaStub.Application
        Dim path = IO.Path.GetTempFileName()
        IO.File.WriteAllText(path, xml)
        Dim app As New CatiaStub.Application(path)
        CATIA = app
        Return app
    End Function

End Module
