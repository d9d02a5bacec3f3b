Module PartTools
    ' Placeholder until the part tools are written.
    Sub DeleteEmptyBody()
    End Sub

    Sub Allpart2Product()
    End Sub
End Module
