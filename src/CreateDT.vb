''' <summary>
''' Builds a parts list for the active CATIA drawing by editing it in Excel. CreateDetail first
''' checks that the title block table exists among the second view's tables, then opens a new Excel
''' sheet with a two-row header. If a parts table is already on the drawing, CreateDetail copies it
''' into the sheet from row 4. WriteDetailInfo later reads the sheet back and builds the header
''' table if it is missing, or otherwise deletes the old parts table. It then adds a new parts
''' table, fills it and closes Excel. WriteDetailInfo relies on the lTables and Excel objects that
''' CreateDetail sets, so CreateDetail must run first.
''' </summary>
Module CreateDT

    Dim Workbook
    Dim Sheet

    Dim PLTable
    Dim PLTitle
    Dim X2, Y2
    Dim ListCount

    Dim lSlct, lVisPrp, lTables

    Sub CreateDetail() '创建明细表模板

        ' Kept at module level because WriteDetailInfo looks up and adds tables through this same
        ' collection.
        lTables = CATIA.activedocument.sheets.activesheet.views.item(2).tables

        On Error Resume Next
        ' With errors ignored, a failed lookup leaves lTitleTable empty, so the check below stops
        ' when no title block has been drawn.
        Dim lTitleTable = lTables.GetItem("GBT_Table_Thick_3")
        If IsNothing(lTitleTable) = True Then
            MsgBox("请先创建标题栏！", , "CatTool")
            Exit Sub
        End If
        On Error GoTo 0


        Excel = CreateObject("Excel.application") '启动EXCEL
        Workbook = Excel.workbooks.Add
        Sheet = Workbook.Sheets.Item(1)
        Sheet.Name = "Edit Part List"
        Excel.Visible = True
        ' Text format keeps entries such as codes exactly as typed.
        Sheet.Columns("A:H").NumberFormatLocal = "@" '设置为文本格式
        Excel.Range("F2:G2").Merge
        Excel.Range("A2:A3").Merge
        Excel.Range("B2:B3").Merge
        Excel.Range("C2:C3").Merge
        Excel.Range("D2:D3").Merge
        Excel.Range("E2:E3").Merge
        Excel.Range("H2:H3").Merge
        Excel.cells(2, 1) = "序号"
        Excel.cells(2, 2) = "代号"
        Excel.cells(2, 3) = "名称"
        Excel.cells(2, 4) = "数量"
        Excel.cells(2, 5) = "材料"
        Excel.cells(2, 6) = "质量"
        Excel.cells(3, 6) = "单件"
        Excel.cells(3, 7) = "总重"
        Excel.cells(2, 8) = "备注"
        Excel.cells(1, 1) = "编辑完成后请返回工具主界面，点击按钮将明细表信息写入图纸"
        Excel.Range("A4").Select
        '-------------------------------------------------------------------------------示例----
        On Error Resume Next
        ' Cleared first so that a failed lookup does not leave a table from an earlier run in the
        ' variable.
        PLTable = Nothing
        PLTable = lTables.GetItem("GBT_PL_Table")
        If IsNothing(PLTable) = True Then '判断是否已有明细表
            Exit Sub
        Else
            Dim i, j

            For i = 1 To PLTable.NumberOfRows
                For j = 1 To 8
                    ' The sheet's first data row takes the table's last row: with 3 rows, sheet
                    ' rows 4, 5 and 6 get table rows 3, 2 and 1, which WriteDetailInfo reverses
                    ' back.
                    Excel.cells(i + 3, j) = PLTable.GetCellString(PLTable.NumberOfRows - i + 1, j) '这里暂时使用小号在前 跟常用方式相反
                Next
            Next
        End If
        On Error GoTo 0
    End Sub

    Sub WriteDetailInfo() '将Excel中的数据写入明细表


        lSlct = CATIA.activedocument.selection
        lVisPrp = lSlct.visproperties
        Dim i, j
        i = 4

        On Error Resume Next
        ListCount = 0
        Do While True
            ' The scan stops at the first empty column-A cell from row 4; an error while reading
            ' is taken to mean a cell is still in edit mode.
            If Excel.cells(i, 1).value <> "" Then
                If Err.Number <> 0 Then
                    MsgBox("请确保Excel中的单元格未处于编辑状态后重试！", , "CatTool")
                    Exit Sub
                End If
                ' ListCount ends as the value in the last filled column-A cell, not a count of
                ' rows; rows numbered 1, 2, 3 give 3, and that value sets the new table's row
                ' count.
                ListCount = Excel.cells(i, 1).value
                i = i + 1
            Else
                Excel.visible = False
                MainFrm.CmdWrite.Visible = False
                Exit Do
            End If
        Loop
        On Error GoTo 0

        If ListCount > 0 Then

            ' The column widths 8+40+40+8+40+12+12+20 add up to 180, so the tables end 10 from the
            ' paper's right edge.
            X2 = CATIA.ActiveDocument.Sheets.ActiveSheet.GetPaperWidth - 10 - 180
            Y2 = 66
            On Error Resume Next
            PLTitle = Nothing
            PLTitle = lTables.GetItem("GBT_PL_Title")
            If IsNothing(PLTitle) = True Then
                ' Arguments are position, 2 rows, 8 columns, row height 7 and column width 5; the
                ' widths are reset below.
                PLTitle = lTables.Add(X2, Y2, 2, 8, 7, 5)
                PLTitle.Name = "GBT_PL_Title"
                PLTitle.AnchorPoint = 2
                For i = 1 To PLTitle.numberofrows
                    For j = 1 To PLTitle.numberofcolumns
                        PLTitle.SetCellAlignment(i, j, 4)
                        PLTitle.GetCellObject(i, j).setfontsize(0, 0, 5)
                    Next
                Next
                PLTitle.SetColumnSize(1, 8)
                PLTitle.SetColumnSize(2, 40)
                PLTitle.SetColumnSize(3, 40)
                PLTitle.SetColumnSize(4, 8)
                PLTitle.SetColumnSize(5, 40)
                PLTitle.SetColumnSize(6, 12)
                PLTitle.SetColumnSize(7, 12)
                PLTitle.SetColumnSize(8, 20)
                ' Columns 1–5 and 8 span both header rows, while the cell at row 2, column 6 spans
                ' two columns so one label covers the single and total weight columns.
                PLTitle.MergeCells(1, 1, 2, 1)
                PLTitle.MergeCells(1, 2, 2, 1)
                PLTitle.MergeCells(1, 3, 2, 1)
                PLTitle.MergeCells(1, 4, 2, 1)
                PLTitle.MergeCells(1, 5, 2, 1)
                PLTitle.MergeCells(2, 6, 1, 2)
                PLTitle.MergeCells(1, 8, 2, 1)
                PLTitle.SetCellString(1, 1, "序" & vbCrLf & "号")
                PLTitle.SetCellString(1, 2, "代  号")
                PLTitle.SetCellString(1, 3, "名  称")
                PLTitle.SetCellString(1, 4, "数" & vbCrLf & "量")
                PLTitle.SetCellString(1, 5, "材  料")
                PLTitle.SetCellString(1, 6, "单件")
                PLTitle.SetCellString(1, 7, "总重")
                PLTitle.SetCellString(2, 6, "重量")
                PLTitle.SetCellString(1, 8, "备注")
                lSlct = CATIA.activedocument.selection
                lSlct.Add(PLTitle)
                lVisPrp = lSlct.visproperties
                lVisPrp.SetRealWidth(2, 1)
                lSlct.Clear()
            Else
                ' When the header already exists, the old parts table is found by name and deleted
                ' so it can be rebuilt with the new row count.
                lSlct.Search("name=GBT_PL_Table,all")
                lSlct.Delete()
            End If
            On Error GoTo 0

            ' Raised 14, the height of the two 7-high header rows, so the parts rows stack
            ' directly on the header.
            PLTable = lTables.Add(X2, Y2 + 14, ListCount, 8, 8, 8)
            PLTable.SetColumnSize(2, 40)
            PLTable.SetColumnSize(3, 40)
            PLTable.SetColumnSize(4, 8)
            PLTable.SetColumnSize(5, 40)
            PLTable.SetColumnSize(6, 12)
            PLTable.SetColumnSize(7, 12)
            PLTable.SetColumnSize(8, 20)
            PLTable.Name = "GBT_PL_Table"
            PLTable.AnchorPoint = 2
            lSlct.Add(PLTable)
            lVisPrp.SetRealWidth(2, 1)
            lSlct.Clear()

            For i = 1 To Val(ListCount)
                For j = 1 To 8
                    ' Sheet row 4 (i = 1) goes to table row ListCount, so the first entry sits at
                    ' the bottom next to the header.
                    PLTable.SetCellString(ListCount - i + 1, j, Excel.cells(i + 3, j).value)
                    PLTable.SetCellAlignment(ListCount - i + 1, j, 4)
                    PLTable.GetCellObject(i, j).setfontsize(0, 0, 5)
                Next
            Next
        End If
        ' Alerts are turned off so Quit closes the unsaved workbook without a save prompt.
        Excel.DisplayAlerts = False
        Excel.Quit()
        Excel = Nothing

    End Sub

End Module
