''' <summary>
''' What every module and form shares: the attached CATIA and Excel, the folder for 总成另存为,
''' and the trial check that the main window runs at load.
''' </summary>
Module Globals

    Public CATIA As Object
    Public Excel As Object
    Public SavPath As String

    Public SY As Boolean
    Public Const YXQ As Date = #6/30/2023#

    Public screenWidth, screenHeight As Integer

    ''' <summary>
    ''' The trial check: after the expiry date YXQ the program tells the user and ends.
    ''' </summary>
    Sub SHIYONG()
        If Today > YXQ Then
            MsgBox("试用版已于" & YXQ & "失效！" & vbNewLine & "请联系作者张三 QQ：123456789 购买正式版", vbOKOnly, "CatTool")
            End
        End If
    End Sub

End Module
