Partial Module NetLine
    ' Placeholder until the grid is written.
    Public Sub CATViewProperties()
    End Sub

    Public Sub CATGenerateGrid()
    End Sub
End Module
