''' <summary>
''' Renames bodies in the active CATIA part to the last backslash-separated segment of their name,
''' dropping a trailing separator and "PartBody" suffix, then reports how many names changed.
''' </summary>
Module ATC


    Public Sub AllpartTreeCutter()
        Dim Body1 ''Body
        Dim Count = 0
        Dim Oldname, Newname
        For Each Body1 In CATIA.ActiveDocument.Part.Bodies
            Oldname = Body1.name
            Newname = CutName(Oldname)
            If Newname <> Oldname Then
                Count += 1
                Body1.name = Newname
            End If
        Next
        MsgBox("共简化了" & Count & "个body命名", vbOKOnly, "CatTool")
    End Sub

    Function CutName(Tobecut)
        Dim Pos
        Dim length = Len(Tobecut)
        If length > 8 And Right(Tobecut, 8) = "PartBody" Then
            ' Searching back from length-9 skips the separator just before the suffix:
            ' "A\B\PartBody" (length 12) finds "\" at 2 and keeps "B".
            Pos = InStrRev(Tobecut, "\", length - 9)
            If Pos = 0 Then
                CutName = Left(Tobecut, length - 9)
            Else
                CutName = Mid(Tobecut, Pos + 1, length - 9 - Pos)
            End If
        Else
            ' With no suffix, only text after the last backslash is kept, so "A\B" becomes "B".
            Pos = InStrRev(Tobecut, "\")
            If Pos = 0 Then
                CutName = Tobecut
            Else
                CutName = Right(Tobecut, length - Pos)
            End If
        End If
    End Function
End Module
