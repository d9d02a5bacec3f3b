''' <summary>
''' Exports the active product's bill of materials to a new Excel sheet, and later writes the edited
''' sheet back into the product. ListTree rebuilds the two shared collections on each run. ExportBOM
''' leaves the workbook open in the shared Excel variable, and SynBOM reads that same workbook, so
''' SynBOM must run after ExportBOM. Rows are matched to components by the part number in column B.
''' </summary>
Module BOM

    ' The six properties that MSP edits, in the BOM's columns 4 to 9.
    Dim Props() As String = {"中文名称", "英文名称", "设计者", "材料", "单位名称", "图样代号"}

    ' Every component of the active product by part number, and the part numbers in tree order.
    Dim lPNs As List(Of String)
    Dim lPros As Dictionary(Of String, List(Of Object))

    ''' <summary>
    ''' Walks depth-first over every instance at every level. A part number keeps the place of its
    ''' first appearance, and each occurrence is appended to its list. So a part used twice inside a
    ''' subassembly that itself appears twice yields four entries.
    ''' </summary>
    Sub ListProducts(lPro) '遍历所有层级的部件
        Dim lPN As String, lChild
        For Each lChild In lPro.Products
            lPN = lChild.PartNumber
            If Not lPros.ContainsKey(lPN) Then
                lPNs.Add(lPN)
                lPros.Add(lPN, New List(Of Object))
            End If
            lPros(lPN).Add(lChild)
            ListProducts(lChild)
        Next
    End Sub

    Sub ListTree()
        lPNs = New List(Of String)
        lPros = New Dictionary(Of String, List(Of Object))
        ListProducts(CATIA.ActiveDocument.Product)
    End Sub

    Sub ExportBOM() '导出BOM到Excel
        Dim Sheet, lParas, i, j
        CATIA.ActiveDocument.Product.ApplyWorkMode(2)
        ListTree()

        Excel = CreateObject("Excel.application") '启动EXCEL
        Sheet = Excel.Workbooks.Add.Sheets.Item(1)
        Sheet.Name = "BOM"
        ' Text format stops Excel from turning part numbers or property values into numbers or
        ' dates.
        Sheet.Columns("A:I").NumberFormatLocal = "@" '设置为文本格式
        Excel.cells(1, 1) = "序号"
        Excel.cells(1, 2) = "零件号"
        Excel.cells(1, 3) = "数量"
        For j = 0 To 5
            Excel.cells(1, j + 4) = Props(j)
        Next

        For i = 0 To lPNs.Count - 1
            Excel.cells(i + 2, 1) = i + 1
            Excel.cells(i + 2, 2) = lPNs(i)
            Excel.cells(i + 2, 3) = lPros(lPNs(i)).Count
            ' Properties live on the reference product, the same for every instance.
            lParas = lPros(lPNs(i))(0).ReferenceProduct.UserRefProperties
            For j = 0 To 5
                Excel.cells(i + 2, j + 4) = GetProp(lParas, Props(j))
            Next
        Next

        Excel.Visible = True
        MainFrm.PrgL.Visible = False
        MainFrm.CmdSynBOM.Visible = True
    End Sub

    Sub SynBOM() '将Excel中的BOM信息写入总成
        Dim lPN As String, lPro, lParas, i, j, n, k
        ListTree()

        n = 0
        ' Rows are counted down to the first empty part number, so a blank row stops the sync at
        ' that point.
        Do While CStr(Excel.cells(n + 2, 2).value) <> ""
            n = n + 1
        Loop
        MainFrm.PrgB.Maximum = n

        k = 0
        For i = 2 To n + 1
            lPN = CStr(Excel.cells(i, 2).value)
            MainFrm.PrgL.Text = "正在同步" & lPN & "…"
            MainFrm.PrgL.Refresh()
            ' Rows whose part number is not in the tree are skipped and not counted in k. An empty
            ' cell overwrites its property with an empty string.
            If lPros.ContainsKey(lPN) Then
                For Each lPro In lPros(lPN)
                    lParas = lPro.ReferenceProduct.UserRefProperties
                    For j = 0 To 5
                        SetProp(lParas, Props(j), CStr(Excel.cells(i, j + 4).value))
                    Next
                Next
                k = k + 1
            End If
            MainFrm.PrgB.Value = i - 1
        Next

        ' With alerts off, Quit closes the workbook without asking whether to save it.
        Excel.DisplayAlerts = False
        Excel.Quit()
        Excel = Nothing
        MsgBox("共完成" & k & "个零件BOM信息同步！", vbOKOnly, "CatTool")
    End Sub

    Function GetProp(lParas, lName) As String '属性不存在时为空
        ' A missing property raises inside Item; the error is skipped, so the result stays empty.
        On Error Resume Next
        GetProp = ""
        GetProp = lParas.Item(lName).Value
    End Function

    Sub SetProp(lParas, lName, lValue) '属性不存在时创建
        On Error Resume Next
        lParas.Item(lName).Value = lValue
        ' Err.Number is nonzero only when Item failed, which means the property does not exist
        ' yet.
        If Err.Number <> 0 Then lParas.CreateString(lName, lValue)
    End Sub

End Module
