' Adds a labelled grid of lines to the active view of the active drawing sheet, spaced at a
' user-chosen distance along the global axes. CreateNetLines runs the steps in order: CATInit
' binds the document, sheet, view and its factories into module fields, the user is checked and
' prompted, then the frame corners are computed, the grid is generated and the line width is set.
' All steps share state through the module-level fields below, so each must run only after the
' step that fills the fields it reads. CATTransformCoord, CATLineEndCoord and CATFormatLblText
' supply the coordinate math and label placement; Invcos, ToDeg and ToRad supply the angle
' conversions.
Partial Module NetLine

    ''' <summary>
    ''' Fields declared without a type are late-bound Objects, so every member call on them resolves
    ''' at run time against the automation objects CATInit assigns.
    ''' </summary>
    Private DrwDocument, DrwRoot, DrwSheets, DrwSheet, Selection, DrwViews, DrwView, DrwTexts, DrwFactory2D, GeomElems, GeomElem, _
            int_grdsize, dbl_ViewAngle, pi, Message, Style, Title, lDefault, Response
    ''' <summary>
    ''' var_XY holds two x bounds at indexes 0 and 1 and two y bounds at indexes 2 and 3, as
    ''' CATViewFrameSize reads them. The four PT*_GLBCoord arrays receive the frame corners in
    ''' global 3D coordinates.
    ''' </summary>
    Private dbl_AxisInfo(5), dbl_HorVector(2), dbl_VerVector(2), dbl_NorVector(2) _
            , var_XY(3), dbl_PT1_GLBCoord(2), dbl_PT2_GLBCoord(2), dbl_PT3_GLBCoord(2), dbl_PT4_GLBCoord(2)
    ''' <summary>
    ''' 3x3 matrix that CATTransformCoord inverts to map view-local points to global ones.
    ''' </summary>
    Private dbl_DirCosMat(2, 2)

    Public Sub CreateNetLines()

        ' ToRad and ToDeg read this module value, so it must be set before either runs.
        pi = Math.PI
        CATInit()

        ' These two names belong to the sheet's built-in views, which means no working view is
        ' active, so nothing is drawn.
        If DrwView.Name = "Main View" Or DrwView.Name = "Background View" Then

            Response = MsgBox("当前文件无激活的视图，请激活想要绘制百格线的视图后再运行本程序", MsgBoxStyle.Information, "Wrong view")
            Exit Sub

        End If

        Message = "你确定要为 " & DrwView.Name & vbCr & "视图添加百格线吗?"
        ' vbDefaultButton2 makes Cancel the default button, so pressing Enter aborts instead of
        ' adding the grid.
        Style = vbOKCancel + vbInformation + vbDefaultButton2

        Title = "Confirm Grid Addition"
        Response = MsgBox(Message, Style, Title)

        If Response = vbCancel Then

            MsgBox("您已取消操作", MsgBoxStyle.Exclamation, "Grid creation error")
            Exit Sub

        End If

        ' The orientation check below reads dbl_NorVector only after this call has run.
        CATViewProperties()

        ' The view must look along an axis: two components of its normal are zero.
        If (dbl_NorVector(0) <> 0 And dbl_NorVector(1) <> 0) Or (dbl_NorVector(1) <> 0 And dbl_NorVector(2) <> 0) Or (dbl_NorVector(0) <> 0 And dbl_NorVector(2) <> 0) Then

            Response = MsgBox("只有以绝对坐标的正x向，正y向，正z向投影的视图才可以绘制百格线", vbInformation, "View Orientation Error")
            Exit Sub

        End If

        ' Lets a bad entry, such as text or the empty string returned by Cancel, set Err in CInt
        ' instead of throwing, so the check below can report it.
        On Error Resume Next

        Message = "请输入百格线的间距（单位为mm）"
        Title = "Grid size"
        lDefault = "100"

        Response = InputBox(Message, Title, lDefault)
        ' Abs accepts a negative spacing: "-50" becomes 50. CInt rounds, so "0.3" becomes 0 and is
        ' rejected below.
        int_grdsize = Math.Abs(CInt(Response))

        If Err.Number <> 0 Or int_grdsize = 0 Then

            Response = MsgBox("输入的间距值无效", vbInformation, "Validation")
            Err.Clear()
            Exit Sub

        End If

        ' Restores normal error raising so failures while drawing are not silently skipped.
        On Error GoTo 0

        ' Order matters: the grid needs the global frame corners, and the width step finds lines
        ' by name only after they exist.
        CATViewFrameSize()
        CATGenerateGrid()
        CATLineWeight()

    End Sub

    Public Sub CATInit()

        ' DrwView is the sheet's active view, and the factory, texts and geometry collections are
        ' all taken from it, so everything created later lands in that view.
        DrwDocument = CATIA.activedocument
        DrwRoot = DrwDocument.DrawingRoot
        DrwSheets = DrwRoot.Sheets
        DrwSheet = DrwSheets.ActiveSheet
        Selection = DrwDocument.Selection
        DrwView = DrwSheet.Views.ActiveView
        DrwFactory2D = DrwView.Factory2D
        DrwTexts = DrwView.Texts
        GeomElems = DrwView.GeometricElements

    End Sub

    Public Sub CATViewFrameSize()

        Dim dbl_Pt1(2), dbl_Pt2(2), dbl_Pt3(2), dbl_Pt4(2)
        ' Each bound is shifted by the view origin, rotated by -dbl_ViewAngle and divided by the
        ' view scale. With var_XY(0)=150, xAxisData=100, angle 0 and scale 0.5: x1 = 50 / 0.5 =
        ' 100.
        Dim dbl_x1 = ((var_XY(0) - DrwView.xAxisData) * Math.Cos(dbl_ViewAngle) _
                + (var_XY(2) - DrwView.yAxisData) * Math.Sin(dbl_ViewAngle)) * (1 / DrwView.Scale), _
                dbl_y1 = ((var_XY(2) - DrwView.yAxisData) * Math.Cos(dbl_ViewAngle) _
                - (var_XY(0) - DrwView.xAxisData) * Math.Sin(dbl_ViewAngle)) * (1 / DrwView.Scale), _
                dbl_x2 = ((var_XY(1) - DrwView.xAxisData) * Math.Cos(dbl_ViewAngle) _
                + (var_XY(3) - DrwView.yAxisData) * Math.Sin(dbl_ViewAngle)) * (1 / DrwView.Scale), _
                dbl_y2 = ((var_XY(3) - DrwView.yAxisData) * Math.Cos(dbl_ViewAngle) _
                - (var_XY(1) - DrwView.xAxisData) * Math.Sin(dbl_ViewAngle)) * (1 / DrwView.Scale)

        ' Pt1 and Pt2 are one diagonal of the frame and Pt3 and Pt4 the other; z is 0 because the
        ' points lie in the view plane.
        dbl_Pt1(0) = dbl_x1
        dbl_Pt1(1) = dbl_y1
        dbl_Pt1(2) = 0
        dbl_Pt2(0) = dbl_x2
        dbl_Pt2(1) = dbl_y2
        dbl_Pt2(2) = 0
        dbl_Pt3(0) = dbl_x2
        dbl_Pt3(1) = dbl_y1
        dbl_Pt3(2) = 0
        dbl_Pt4(0) = dbl_x1
        dbl_Pt4(1) = dbl_y2
        dbl_Pt4(2) = 0

        ' Each corner goes through the inverse of dbl_DirCosMat to reach global coordinates.
        Call CATTransformCoord(dbl_DirCosMat, dbl_Pt1, dbl_PT1_GLBCoord)
        Call CATTransformCoord(dbl_DirCosMat, dbl_Pt2, dbl_PT2_GLBCoord)
        Call CATTransformCoord(dbl_DirCosMat, dbl_Pt3, dbl_PT3_GLBCoord)
        Call CATTransformCoord(dbl_DirCosMat, dbl_Pt4, dbl_PT4_GLBCoord)

    End Sub

    Public Sub CATFormatLblText(ByRef txt, ByRef dbl_LnPt, ByRef HDcos, ByRef VDcos)

        Dim dbl_Angle As Object

        ' Sums the view angle and the line's direction angle, then wraps the sum into [0, 360).
        ' For example, 350 + 30 = 380 becomes 20. Invcos returns only 0 to 180, so the sign of
        ' VDcos does not affect the angle.
        dbl_Angle = ToDeg(dbl_ViewAngle) + Invcos(HDcos) - 360 * Int((ToDeg(dbl_ViewAngle) + Invcos(HDcos)) / 360)

        If dbl_Angle < 90 Then

            ' The name prefix marks a start label; in this branch and the next, other texts keep
            ' their position and get only the size and angle changes at the end.
            If Left(txt.Name, 23) = "JALBERIO_GRD_Start_txt_" Then

                txt.AnchorPosition = 3
                ' The label is set back from point 0 against the line direction. The offset is
                ' divided by the view scale, so the gap grows as the scale shrinks.
                txt.X = dbl_LnPt(0, 0) - 4.6 * HDcos * (1 / DrwView.Scale)
                txt.Y = dbl_LnPt(0, 1) - 4.6 * VDcos * (1 / DrwView.Scale)

            End If

        ElseIf dbl_Angle >= 90 And dbl_Angle < 180 Then

            If Left(txt.Name, 23) = "JALBERIO_GRD_Start_txt_" Then

                txt.AnchorPosition = 3
                txt.angle = 90
                txt.X = dbl_LnPt(0, 0) - 2 * HDcos * (1 / DrwView.Scale)
                txt.Y = dbl_LnPt(0, 1) - 2 * VDcos * (1 / DrwView.Scale)

            End If

        ElseIf dbl_Angle >= 180 And dbl_Angle < 270 Then

            ' From 180 degrees on, labels are placed around point 1: start labels before it
            ' against the direction, other labels past it along the direction.
            If Left(txt.Name, 23) = "JALBERIO_GRD_Start_txt_" Then

                txt.AnchorPosition = 3
                txt.X = dbl_LnPt(1, 0) - 4.6 * HDcos * (1 / DrwView.Scale)
                txt.Y = dbl_LnPt(1, 1) - 4.6 * VDcos * (1 / DrwView.Scale)

            Else

                txt.AnchorPosition = 8
                txt.X = dbl_LnPt(1, 0) + 4.6 * HDcos * (1 / DrwView.Scale)
                txt.Y = dbl_LnPt(1, 1) + 4.6 * VDcos * (1 / DrwView.Scale)

            End If

        Else

            If Left(txt.Name, 23) = "JALBERIO_GRD_Start_txt_" Then

                ' Anchor 4 is used for both label kinds here, with the smaller offset of 2 instead
                ' of 4.6.
                txt.AnchorPosition = 4
                txt.X = dbl_LnPt(1, 0) - 2 * HDcos * (1 / DrwView.Scale)
                txt.Y = dbl_LnPt(1, 1) - 2 * VDcos * (1 / DrwView.Scale)

            Else

                txt.AnchorPosition = 4
                txt.X = dbl_LnPt(1, 0) + 2 * HDcos * (1 / DrwView.Scale)
                txt.Y = dbl_LnPt(1, 1) + 2 * VDcos * (1 / DrwView.Scale)

            End If

        End If

        txt.SetFontSize(0, 0, 7)

        ' Adds the remainder of dbl_Angle modulo 90. For example, at 120 degrees a start label set
        ' to 90 ends at 120.
        txt.Angle = txt.Angle + dbl_Angle - 90 * Int(dbl_Angle / 90)

    End Sub

    Public Sub CATLineEndCoord(ByVal str_Lbl, ByVal cnt, ByRef dbl_LnPt, ByRef HDcos, ByRef VDcos)

        Dim arr_Pt1(1, 1), arr_Pt2(1, 1), dbl_Len1, dbl_Len2, x, y

        ' str_Lbl picks which global coordinate is fixed at cnt * int_grdsize. The other two come
        ' from the frame corners, and each point is projected onto the view's horizontal and
        ' vertical vectors by dot products.
        Select Case str_Lbl
            Case "X"
                arr_Pt1(0, 0) = cnt * int_grdsize * dbl_HorVector(0) + dbl_PT1_GLBCoord(1) * dbl_HorVector(1) + dbl_PT1_GLBCoord(2) * dbl_HorVector(2)
                arr_Pt1(0, 1) = cnt * int_grdsize * dbl_VerVector(0) + dbl_PT1_GLBCoord(1) * dbl_VerVector(1) + dbl_PT1_GLBCoord(2) * dbl_VerVector(2)
                arr_Pt1(1, 0) = cnt * int_grdsize * dbl_HorVector(0) + dbl_PT2_GLBCoord(1) * dbl_HorVector(1) + dbl_PT2_GLBCoord(2) * dbl_HorVector(2)
                arr_Pt1(1, 1) = cnt * int_grdsize * dbl_VerVector(0) + dbl_PT2_GLBCoord(1) * dbl_VerVector(1) + dbl_PT2_GLBCoord(2) * dbl_VerVector(2)

                arr_Pt2(0, 0) = cnt * int_grdsize * dbl_HorVector(0) + dbl_PT3_GLBCoord(1) * dbl_HorVector(1) + dbl_PT3_GLBCoord(2) * dbl_HorVector(2)
                arr_Pt2(0, 1) = cnt * int_grdsize * dbl_VerVector(0) + dbl_PT3_GLBCoord(1) * dbl_VerVector(1) + dbl_PT3_GLBCoord(2) * dbl_VerVector(2)
                arr_Pt2(1, 0) = cnt * int_grdsize * dbl_HorVector(0) + dbl_PT4_GLBCoord(1) * dbl_HorVector(1) + dbl_PT4_GLBCoord(2) * dbl_HorVector(2)
                arr_Pt2(1, 1) = cnt * int_grdsize * dbl_VerVector(0) + dbl_PT4_GLBCoord(1) * dbl_VerVector(1) + dbl_PT4_GLBCoord(2) * dbl_VerVector(2)

            Case "Y"
                arr_Pt1(0, 0) = dbl_PT1_GLBCoord(0) * dbl_HorVector(0) + cnt * int_grdsize * dbl_HorVector(1) + dbl_PT1_GLBCoord(2) * dbl_HorVector(2)
                arr_Pt1(0, 1) = dbl_PT1_GLBCoord(0) * dbl_VerVector(0) + cnt * int_grdsize * dbl_VerVector(1) + dbl_PT1_GLBCoord(2) * dbl_VerVector(2)
                arr_Pt1(1, 0) = dbl_PT2_GLBCoord(0) * dbl_HorVector(0) + cnt * int_grdsize * dbl_HorVector(1) + dbl_PT2_GLBCoord(2) * dbl_HorVector(2)
                arr_Pt1(1, 1) = dbl_PT2_GLBCoord(0) * dbl_VerVector(0) + cnt * int_grdsize * dbl_VerVector(1) + dbl_PT2_GLBCoord(2) * dbl_VerVector(2)

                arr_Pt2(0, 0) = dbl_PT3_GLBCoord(0) * dbl_HorVector(0) + cnt * int_grdsize * dbl_HorVector(1) + dbl_PT3_GLBCoord(2) * dbl_HorVector(2)
                arr_Pt2(0, 1) = dbl_PT3_GLBCoord(0) * dbl_VerVector(0) + cnt * int_grdsize * dbl_VerVector(1) + dbl_PT3_GLBCoord(2) * dbl_VerVector(2)
                arr_Pt2(1, 0) = dbl_PT4_GLBCoord(0) * dbl_HorVector(0) + cnt * int_grdsize * dbl_HorVector(1) + dbl_PT4_GLBCoord(2) * dbl_HorVector(2)
                arr_Pt2(1, 1) = dbl_PT4_GLBCoord(0) * dbl_VerVector(0) + cnt * int_grdsize * dbl_VerVector(1) + dbl_PT4_GLBCoord(2) * dbl_VerVector(2)

            Case "Z"
                arr_Pt1(0, 0) = dbl_PT1_GLBCoord(0) * dbl_HorVector(0) + dbl_PT1_GLBCoord(1) * dbl_HorVector(1) + cnt * int_grdsize * dbl_HorVector(2)
                arr_Pt1(0, 1) = dbl_PT1_GLBCoord(0) * dbl_VerVector(0) + dbl_PT1_GLBCoord(1) * dbl_VerVector(1) + cnt * int_grdsize * dbl_VerVector(2)
                arr_Pt1(1, 0) = dbl_PT2_GLBCoord(0) * dbl_HorVector(0) + dbl_PT2_GLBCoord(1) * dbl_HorVector(1) + cnt * int_grdsize * dbl_HorVector(2)
                arr_Pt1(1, 1) = dbl_PT2_GLBCoord(0) * dbl_VerVector(0) + dbl_PT2_GLBCoord(1) * dbl_VerVector(1) + cnt * int_grdsize * dbl_VerVector(2)

                arr_Pt2(0, 0) = dbl_PT3_GLBCoord(0) * dbl_HorVector(0) + dbl_PT3_GLBCoord(1) * dbl_HorVector(1) + cnt * int_grdsize * dbl_HorVector(2)
                arr_Pt2(0, 1) = dbl_PT3_GLBCoord(0) * dbl_VerVector(0) + dbl_PT3_GLBCoord(1) * dbl_VerVector(1) + cnt * int_grdsize * dbl_VerVector(2)
                arr_Pt2(1, 0) = dbl_PT4_GLBCoord(0) * dbl_HorVector(0) + dbl_PT4_GLBCoord(1) * dbl_HorVector(1) + cnt * int_grdsize * dbl_HorVector(2)
                arr_Pt2(1, 1) = dbl_PT4_GLBCoord(0) * dbl_VerVector(0) + dbl_PT4_GLBCoord(1) * dbl_VerVector(1) + cnt * int_grdsize * dbl_VerVector(2)
        End Select

        ' Both diagonals are projected, and the longer 2D segment is kept. On a tie, arr_Pt1 wins.
        dbl_Len1 = ((arr_Pt1(1, 0) - arr_Pt1(0, 0)) ^ 2 + (arr_Pt1(1, 1) - arr_Pt1(0, 1)) ^ 2) ^ 0.5
        dbl_Len2 = ((arr_Pt2(1, 0) - arr_Pt2(0, 0)) ^ 2 + (arr_Pt2(1, 1) - arr_Pt2(0, 1)) ^ 2) ^ 0.5

        If dbl_Len1 >= dbl_Len2 Then

            For x = 0 To 1
                For y = 0 To 1
                    dbl_LnPt(x, y) = arr_Pt1(x, y)
                Next
            Next

        Else

            For x = 0 To 1
                For y = 0 To 1
                    dbl_LnPt(x, y) = arr_Pt2(x, y)
                Next
            Next

        End If

        ' Unit direction cosines of the kept segment, for example (1, 0) for a horizontal line.
        HDcos = (dbl_LnPt(1, 0) - dbl_LnPt(0, 0)) / ((dbl_LnPt(1, 0) - dbl_LnPt(0, 0)) ^ 2 + (dbl_LnPt(1, 1) - dbl_LnPt(0, 1)) ^ 2) ^ 0.5
        VDcos = (dbl_LnPt(1, 1) - dbl_LnPt(0, 1)) / ((dbl_LnPt(1, 0) - dbl_LnPt(0, 0)) ^ 2 + (dbl_LnPt(1, 1) - dbl_LnPt(0, 1)) ^ 2) ^ 0.5

        ' Extends each end by half the spacing: with spacing 100, (0,0)-(500,0) becomes
        ' (-50,0)-(550,0).
        dbl_LnPt(0, 0) = dbl_LnPt(0, 0) - HDcos * int_grdsize * 0.5
        dbl_LnPt(0, 1) = dbl_LnPt(0, 1) - VDcos * int_grdsize * 0.5
        dbl_LnPt(1, 0) = dbl_LnPt(1, 0) + HDcos * int_grdsize * 0.5
        dbl_LnPt(1, 1) = dbl_LnPt(1, 1) + VDcos * int_grdsize * 0.5

    End Sub

    ''' <summary>
    ''' On equal values the second argument is returned; Min below does the same.
    ''' </summary>
    Public Function Max(ByVal firstvalue, ByVal secondvalue)

        If firstvalue > secondvalue Then

            Max = firstvalue

        Else

            Max = secondvalue

        End If

    End Function

    Public Function Min(ByVal firstvalue, ByVal secondvalue)

        If firstvalue < secondvalue Then

            Min = firstvalue

        Else

            Min = secondvalue

        End If

    End Function

    Public Function ToRad(ByVal lv_dblAngleindeg)

        ToRad = (pi / 180) * lv_dblAngleindeg

    End Function

    Public Function ToDeg(ByVal lv_dblAngleinrad)

        ToDeg = (180 / pi) * lv_dblAngleinrad
        ' Rounding to 2 decimals keeps results such as ToDeg(pi/3) at exactly 60.
        ToDeg = Math.Round(ToDeg, 2)

    End Function

    Public Function Invcos(ByVal X)

        ' Exact ±1 is handled separately because sqrt(1 - X²) would be zero in the formula below.
        If X = 1 Then

            Invcos = 0

        ElseIf X = -1 Then

            Invcos = 180

        Else

            Dim Temp
            ' Arccos through the arctangent identity: X=0.5 gives atan(-0.577) + pi/2, which is 60
            ' degrees.
            Temp = Math.Atan(-X / Math.Sqrt(-X * X + 1)) + Math.PI / 2
            Invcos = ToDeg(Temp)

        End If

    End Function

    Public Sub CATTransformCoord(ByVal CosMat, ByVal lclCoordMat, ByRef glbCoordMat)
        Dim detrm

        Dim i, j, a, b, c, d
        Dim TransCoMtx(2, 2)
        Dim DirCoMtx(2, 2)

        ' Determinant by cofactor expansion along row 0; it must be nonzero for the inverse below.
        detrm = CosMat(0, 0) * (CosMat(1, 1) * CosMat(2, 2) - CosMat(1, 2) * CosMat(2, 1)) _
        - CosMat(0, 1) * (CosMat(1, 0) * CosMat(2, 2) - CosMat(1, 2) * CosMat(2, 0)) _
        + CosMat(0, 2) * (CosMat(1, 0) * CosMat(2, 1) - CosMat(1, 1) * CosMat(2, 0))

        For i = 0 To 2
            For j = 0 To 2
                ' a and c are the rows other than i, and b and d the columns other than j, giving
                ' the 2x2 minor; the sign factor (-1)^(i+j+2) equals (-1)^(i+j).
                Select Case i
                    Case 0
                        a = 1
                        c = 2

                    Case 1
                        a = 0
                        c = 2
                    Case 2
                        a = 0
                        c = 1
                End Select

                Select Case j
                    Case 0
                        b = 1
                        d = 2
                    Case 1
                        b = 0
                        d = 2
                    Case 2
                        b = 0
                        d = 1
                End Select
                TransCoMtx(i, j) = (-1) ^ (i + j + 2) * (CosMat(a, b) * CosMat(c, d) _
                - CosMat(a, d) * CosMat(c, b))
            Next
        Next

        For i = 0 To 2
            For j = 0 To 2
                ' The transposed cofactor matrix divided by the determinant is the inverse. With
                ' the identity matrix the output equals the input.
                DirCoMtx(i, j) = TransCoMtx(j, i) / detrm
            Next
        Next

        ' Global point = inverse × local. A 90° z-rotation with rows (0,1,0), (-1,0,0), (0,0,1)
        ' maps local (1,0,0) to global (0,1,0).
        For i = 0 To 2
            a = 0
            For j = 0 To 2
                a = a + lclCoordMat(j) * DirCoMtx(i, j)
            Next
            glbCoordMat(i) = a
        Next

    End Sub

    ' This macro sets the grid line width to 1 through a selection search
    Public Sub CATLineWeight()

        Dim i

        On Error Resume Next
        Selection.Search("CATDrwSearch.2DGeometry.Name=JALBERIO_GRD_Line_*,all")

        ' If the name search fails, the selection is rebuilt by scanning every geometric element
        ' of the view for the same name prefix.
        If Err.Number <> 0 Then

            Err.Clear()
            Selection.Clear()
            For i = 1 To GeomElems.count
                GeomElem = GeomElems.Item(i)
                If Left(GeomElem.Name, 18) = "JALBERIO_GRD_Line_" Then
                    Selection.Add(GeomElem)
                End If
            Next

        End If

        ' On Error Resume Next is still active here, so a failure while setting the width is not
        ' raised. The selection is cleared afterwards so later operations start with it empty.
        Selection.VisProperties.SetRealWidth(1, 1)
        Selection.Clear()
        On Error GoTo 0

    End Sub

End Module
