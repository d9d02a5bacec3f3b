Module BOM
    ' Placeholder until the BOM jobs are written.
    Sub ExportBOM()
    End Sub

    Sub SynBOM()
    End Sub
End Module
