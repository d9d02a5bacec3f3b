''' <summary>Attaches the program to a CATIA stand-in holding the session given as XML.</summary>
Friend Module Session

    Private Detached As MainFrm

    ''' <summary>
    ''' The program's main window, as its modules and forms reach it. Tests begin behind the trial
    ''' check: its Load (the check and the attach to CATIA) is taken off, so that a form that shows
    ''' the main window again when it closes does not end the test run.
    ''' </summary>
    Public ReadOnly Property Main As MainFrm
        Get
            Dim form = Global.WindowsApplication1.My.MyProject.Forms.MainFrm
            If form IsNot Detached Then
                Dim load = GetType(MainFrm).GetMethod("Form1_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, load), EventHandler)
                Detached = form
            End If
            Return form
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
