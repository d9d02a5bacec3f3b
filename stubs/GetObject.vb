' Stand-in for attaching to a running CATIA, compiled in only off Windows, where the runtime's
' GetObject finds no ActiveX host. The program's GetObject calls bind to this one first.
Module HostObjects

    ''' <summary>
    ''' For "catia.application", the CATIA stand-in holding the session file that CATIA_SESSION
    ''' names; without such a file, and for any other class, the runtime's GetObject, which raises
    ''' as when no CATIA runs.
    ''' </summary>
    Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
        Dim session = Environ("CATIA_SESSION")
        If LCase([Class]) = "catia.application" AndAlso session <> "" AndAlso IO.File.Exists(session) Then
            Return New CatiaStub.Application(session)
        End If
        Return Interaction.GetObject(PathName, [Class])
    End Function

End Module
