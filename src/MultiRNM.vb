''' <summary>
''' Walks the active CATIA product tree depth-first and renames each component whose GetShow flag is
''' not 1, along with the root. AddSuffix appends a typed suffix to part numbers. MultiRename builds
''' part numbers from the parent's part number, a connector and the position. Both subs keep an
''' explicit stack instead of recursion: speTreeItems holds the child collection at each depth and
''' itemnumber holds the 1-based position being visited there. After each part number change, the
''' instance name is set to that number plus the first free ".n" under the same parent, and a
''' message box reports the count.
''' </summary>
Module MultiRNM
    Public Sub AddSuffix()
        Dim Suffix As String
        Dim docProduct, Level, oVisProperties As Object
        ' Slot 0 of each array is never read as a collection, and depth 1 is the root's children,
        ' so the tree may nest at most 99 levels.
        Dim speTreeItems(99) As Object
        Dim itemnumber(99) As Object
        Dim NewName, DocName, ParentDoc, Siblings, Instance, Selection, Currentflag As Object
        Dim rowIndex As Integer
        Dim i As Object
        Dim OldName As Object
        Dim Count As Object
        Dim Suffixed As New List(Of String) 'Part numbers that have the suffix already
        ' Cancel also returns an empty string, so it ends the sub before anything is renamed.
        Suffix = InputBox("输入要添加的后缀字符", "Input program name:", "_01")
        If Suffix = "" Then
            Exit Sub
        End If

        Selection = CATIA.activedocument.selection
        oVisProperties = Selection.visproperties

        Count = 0

        docProduct = CATIA.activedocument.product
        docProduct.ApplyWorkMode(2)
        OldName = docProduct.partnumber

        ' The root is renamed and counted first, so Count is at least 1 by the time the message
        ' check runs.
        NewName = OldName & Suffix
        CATIA.activedocument.product.partnumber = NewName
        CATIA.activedocument.product.name = NewName
        Count = Count + 1

        speTreeItems(1) = CATIA.activedocument.product.products
        Level = 1

        ' CATIA collections are 1-based, so every level starts at item 1; backtracking resets a
        ' level to 1 before leaving it, which keeps this true on re-entry.
        For rowIndex = 0 To 99
            itemnumber(rowIndex) = 1
        Next rowIndex


        ' This loop ends through the Exit While below, once backtracking climbs above level 1, or
        ' at once when the root has no components.
        While speTreeItems(Level).count > 0
            docProduct = speTreeItems(Level).item(itemnumber(Level))

            Selection.add(docProduct)
            ' GetShow fills Currentflag by reference; a component with flag 1 keeps its names, but
            ' the code below still descends into its children.
            oVisProperties.Getshow(Currentflag)

            If Currentflag <> 1 Then

                OldName = docProduct.partnumber
                ' A part used several times shares one part number, which takes the suffix once.
                If Suffixed.Contains(OldName) Then
                    NewName = OldName
                Else
                    NewName = OldName & Suffix
                    Suffixed.Add(NewName)
                End If
                docProduct.partnumber = NewName

                On Error Resume Next
                ' The sibling lookup reads the document name from the reference product of the
                ' component's parent product and resolves the instance there; any failure leaves
                ' Err set and skips the rename loop below.
                DocName = docProduct.parent.parent.referenceproduct.parent.name
                ParentDoc = CATIA.documents.item(DocName)
                Siblings = ParentDoc.product.products
                Instance = Siblings.item(docProduct.name)
                i = 1
                ' Instance names must be unique under one parent, so a clash raises an error and
                ' the next number is tried, e.g. "Bolt_01.1" taken gives "Bolt_01.2". A failed
                ' lookup leaves the instance as it is, and so does a rename that fails once for
                ' each sibling, since names alone cannot make it fail that often.
                If Err.Number = 0 Then
                    While i <= speTreeItems(Level).count
                        Err.Clear()
                        Instance.name = NewName & "." & i
                        If Err.Number = 0 Then Exit While
                        i = i + 1
                    End While
                End If
                On Error GoTo 0
                Count = Count + 1
            End If

            Selection.clear()
            ' Descending pushes the child collection; itemnumber at the new level is already 1.
            If docProduct.products.count > 0 Then
                Level = Level + 1
                speTreeItems(Level) = docProduct.products
            Else
                ' Backtracking on the last item: e.g. finishing item 2 of 2 at level 3 resets it,
                ' moves to level 2 and advances; if level 2 is exhausted too, it climbs again, and
                ' reaching level 0 ends the outer While.
                If itemnumber(Level) = speTreeItems(Level).count Then
                    Do While True
                        itemnumber(Level) = 1
                        Level = Level - 1
                        If Level = 0 Then
                            Exit While
                        End If
                        itemnumber(Level) = itemnumber(Level) + 1
                        If itemnumber(Level) <= speTreeItems(Level).Count Then Exit Do
                    Loop
                Else
                    itemnumber(Level) = itemnumber(Level) + 1
                End If
            End If
        End While

        ' Count was incremented for the root, so this message always appears.
        If Count > 0 Then
            MsgBox("共完成" & Count & "个部件后缀名添加,", MsgBoxStyle.OkOnly, "CatTool")
        End If
    End Sub
    Public Sub MultiRename()
        Dim Code As String
        Dim ConnectChar As Object
        Dim docProduct, Level, oVisProperties As Object
        Dim speTreeItems(99) As Object
        Dim itemnumber(99) As Object
        Dim NewName, DocName, ParentDoc, Siblings, Instance, Selection, Currentflag As Object
        Dim rowIndex As Integer
        Dim i As Object
        Dim Count As Object
        Code = InputBox("输入项目代号", "Input program name:", "XXXX")
        If Code = "" Then
            Exit Sub
        End If
        ConnectChar = InputBox("输入父子级名称直接的连接符：", "Input connect char", "-")
        If ConnectChar = "" Then
            Exit Sub
        End If

        Selection = CATIA.activedocument.selection
        oVisProperties = Selection.visproperties

        Count = 0

        NewName = Code
        ' The root takes the code itself as both part number and instance name, becoming the
        ' prefix for every generated name.
        CATIA.activedocument.product.partnumber = NewName
        CATIA.activedocument.product.name = NewName
        Count = Count + 1

        speTreeItems(1) = CATIA.activedocument.product.products
        Level = 1

        For rowIndex = 0 To 99
            itemnumber(rowIndex) = 1
        Next rowIndex


        ' Same stack traversal and termination as in AddSuffix.
        While speTreeItems(Level).count > 0
            docProduct = speTreeItems(Level).item(itemnumber(Level))

            Selection.add(docProduct)
            oVisProperties.Getshow(Currentflag)

            If Currentflag <> 1 Then

                ' The parent product is visited before its children, so its new name is already in
                ' place. With code "XXXX" and connector "-", the third child becomes "XXXX-3" and
                ' its first child "XXXX-3-1". Positions count hidden siblings too, so numbers can
                ' skip.
                NewName = docProduct.parent.parent.partnumber & ConnectChar & itemnumber(Level)

                docProduct.partnumber = NewName

                On Error Resume Next
                DocName = docProduct.parent.parent.referenceproduct.parent.name
                ParentDoc = CATIA.documents.item(DocName)
                Siblings = ParentDoc.product.products
                Instance = Siblings.item(docProduct.name)
                i = 1
                ' Same instance renaming as in AddSuffix: try ".1", ".2" and so on until a name is
                ' accepted or the sibling count is reached.
                If Err.Number = 0 Then
                    While i <= speTreeItems(Level).count
                        Err.Clear()
                        Instance.name = NewName & "." & i
                        If Err.Number = 0 Then Exit While
                        i = i + 1
                    End While
                End If
                On Error GoTo 0
                Count = Count + 1
            End If

            Selection.clear()
            If docProduct.products.count > 0 Then
                Level = Level + 1
                speTreeItems(Level) = docProduct.products
            Else
                If itemnumber(Level) = speTreeItems(Level).count Then
                    Do While True
                        itemnumber(Level) = 1
                        Level = Level - 1
                        If Level = 0 Then
                            Exit While
                        End If
                        itemnumber(Level) = itemnumber(Level) + 1
                        If itemnumber(Level) <= speTreeItems(Level).Count Then Exit Do
                    Loop
                Else
                    itemnumber(Level) = itemnumber(Level) + 1
                End If
            End If
        End While

        ' The root was counted before the loop, so Count is at least 1 and the total always
        ' appears.
        If Count > 0 Then
            MsgBox("共完成" & Count & "个部件重命名,", MsgBoxStyle.OkOnly, "CatTool")
        End If
    End Sub

End Module
