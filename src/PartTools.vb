Module PartTools

    ''' <summary>
    ''' Deletes every body of the active part that holds no shape, sketch or geometrical set; the
    ''' main body always stays.
    ''' </summary>
    Sub DeleteEmptyBody()
        Dim Part1, Body1, Selection
        Dim Count = 0
        Part1 = CATIA.ActiveDocument.Part
        Selection = CATIA.ActiveDocument.Selection
        Selection.Clear()
        For Each Body1 In Part1.Bodies
            If Body1.Name <> Part1.MainBody.Name And Body1.Shapes.Count = 0 And Body1.Sketches.Count = 0 And Body1.HybridBodies.Count = 0 Then
                Selection.Add(Body1)
                Count += 1
            End If
        Next
        If Count > 0 Then Selection.Delete()
        MsgBox("共删除了" & Count & "个空body", vbOKOnly, "CatTool")
    End Sub

    ''' <summary>
    ''' Makes a new product named as the active part, holding one new part per body of it, in order:
    ''' each part is named as its body and gets a copy of that body's result, without link.
    ''' </summary>
    Sub Allpart2Product()
        Dim PartDoc, Product1, Body1, Component, NewPartDoc
        Dim Count = 0
        PartDoc = CATIA.ActiveDocument
        Product1 = CATIA.Documents.Add("Product").Product
        Product1.PartNumber = PartDoc.Product.PartNumber
        For Each Body1 In PartDoc.Part.Bodies
            Component = Product1.Products.AddNewComponent("Part", Body1.Name)
            NewPartDoc = Component.ReferenceProduct.Parent
            PartDoc.Selection.Clear()
            PartDoc.Selection.Add(Body1)
            PartDoc.Selection.Copy()
            NewPartDoc.Selection.Clear()
            NewPartDoc.Selection.Add(NewPartDoc.Part)
            NewPartDoc.Selection.PasteSpecial("CATPrtResultWithOutLink")
            Count += 1
        Next
        MsgBox("共生成了" & Count & "个零件", vbOKOnly, "CatTool")
    End Sub
End Module
