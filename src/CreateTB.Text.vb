Partial Module CreateTB

    Sub AddText()
        Dim i

        For i = 1 To 23
            lText = lTexts.Add("", TextPos(i, 0), TextPos(i, 1))
            lText.Name = "GBT_Text_" & i 'Named GBT_Text_i, as GiveTextValue finds it
            lText.AnchorPosition = 5 'Middle center on TextPos
            lText.SetFontSize(0, 0, 3.5)
        Next
    End Sub

    Sub DeleteTitleBlock() '删除所有GBT_表格及文字
        lSlct = CATIA.ActiveDocument.Selection
        DelAll()
    End Sub

    Sub DeleteDetail() '只删除明细栏
        lSlct = CATIA.ActiveDocument.Selection
        lSlct.Search("name=GBT_PL_*,all")
        lSlct.Delete()
    End Sub

End Module
