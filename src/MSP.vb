' A form reads and edits a set of user-defined string properties on a CATIA product or part. On
' load it keeps the active document's selection. CmdPick_Click has the user pick an element, finds
' the open document whose product has the same part number, then fetches or creates the properties
' and fills the text boxes. CmdSave_Click writes six of those boxes back through the property
' objects the pick stored in the class fields, so a pick must come before a save. Closing the form
' shows MainFrm again.
Option Explicit
Public Class MSP
    ''' <summary>
    ''' These fields carry the selection, picked product and property objects from CmdPick_Click to
    ''' CmdSave_Click. Leixing to Beizhu are fetched or created at pick time, but no text box reads
    ''' or writes them.
    ''' </summary>
    Dim lSlct, lPro, lParas, lMaterial, lDesigner, lChName, lEngName As Object
    Dim lCompName, lDrawingNumber, Leixing, Banben, Biaomian, Yanse, Beizhu As Object

    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click
        ' With Resume Next, any failed assignment leaves Err set. The failure message is then
        ' shown instead of the success one.
        On Error Resume Next
        lChName.Value = TChName.Text
        lEngName.Value = TEngName.Text
        lDesigner.Value = TDesigner.Text
        lMaterial.Value = TMaterial.Text
        lCompName.Value = TCompName.Text
        lDrawingNumber.Value = TDrawingNumber.Text
        If Err.Number = 0 Then
            MsgBox("附件属性信息已保存至" & lPro.partnumber & "中！", vbOKOnly, "CatTool")
        Else
            MsgBox("保存属性信息失败，请先保存文件 " & lPro.partnumber, vbOKOnly, "CatTool")
        End If
        On Error GoTo 0
        ' Closing raises MSP_Closed, which shows MainFrm.
        Me.Close()
    End Sub

    Private Sub OP1_CheckedChanged(sender As Object, e As EventArgs) Handles OP1.CheckedChanged
        ' The name label, name box and pick button appear and disappear together, driven by OP1.
        If OP1.Checked = True Then
            LbNm.Visible = True
            TName.Visible = True
            CmdPick.Visible = True
        Else
            LbNm.Visible = False
            TName.Visible = False
            CmdPick.Visible = False
        End If


    End Sub

    Private Sub MSP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Left = MainFrm.Left
        Me.Top = MainFrm.Top
        ' The selection is taken once, from whichever document is active at load. Every later pick
        ' uses it.
        lSlct = CATIA.ActiveDocument.Selection
    End Sub

    Private Sub MSP_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        MainFrm.Show()
    End Sub

    Private Sub CmdPick_Click(sender As Object, e As EventArgs) Handles CmdPick.Click
        ' The form is hidden while the user picks in CATIA, and it is shown again after the fields
        ' are filled, or when the pick is cancelled.
        Me.Hide()
        Dim lStatus As Object
        ' The filter allows only the Product and Part types to be picked.
        Dim elst(1) As Object
        elst(0) = "Product"
        elst(1) = "Part"

        lStatus = lSlct.SelectElement2(elst, "Select product to be modified", False)
        ' Redo, Undo and Cancel end the pick with nothing loaded and the form shown again.
        If lStatus = "Redo" Or lStatus = "Undo" Or lStatus = "Cancel" Then Me.Show() : Exit Sub
        ' Only the first selected item is used.
        lPro = lSlct.item(1).value

        Dim aDoc
        On Error Resume Next
        For Each aDoc In CATIA.Documents
            ' Documents are matched by part number, and the first match wins. A document without a
            ' product, such as a drawing, raises in the test, which Resume Next carries into the
            ' block: it is passed over there.
            Err.Clear()
            If aDoc.product.PartNumber = lPro.partnumber Then
                If Err.Number Then Continue For

                ' Mid starts six characters before the end, so a 12-character name gives start 7
                ' and returns its last six characters.
                If Mid(aDoc.name, Len(aDoc.name) - 6 + 1) = "CATfct" Then
                    MsgBox("部件" & lPro.partnumber & "未保存，请保存后重试！", vbOKOnly, "CatTool")
                    MainFrm.Show()
                    Me.Close()
                    Exit Sub
                Else
                    lParas = aDoc.product.UserRefProperties
                End If

                Exit For
            End If
        Next
        On Error GoTo 0
        TName.Text = lPro.partnumber

        On Error Resume Next
        ' Whether "中文名称" exists decides the path for the whole set. If it is missing, all eleven
        ' properties are created empty; otherwise each one is fetched by name.
        lChName = lParas.Item("中文名称")
        If Err.Number Then
            lChName = lParas.CreateString("中文名称", "")
            lEngName = lParas.CreateString("英文名称", "")
            lDesigner = lParas.CreateString("设计者", "")
            lMaterial = lParas.CreateString("材料", "")
            lCompName = lParas.CreateString("单位名称", "")
            lDrawingNumber = lParas.CreateString("图样代号", "")
            '附加属性
            Leixing = lParas.CreateString("类型", "")
            Banben = lParas.CreateString("版本", "")
            Biaomian = lParas.CreateString("表面处理", "")
            Yanse = lParas.CreateString("颜色", "")
            Beizhu = lParas.CreateString("备注", "")
        Else
            lEngName = lParas.Item("英文名称")
            lDesigner = lParas.Item("设计者")
            lMaterial = lParas.Item("材料")
            lCompName = lParas.Item("单位名称")
            lDrawingNumber = lParas.Item("图样代号")
            '附加属性
            Leixing = lParas.Item("类型")
            Banben = lParas.Item("版本")
            Biaomian = lParas.Item("表面处理")
            Yanse = lParas.Item("颜色")
            Beizhu = lParas.Item("备注")
        End If
        TChName.Text = lChName.Value
        TEngName.Text = lEngName.Value
        ' An empty designer value is shown as the login user name from the environment.
        If lDesigner.Value = "" Then
            TDesigner.Text = Environ("username")
        Else
            TDesigner.Text = lDesigner.Value
        End If

        TMaterial.Text = lMaterial.Value
        TCompName.Text = lCompName.Value
        TDrawingNumber.Text = lDrawingNumber.Value
        On Error GoTo 0
        ' The form is shown again only after every box is filled.
        Me.Show()
    End Sub

End Class
