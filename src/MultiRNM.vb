Module MultiRNM
    ''' <summary>
    ''' Appends one suffix to the root's and every shown component's part number, then gives each
    ''' such instance a unique name "&lt;part number&gt;.&lt;n&gt;".
    ''' </summary>
    Public Sub AddDress()
        Dim g As String
        Dim docProduct, subProduct, oVisProperties As Object
        ' Level d of the walk keeps its Products collection in speTreeItems(d) and its 1-based
        ' position in itemnumber(d); level 0 is never visited, so nesting can go 99 levels deep.
        Dim speTreeItems(99) As Object
        Dim itemnumber(99) As Object
        Dim Product1, Product2, Product3, part1, part2, Selection, Currentflag As Object
        Dim rowIndex As Integer
        Dim i As Object
        Dim InputName As Object
        Dim j As Object
        Dim Suffixed As New List(Of String) 'Part numbers that have the suffix already
        g = InputBox("输入要添加的后缀字符", "Input program name:", "_01")
        If g = "" Then
            Exit Sub
        End If

        Selection = CATIA.activedocument.selection
        oVisProperties = Selection.visproperties

        j = 0

        docProduct = CATIA.activedocument.product
        docProduct.ApplyWorkMode(2)
        InputName = docProduct.partnumber

        Product1 = InputName & g
        CATIA.activedocument.product.partnumber = Product1
        CATIA.activedocument.product.name = Product1
        j = j + 1

        speTreeItems(1) = CATIA.activedocument.product.products
        subProduct = 1

        For rowIndex = 0 To 99
            itemnumber(rowIndex) = 1
        Next rowIndex


        ' This loop ends through the Exit While below, once backtracking climbs above level 1, or
        ' at once when the root has no components.
        While speTreeItems(subProduct).count > 0
            docProduct = speTreeItems(subProduct).item(itemnumber(subProduct))

            Selection.add(docProduct)
            oVisProperties.Getshow(Currentflag)

            ' Components with show state 1 keep their names, but their children are still visited,
            ' because the descent below sits outside this If.
            If Currentflag <> 1 Then

                InputName = docProduct.partnumber
                ' A part used several times shares one part number, which takes the suffix once.
                If Suffixed.Contains(InputName) Then
                    Product1 = InputName
                Else
                    Product1 = InputName & g
                    Suffixed.Add(Product1)
                End If
                docProduct.partnumber = Product1

                On Error Resume Next
                ' The instance is renamed inside the document that holds its parent's reference
                ' product, found by name.
                Product2 = docProduct.parent.parent.referenceproduct.parent.name
                Product3 = CATIA.documents.item(Product2)
                part1 = Product3.product.products
                part2 = part1.item(docProduct.name)
                i = 1
                ' Instance names must be unique under one parent, so a clash raises an error and
                ' the next number is tried, e.g. "Bolt_01.1" taken gives "Bolt_01.2". A failed
                ' lookup leaves the instance as it is, and so does a rename that fails once for
                ' each sibling, since names alone cannot make it fail that often.
                If Err.Number = 0 Then
                    While i <= speTreeItems(subProduct).count
                        Err.Clear()
                        part2.name = Product1 & "." & i
                        If Err.Number = 0 Then Exit While
                        i = i + 1
                    End While
                End If
                On Error GoTo 0
                j = j + 1
            End If

            ' Clearing the selection makes the next Getshow read only the next component.
            Selection.clear()
            If docProduct.products.count > 0 Then
                subProduct = subProduct + 1
                speTreeItems(subProduct) = docProduct.products
            Else
                If itemnumber(subProduct) = speTreeItems(subProduct).count Then
                    Do While True
                        ' Resetting to 1 makes a later descent into another subtree start at its
                        ' first child.
                        itemnumber(subProduct) = 1
                        subProduct = subProduct - 1
                        If subProduct = 0 Then
                            Exit While
                        End If
                        itemnumber(subProduct) = itemnumber(subProduct) + 1
                        If itemnumber(subProduct) <= speTreeItems(subProduct).Count Then Exit Do
                    Loop
                Else
                    itemnumber(subProduct) = itemnumber(subProduct) + 1
                End If
            End If
        End While

        If j > 0 Then
            MsgBox("共完成" & j & "个部件后缀名添加,", MsgBoxStyle.OkOnly, "CatTool")
        End If
    End Sub
    Public Sub MultiRename()
        Dim g As String
        Dim ConnectChar As Object
        Dim docProduct, subProduct, oVisProperties As Object
        Dim speTreeItems(99) As Object
        Dim itemnumber(99) As Object
        Dim Product1, Product2, Product3, part1, part2, Selection, Currentflag As Object
        Dim rowIndex As Integer
        Dim i As Object
        Dim InputName As Object
        Dim j As Object
        g = InputBox("输入项目代号", "Input program name:", "XXXX")
        If g = "" Then
            Exit Sub
        End If
        ConnectChar = InputBox("输入父子级名称直接的连接符：", "Input connect char", "-")
        If ConnectChar = "" Then
            Exit Sub
        End If

        Selection = CATIA.activedocument.selection
        oVisProperties = Selection.visproperties

        j = 0

        InputName = CATIA.activedocument.product.partnumber

        Product1 = g
        CATIA.activedocument.product.partnumber = Product1
        CATIA.activedocument.product.name = Product1
        j = j + 1

        speTreeItems(1) = CATIA.activedocument.product.products
        subProduct = 1

        For rowIndex = 0 To 99
            itemnumber(rowIndex) = 1
        Next rowIndex


        While speTreeItems(subProduct).count > 0
            docProduct = speTreeItems(subProduct).item(itemnumber(subProduct))

            Selection.add(docProduct)
            oVisProperties.Getshow(Currentflag)

            If Currentflag <> 1 Then

                InputName = docProduct.partnumber
                ' A parent is renamed before its children are visited, so with project "XXXX" and
                ' "-" the third child of the root becomes "XXXX-3" and its second child
                ' "XXXX-3-2". Positions count hidden siblings too, and a hidden parent keeps its
                ' old part number.
                Product1 = docProduct.parent.parent.partnumber & ConnectChar & itemnumber(subProduct)

                docProduct.partnumber = Product1

                On Error Resume Next
                Product2 = docProduct.parent.parent.referenceproduct.parent.name
                Product3 = CATIA.documents.item(Product2)
                part1 = Product3.product.products
                part2 = part1.item(docProduct.name)
                i = 1
                If Err.Number = 0 Then
                    While i <= speTreeItems(subProduct).count
                        Err.Clear()
                        part2.name = Product1 & "." & i
                        If Err.Number = 0 Then Exit While
                        i = i + 1
                    End While
                End If
                On Error GoTo 0
                j = j + 1
            End If

            Selection.clear()
            If docProduct.products.count > 0 Then
                subProduct = subProduct + 1
                speTreeItems(subProduct) = docProduct.products
            Else
                If itemnumber(subProduct) = speTreeItems(subProduct).count Then
                    Do While True
                        itemnumber(subProduct) = 1
                        subProduct = subProduct - 1
                        If subProduct = 0 Then
                            Exit While
                        End If
                        itemnumber(subProduct) = itemnumber(subProduct) + 1
                        If itemnumber(subProduct) <= speTreeItems(subProduct).Count Then Exit Do
                    Loop
                Else
                    itemnumber(subProduct) = itemnumber(subProduct) + 1
                End If
            End If
        End While

        If j > 0 Then
            MsgBox("共完成" & j & "个部件重命名,", MsgBoxStyle.OkOnly, "CatTool")
        End If
    End Sub

End Module
