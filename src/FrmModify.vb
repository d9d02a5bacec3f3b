Public Class FrmModify
    Dim MainPro, MainPrs 'Occurrence

    Private Sub CmdReplace_Click(sender As Object, e As EventArgs) Handles CmdReplace.Click
        '递归引用
        Dim ObjCol(99), LoopNum(99) 'Collection
        Dim ObjIn 'Occurrence
        Dim n, count

        Dim Visibility 'Occurrence
        Dim Sel 'Collection
        Dim SelVP 'VISPROPERTIES

        Dim UpName, TMPnm 'String
        Dim Replaced As New List(Of String) 'Part numbers already replaced

        Sel = CATIA.activedocument.selection
        SelVP = Sel.visproperties
        TMPnm = ""
        MainPro = CATIA.activedocument.product
        MainPrs = MainPro.products

        MainPro.ApplyWorkMode(2)

        n = 0
        count = 0

        TMPnm = MainPro.partnumber
        UpName = Replace(TMPnm, FindText.Text, RepText.Text)
        MainPro.Partnumber = UpName
        MainPro.name = UpName
        ' The root counts only if its part number actually changed.
        If UpName <> TMPnm Then count = count + 1

        ObjCol(1) = MainPrs
        n = 1
        For m = 0 To 99
            LoopNum(m) = 1
        Next
        ' An assembly without components ends the walk at once.
        Do While ObjCol(n).Count > 0
            ' ObjCol(n) and LoopNum(n) form a stack holding the collection and its 1-based index
            ' at each depth; more than 99 levels overflows it.
            ObjIn = ObjCol(n).item(LoopNum(n))
            Sel.add(ObjIn)
            ' Components whose show state is 1 keep their names, but their children are still
            ' visited.
            SelVP.getshow(Visibility)

            If Visibility <> 1 Then
                TMPnm = ObjIn.partnumber
                ' A part used several times shares one part number, which is replaced once.
                If Replaced.Contains(TMPnm) Then
                    UpName = TMPnm
                Else
                    UpName = Replace(TMPnm, FindText.Text, RepText.Text)
                    Replaced.Add(UpName)
                End If
                ObjIn.Partnumber = UpName
                On Error Resume Next
                Dim TmpDoc
                TmpDoc = CATIA.documents.item(ObjIn.parent.parent.referenceproduct.parent.name)
                Dim TmpProd, m
                TmpProd = TmpDoc.product.products.item(ObjIn.name)
                m = 1
                ' Each attempt appends the next suffix, .1, .2 and so on, until the rename raises
                ' no error. A failed lookup leaves the instance as it is, and so does a rename that
                ' fails once for each sibling, since names alone cannot make it fail that often.
                If Err.Number = 0 Then
                    Do
                        Err.Clear()
                        TmpProd.name = UpName & "." & m
                        If Err.Number = 0 Then Exit Do
                        m = m + 1
                    Loop Until m > ObjCol(n).Count
                End If
                On Error GoTo 0
                If TMPnm <> UpName Then count = count + 1
            End If
            Sel.clear()

            If ObjIn.products.Count > 0 Then
                n = n + 1
                ObjCol(n) = ObjIn.products
            ElseIf LoopNum(n) = ObjCol(n).Count Then
                ' Resets this level, then backs up to the first ancestor with items left; reaching
                ' depth 0 ends the walk.
                Do
                    LoopNum(n) = 1
                    n = n - 1
                    If n = 0 Then Exit Do
                    LoopNum(n) = LoopNum(n) + 1
                    If LoopNum(n) <= ObjCol(n).Count Then Exit Do
                Loop
                If n = 0 Then Exit Do
            Else
                LoopNum(n) = LoopNum(n) + 1
            End If
        Loop
        If count > 0 Then MsgBox("共替换" & count & "个部件名称", MsgBoxStyle.OkOnly, "CatTool")
        Me.Close()
    End Sub

    Private Sub FrmModify_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        MainFrm.Show()
    End Sub

    Private Sub FrmModify_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Left = MainFrm.Left
        Me.Top = MainFrm.Top
    End Sub
End Class
