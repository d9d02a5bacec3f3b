' Builds or refreshes a title block on the background view of the active drawing sheet.
' CreateTitleBlock is the entry point: it stores the selection, view, factory and collections in
' module fields and works out the origin from the paper size, and every other routine reads these,
' so it must run first. If no title block exists, it creates the tables, computes the text
' positions, adds the texts and fills them. If the block exists at another X, because the paper
' size changed, it saves the texts, deletes and rebuilds everything, then writes the saved texts
' back; otherwise it only refreshes the text values.
Partial Module CreateTB

    ''' <summary>
    ''' COM handles, set only by CreateTitleBlock; the other routines use them without checking.
    ''' </summary>
    Dim lSlct, lView, lVisprp
    Dim lF2d, lTexts, lText
    Dim lTables

    ''' <summary>
    ''' Text values indexed 1 to 23, where index i belongs to the text named GBT_Text_i.
    ''' </summary>
    Dim Str(100)
    ''' <summary>
    ''' Row i holds the X in column 0 and the Y in column 1 for GBT_Text_i.
    ''' </summary>
    Dim TextPos(100, 2) 'Store Title TextBox Position

    Dim lH, lW
    Dim OrgX, OrgY, X1, Y1

    Sub CreateTitleBlock()

        lSlct = CATIA.ActiveDocument.Selection
        lVisprp = lSlct.VisProperties
        lView = CATIA.ActiveDocument.Sheets.ActiveSheet.Views.Item("Background View")
        lF2d = lView.Factory2D
        lTexts = lView.Texts
        lTables = lView.Tables

        lW = CATIA.ActiveDocument.Sheets.ActiveSheet.GetPaperWidth
        lH = CATIA.ActiveDocument.Sheets.ActiveSheet.GetPaperHeight

        ' The block is 180 wide and sits 10 in from the right edge; for a sheet 420 wide, OrgX =
        ' 420 - 10 - 180 = 230 and X1 = 314.
        OrgX = lW - 10 - 180
        OrgY = 10

        ' GBT_Table_Thick_3 is placed here (180 - 96 = 84 in from OrgX), which is why its X is
        ' compared with X1 below.
        X1 = OrgX + 84
        Y1 = OrgY

        ' GetItem raises an error when the table is absent, so a nonzero Err.Number below marks a
        ' sheet with no title block yet.
        On Error Resume Next
        Dim lTable As Object
        lTable = lTables.GetItem("GBT_Table_Thick_3")
        If Err.Number Then
            CreateTable()
            InitialOrRePos()
            AddText()
            InitialStr()

            GiveTextValue()

            CATIA.ActiveDocument.Sheets.ActiveSheet.Update() 'Refresh the image
        Else

            ' A different X means the paper width changed since the block was built, so the whole
            ' block is rebuilt at the new origin.
            If lTable.X <> X1 Then
                Dim lTitle As Object
                Dim lPLTable As Object 'save PL information
                lTitle = lTables.getitem("GBT_PL_Title")
                lPLTable = lTables.getitem("GBT_PL_Table")
                ' The temporary names no longer match the GBT_* search in DelAll, which keeps
                ' these two tables from being deleted; they are parked just above the 56-high
                ' Thick_3 table and get their names back afterwards.
                lTitle.name = "Thahaha"
                lPLTable.name = "Theiheihei"
                lTitle.x = OrgX
                lTitle.y = OrgY + 56
                lPLTable.x = OrgX
                lPLTable.y = OrgY + 56 + 14 'Move away....then add new one

                StoreTextValue()

                DelAll()

                ' InitialStr is skipped here, so GiveTextValue writes back the values saved by
                ' StoreTextValue instead of the defaults.
                CreateTable()
                InitialOrRePos()
                AddText()

                GiveTextValue()

                lTitle.name = "GBT_PL_Title"
                lPLTable.name = "GBT_PL_Table"

                CATIA.ActiveDocument.Sheets.ActiveSheet.Update() 'Refresh the image
            Else
                ' This path resets every text to the defaults and product properties, so manual
                ' edits are overwritten.
                InitialStr()
                GiveTextValue()
                CATIA.ActiveDocument.Sheets.ActiveSheet.Update() 'Refresh the image
            End If

        End If
        On Error GoTo 0

    End Sub


    ''' <summary>
    ''' Add appears to take X, Y, rows, columns, row height and column width: Table1 is 4 columns of
    ''' 12 plus 2 of 18, giving 84, which is the gap from OrgX to X1.
    ''' </summary>
    Sub CreateTable()

        Dim lT As Object

        'Table1
        lT = lTables.Add(OrgX, 17, 1, 6, 7, 12)
        lT.Name = "GBT_Table_Thin_1"
        lT.AnchorPoint = 2
        lT.SetColumnSize(3, 18)
        lT.SetColumnSize(6, 18)
        lSlct.Add(lT)

        'Table2
        lT = lTables.Add(OrgX, 52, 1, 6, 7, 10)
        lT.Name = "GBT_Table_Thin_2"
        lT.AnchorPoint = 2
        lT.SetColumnSize(3, 17)
        lT.SetColumnSize(4, 17)
        lT.SetColumnSize(5, 12)
        lT.SetColumnSize(6, 18)
        lSlct.Add(lT)

        'Table3
        lT = lTables.Add(X1, 19.4, 1, 4, 9.3, 6.5)
        lT.Name = "GBT_Table_Thin_3"
        lT.AnchorPoint = 2
        lSlct.Add(lT)

        ' Only the tables selected at this point get SetPick alone; the border and thick tables
        ' added after the Clear also get SetRealWidth(2,1), so selection order decides each
        ' table's line style.
        lVisprp.SetPick(1)
        lSlct.Clear()

        'Table4
        lT = lTables.Add(10, 10, 1, 1, lH - 20, lW - 20)
        lT.Name = "GBT_Table_Bolder"
        lT.AnchorPoint = 2
        lSlct.Add(lT)

        'Table5
        lT = lTables.Add(OrgX, 10, 2, 6, 7, 12)
        lT.Name = "GBT_Table_Thick_1"
        lT.AnchorPoint = 2
        lT.SetColumnSize(3, 18)
        lT.SetColumnSize(6, 18)
        lT.SetRowSize(2, 21)
        lSlct.Add(lT)

        'Table6
        lT = lTables.Add(OrgX, 38, 2, 6, 7, 10)
        lT.Name = "GBT_Table_Thick_2"
        lT.AnchorPoint = 2
        lT.SetColumnSize(3, 17)
        lT.SetColumnSize(4, 17)
        lT.SetColumnSize(5, 12)
        lT.SetColumnSize(6, 18)
        lT.SetRowSize(1, 21)
        lSlct.Add(lT)

        'Table7
        lT = lTables.Add(X1, 10, 5, 4, 7, 10)
        lT.Name = "GBT_Table_Thick_3"
        lT.AnchorPoint = 2
        ' Column widths 26+12+12+46 = 96, and row heights 18+10+9.3+9.3+9.4 = 56, the offset used
        ' above for the parts-list title.
        lT.SetColumnSize(1, 26)
        lT.SetColumnSize(2, 12)
        lT.SetColumnSize(3, 12)
        lT.SetColumnSize(4, 46)

        lT.SetRowSize(1, 18)
        lT.SetRowSize(2, 10)
        lT.SetRowSize(3, 9.3)
        lT.SetRowSize(4, 9.3)
        lT.SetRowSize(5, 9.4)

        lT.MergeCells(1, 1, 2, 3)
        lT.MergeCells(5, 1, 1, 3)

        lT.MergeCells(4, 4, 2, 1)
        lT.MergeCells(2, 4, 2, 1)

        lSlct.Add(lT)

        lVisprp.SetPick(1)
        lVisprp.SetRealWidth(2, 1)
        lSlct.Clear()

    End Sub

    Sub InitialOrRePos()

        ' Each position is an offset from OrgX/OrgY or X1/Y1, so the texts follow the tables when
        ' the origin moves.
        TextPos(1, 0) = OrgX + 6
        TextPos(1, 1) = OrgY + 3.5
        TextPos(2, 0) = OrgX + 6
        TextPos(2, 1) = OrgY + 3.5 + 7
        TextPos(3, 0) = OrgX + 6
        TextPos(3, 1) = OrgY + 3.5 + 21
        TextPos(4, 0) = OrgX + 5
        TextPos(4, 1) = OrgY + 3.5 + 28

        TextPos(5, 0) = OrgX + 18
        TextPos(5, 1) = OrgY + 3.5 + 21
        TextPos(6, 0) = OrgX + 15
        TextPos(6, 1) = OrgY + 3.5 + 28

        TextPos(7, 0) = OrgX + 33
        TextPos(7, 1) = OrgY + 3.5 + 21
        TextPos(8, 0) = OrgX + 28.5
        TextPos(8, 1) = OrgY + 3.5 + 28

        TextPos(9, 0) = OrgX + 48
        TextPos(9, 1) = OrgY + 3.5
        TextPos(10, 0) = OrgX + 48
        TextPos(10, 1) = OrgY + 3.5 + 21
        TextPos(11, 0) = OrgX + 45.5
        TextPos(11, 1) = OrgY + 3.5 + 28

        TextPos(12, 0) = OrgX + 60
        TextPos(12, 1) = OrgY + 3.5 + 21
        TextPos(13, 0) = OrgX + 60
        TextPos(13, 1) = OrgY + 3.5 + 28

        TextPos(14, 0) = OrgX + 75
        TextPos(14, 1) = OrgY + 3.5 + 21
        TextPos(15, 0) = OrgX + 75
        TextPos(15, 1) = OrgY + 3.5 + 28

        TextPos(16, 0) = X1 + 25
        TextPos(16, 1) = Y1 + 4.7
        TextPos(17, 0) = X1 + 13
        TextPos(17, 1) = Y1 + 4.65 + 18.7
        TextPos(18, 0) = X1 + 26 + 6
        TextPos(18, 1) = Y1 + 4.65 + 18.7
        TextPos(19, 0) = X1 + 38 + 6
        TextPos(19, 1) = Y1 + 4.65 + 18.7
        TextPos(20, 0) = X1 + 25
        TextPos(20, 1) = Y1 + 42

        TextPos(21, 0) = X1 + 73
        TextPos(21, 1) = Y1 + 9
        TextPos(22, 0) = X1 + 73
        TextPos(22, 1) = Y1 + 28
        TextPos(23, 0) = X1 + 73
        TextPos(23, 1) = Y1 + 47

    End Sub

    Sub DelAll()
        ' Selects every element whose name starts with GBT_, including all texts and tables in the
        ' block.
        lSlct.Search("name=GBT_*,all")
        lSlct.Delete()
    End Sub

    Sub InitialStr()

        Str(1) = "工艺"
        Str(2) = "审核"
        Str(3) = "设计"
        Str(4) = "标记"
        Str(5) = Environ("username")
        Str(6) = "处数"
        ' Year, two-digit month and two-digit day joined with no separators.
        Str(7) = Format(Today, "yyyy") & Format(Month(Today), "00") & Format(Today, "dd")
        Str(8) = "分区"
        Str(9) = "批准"
        Str(10) = "标准化"
        Str(11) = "更改文件号"
        Str(12) = "(签名)"
        Str(13) = "签名"
        Str(14) = "(年月日)"
        Str(15) = "年月日"
        Str(16) = "（共 张   第 张）"
        Str(17) = "阶段标记"
        Str(18) = "重量"
        Str(19) = "比例"
        Str(20) = "材料标记"
        Str(21) = "图样代号"
        Str(22) = "图样名称"
        Str(23) = "单位名称"

        ' Runs last so that product properties override the defaults set above.
        GetSpecialInfo()

    End Sub

    Sub GetSpecialInfo()

        Dim oViews
        Dim oView
        Dim oDoc 'Current Document
        Dim oProd 'Corresponding Product

        Dim pps
        Dim pm
        Dim pmn
        Dim pme
        Dim pdd
        Dim psn
        Dim ptc


        On Error Resume Next
        oViews = CATIA.ActiveDocument.Sheets.ActiveSheet.Views
        ' Index 3 is the first view after the main and background views; its linked document gives
        ' the product name.
        oView = oViews.Item(3)
        oDoc = oView.GenerativeBehavior.Document
        ' The product document is looked up by the view's document name plus the .CATProduct
        ' extension.
        oProd = CATIA.Documents.Item(oDoc.Name & ".CATProduct").Product
  
        pps = oProd.UserRefProperties
        pm = pps.Item("材料") 'Material Code
        pmn = pps.Item("中文名称") 'Chinese Name
        pme = pps.Item("英文名称") 'English Name
        pdd = pps.Item("设计者") 'Designer
        psn = pps.Item("单位名称") 'Society Name
        ptc = pps.Item("图样代号")

        If pm.Value <> "" Then Str(20) = pm.Value
        If pdd.Value <> "" Then Str(5) = pdd.Value
        ' Both names are joined on two lines when either one is non-empty.
        If pmn.Value <> "" Or pme.Value <> "" Then Str(22) = pmn.Value & vbNewLine & pme.Value
        If psn.Value <> "" Then Str(23) = psn.Value
        If ptc.Value <> "" Then Str(21) = ptc.Value
        On Error GoTo 0

    End Sub

    Sub GiveTextValue()
        Dim i
        For i = 1 To 23
            ' Assumes texts GBT_Text_1 to GBT_Text_23 already exist, as added by AddText.
            lText = lTexts.GetItem("GBT_Text_" & i) 'Named GBT_Text_i
            lText.Text = Str(i)
        Next

    End Sub

    ''' <summary>
    ''' Reads the current texts into Str so that GiveTextValue can restore them after DelAll and the
    ''' rebuild.
    ''' </summary>
    Sub StoreTextValue() 'Only use then Existed, to store the text before delete all
        Dim i

        For i = 1 To 23
            lText = lTexts.GetItem("GBT_Text_" & i)
            Str(i) = lText.Text
        Next
    End Sub

End Module
