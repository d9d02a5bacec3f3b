''' <summary>
''' Saves the active CATIA product's document and every component document beneath it to SavPath,
''' each named by its part number plus its original extension. The tree is walked without recursion:
''' NameArray1 holds the Products collection at each depth, NameArrayNums1 the 1-based position
''' within it, and NumsIndex1 the current depth. Assembly documents are collected as they are saved
''' and saved again after the walk. A count of saved files is reported at the end.
''' </summary>
Module SaveOutName

    Sub SaveDocNames()
        Dim Product1

        Dim I
        Dim NameArray1(99)
        Dim NameArrayNums1(99)
        Dim NumsIndex1
        Dim OriProd
        Dim CATTemp
        Dim FileExt

        Dim FullFileName

        Dim SaveNum

        Dim PartNum
        Dim Doc
        Dim Assemblies As New List(Of Object) 'Saved assemblies, saved again at the end


        Product1 = CATIA.ActiveDocument.Product
        Product1.ApplyWorkMode(2)
        OriProd = Product1.Products
        CATIA.DisplayFileAlerts = False
        NumsIndex1 = 0
        SaveNum = 0
        PartNum = Product1.partnumber
        FullFileName = Product1.referenceproduct.parent.name
        ' Mid from the last dot keeps the dot, so "Top.CATProduct" gives ".CATProduct".
        FileExt = Mid(FullFileName, InStrRev(FullFileName, "."))
        Doc = CATIA.documents.item(FullFileName)
        Doc.saveas(SavPath & PartNum & FileExt)
        Assemblies.Add(Doc)
        SaveNum = SaveNum + 1
        NameArray1(1) = OriProd

        NumsIndex1 = 1
        ' Each depth starts at position 1, and Count is the last valid position.
        For I = 0 To 99
            NameArrayNums1(I) = 1
        Next
        On Error Resume Next
StartX1:
        Err.Clear()
        ' If the item cannot be fetched, the walk ends here.
        CATTemp = NameArray1(NumsIndex1).item(NameArrayNums1(NumsIndex1))
        If Err.Number Then
            GoTo QuitX
        End If

        PartNum = CATTemp.partnumber
        FullFileName = CATTemp.referenceproduct.parent.name
        FileExt = Mid(FullFileName, InStrRev(FullFileName, "."))
        Doc = CATIA.documents.item(FullFileName)
        On Error Resume Next
        Doc.saveas(SavPath & PartNum & FileExt)
        If Err.Number Then
            MsgBox("名为" & PartNum & "的文件保存失败，请检查文件名是否合法", , "CatTool")
        Else
            SaveNum = SaveNum + 1
            If CATTemp.Products.count > 0 Then Assemblies.Add(Doc)
        End If
        On Error GoTo 0

        '查找是否已进入一个子装配中
        If CATTemp.Products.count > 0 Then
            NumsIndex1 = NumsIndex1 + 1
            NameArray1(NumsIndex1) = CATTemp.Products
        Else
            If NameArrayNums1(NumsIndex1) = NameArray1(NumsIndex1).Count Then
' Climb until a parent has an unvisited child. For example, at depth 2 after position 3 of 3, with
' depth 1 at position 2 of 2, depth 1 moves to 3, which is past its Count, so the walk climbs to
' depth 0 and quits.
Gain1:
                NameArrayNums1(NumsIndex1) = 1
                NumsIndex1 = NumsIndex1 - 1
                If NumsIndex1 = 0 Then GoTo QuitX
                NameArrayNums1(NumsIndex1) = NameArrayNums1(NumsIndex1) + 1
                If NameArrayNums1(NumsIndex1) <= NameArray1(NumsIndex1).Count Then GoTo StartX1
                GoTo Gain1
            Else
                NameArrayNums1(NumsIndex1) = NameArrayNums1(NumsIndex1) + 1
            End If
        End If

        GoTo StartX1
        On Error GoTo 0
QuitX:
        ' An assembly is saved before its components take their new file names, so it is saved
        ' again once they all have them, and its file then links to the saved copies.
        For Each Doc In Assemblies
            Doc.saveas(SavPath & Doc.name)
        Next

        MsgBox("共保存了" & SaveNum & "个文件", , "CatTool")
        CATIA.DisplayFileAlerts = True


    End Sub
    Private Function CheckChinese(Text) As Boolean
        Dim I
        Dim Flag As Object = 0
        For I = 1 To Len(Text)
            ' Text with no character whose Asc code is negative returns True, and so does empty
            ' Text.
            If Asc(Mid(Text, I, 1)) < 0 Then
                Flag = Flag + 1
            End If
        Next
        If Flag = 0 Then
            CheckChinese = True
        Else
            CheckChinese = False
        End If
    End Function
End Module
