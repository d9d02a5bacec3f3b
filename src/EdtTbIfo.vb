''' <summary>
''' Edits seven texts of the title block in the Background View of the active sheet. At load it
''' copies GBT_Text_5, 7, 16, 20, 21, 22 and 23 into the text boxes, and Save writes each box back
''' to the same text, updates the sheet and closes. Only the first lookup is guarded: if it fails,
''' the user is told to create a title block and the form closes. lTexts is set at load and reused
''' by Save, and every close brings the main window back.
''' </summary>
Public Class EdtTbIfo
    Dim lTexts

    Private Sub EdtTbIfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Left = MainFrm.Left
        Me.Top = MainFrm.Top
        lTexts = CATIA.ActiveDocument.Sheets.ActiveSheet.Views.Item("Background View").Texts

        ' GetItem raises when the title block has no texts yet.
        On Error Resume Next
        TDesigner.Text = lTexts.GetItem("GBT_Text_5").Text
        If Err.Number Then
            MsgBox("请先创建标题栏！", vbOKOnly, "CatTool")
            Me.Close()
            Exit Sub
        End If
        On Error GoTo 0
        TDate.Text = lTexts.GetItem("GBT_Text_7").Text
        TSheets.Text = lTexts.GetItem("GBT_Text_16").Text
        TMaterial.Text = lTexts.GetItem("GBT_Text_20").Text
        TDrawingNumber.Text = lTexts.GetItem("GBT_Text_21").Text
        TDrawingName.Text = lTexts.GetItem("GBT_Text_22").Text
        TCompName.Text = lTexts.GetItem("GBT_Text_23").Text
    End Sub

    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click
        lTexts.GetItem("GBT_Text_5").Text = TDesigner.Text
        lTexts.GetItem("GBT_Text_7").Text = TDate.Text
        lTexts.GetItem("GBT_Text_16").Text = TSheets.Text
        lTexts.GetItem("GBT_Text_20").Text = TMaterial.Text
        lTexts.GetItem("GBT_Text_21").Text = TDrawingNumber.Text
        lTexts.GetItem("GBT_Text_22").Text = TDrawingName.Text
        lTexts.GetItem("GBT_Text_23").Text = TCompName.Text
        CATIA.ActiveDocument.Sheets.ActiveSheet.Update() 'Refresh the image
        Me.Close()
    End Sub

    Private Sub EdtTbIfo_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        MainFrm.Show()
    End Sub
End Class
