Partial Module NetLine

    ' Reads the active view's angle, projection plane and frame into the module values the grid
    ' is computed from.
    Public Sub CATViewProperties()

        Dim i

        dbl_ViewAngle = DrwView.Angle
        ' Horizontal then vertical direction of the view, in model space.
        DrwView.GenerativeBehavior.GetProjectionPlane(dbl_AxisInfo(0), dbl_AxisInfo(1), dbl_AxisInfo(2), dbl_AxisInfo(3), dbl_AxisInfo(4), dbl_AxisInfo(5))

        For i = 0 To 2
            dbl_HorVector(i) = dbl_AxisInfo(i)
            dbl_VerVector(i) = dbl_AxisInfo(i + 3)
        Next

        ' The view normal is horizontal x vertical.
        dbl_NorVector(0) = dbl_HorVector(1) * dbl_VerVector(2) - dbl_HorVector(2) * dbl_VerVector(1)
        dbl_NorVector(1) = dbl_HorVector(2) * dbl_VerVector(0) - dbl_HorVector(0) * dbl_VerVector(2)
        dbl_NorVector(2) = dbl_HorVector(0) * dbl_VerVector(1) - dbl_HorVector(1) * dbl_VerVector(0)

        ' Rows horizontal, vertical, normal: CATTransformCoord maps view points back through it.
        For i = 0 To 2
            dbl_DirCosMat(0, i) = dbl_HorVector(i)
            dbl_DirCosMat(1, i) = dbl_VerVector(i)
            dbl_DirCosMat(2, i) = dbl_NorVector(i)
        Next

        ' Frame on the sheet: x min, x max, y min, y max.
        DrwView.Size(var_XY)

    End Sub

    ' Draws one named line with a start and an end label for every multiple of the spacing that
    ' crosses the frame, on each model axis lying in the view.
    Public Sub CATGenerateGrid()

        Dim i, cnt, str_Lbl, dbl_Min, dbl_Max, GrdLine, txt, HDcos, VDcos
        Dim dbl_LnPt(1, 1)

        For i = 0 To 2

            ' An axis along the view normal has no direction in the view, so its spacing shows no
            ' lines.
            If dbl_HorVector(i) <> 0 Or dbl_VerVector(i) <> 0 Then

                str_Lbl = Mid("XYZ", i + 1, 1)
                dbl_Min = Min(Min(dbl_PT1_GLBCoord(i), dbl_PT2_GLBCoord(i)), Min(dbl_PT3_GLBCoord(i), dbl_PT4_GLBCoord(i)))
                dbl_Max = Max(Max(dbl_PT1_GLBCoord(i), dbl_PT2_GLBCoord(i)), Max(dbl_PT3_GLBCoord(i), dbl_PT4_GLBCoord(i)))

                ' From the first multiple at or above the smallest coordinate to the last at or
                ' below the largest.
                For cnt = -Int(-dbl_Min / int_grdsize) To Int(dbl_Max / int_grdsize)

                    Call CATLineEndCoord(str_Lbl, cnt, dbl_LnPt, HDcos, VDcos)

                    GrdLine = DrwFactory2D.CreateLine(dbl_LnPt(0, 0), dbl_LnPt(0, 1), dbl_LnPt(1, 0), dbl_LnPt(1, 1))
                    GrdLine.Name = "JALBERIO_GRD_Line_" & str_Lbl & cnt * int_grdsize

                    txt = DrwTexts.Add(str_Lbl & cnt * int_grdsize, dbl_LnPt(0, 0), dbl_LnPt(0, 1))
                    txt.Name = "JALBERIO_GRD_Start_txt_" & str_Lbl & cnt * int_grdsize
                    Call CATFormatLblText(txt, dbl_LnPt, HDcos, VDcos)

                    txt = DrwTexts.Add(str_Lbl & cnt * int_grdsize, dbl_LnPt(1, 0), dbl_LnPt(1, 1))
                    txt.Name = "JALBERIO_GRD_End_txt_" & str_Lbl & cnt * int_grdsize
                    Call CATFormatLblText(txt, dbl_LnPt, HDcos, VDcos)

                Next

            End If

        Next

    End Sub

End Module
