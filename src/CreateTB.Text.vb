Partial Module CreateTB
    ' Placeholder until the title block's texts and the delete commands are written.
    Sub AddText()
    End Sub

    Sub DeleteTitleBlock()
    End Sub

    Sub DeleteDetail()
    End Sub
End Module

Public Class EdtTbIfo
    Inherits Form
End Class
