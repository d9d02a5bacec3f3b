' Lets the user pick a parent assembly in the active CATIA document and add a chosen number of new
' Product or Part children under it. Picking the parent sets FAsm and, via FindLb, its products
' collection and child count, which both create buttons require. Each child is named from the
' parent part number, the combo text and a two-digit sequence; the form then closes and returns to
' MainFrm.
Option Explicit On


Public Class FrmCreateChildren

    Private lSlct
    Private InType(0) As Object
    Private FAsm
    Private lPrds
    Private NewPrLb

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If IsNothing(FAsm) Then
            MsgBox("请先选择父级总成", , "CatTool")
        Else
            For Index = 1 To NumericUpDown1.Value
                ' Numbering continues after the existing children: with parent A100, combo text
                ' "-", 3 children and a count of 2, the names are A100-04 and A100-05.
                Dim NewItem = FAsm.partnumber & ComboBox1.Text & Format(NewPrLb + Index, "00")
                Dim Mycomponent = lPrds.addnewcomponent("Product", NewItem) 'CATIAInstance
                Mycomponent.name = NewItem
            Next
            Me.Close()
            MainFrm.Show()

        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If IsNothing(FAsm) Then
            MsgBox("请先选择父级总成", , "CatTool")
        Else
            For Index = 1 To NumericUpDown1.Value
                Dim NewItem = FAsm.partnumber & ComboBox1.Text & Format(NewPrLb + Index, "00")
                Dim Mycomponent = lPrds.addnewcomponent("Part", NewItem) 'CATIAInstance
                Mycomponent.name = NewItem
            Next
            Me.Close()
            MainFrm.Show()

        End If
    End Sub

    Private Sub FrmCreateChildren_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Left = MainFrm.Left
        Me.Top = MainFrm.Top
        lSlct = CATIA.activedocument.selection
        InType(0) = "Product"
        ComboBox1.SelectedIndex = 1
    End Sub

    Private Sub CmdChooseFather_Click(sender As Object, e As EventArgs) Handles CmdChooseFather.Click

        Const MsgTxt As String = "选择父级总成"

        Me.Hide()
        ' The form hides while the user picks in CATIA; on Redo, Undo or Cancel it reappears and
        ' keeps any earlier parent.
        Dim Stat = lSlct.selectelement2(InType, MsgTxt, False)
        If Stat = "Redo" Or Stat = "Undo" Or Stat = "Cancel" Then
            Me.Show()
            Exit Sub
        Else
            FAsm = Me.lSlct.item(1).value
            TextBox1.Text = FAsm.partnumber & ".CATProduct"
            Call FindLb()
            Me.Show()

        End If
    End Sub
    Private Sub FindLb()
        lPrds = FAsm.products
        If lPrds.count = 0 Then
            NewPrLb = 0
        Else
            NewPrLb = lPrds.count
        End If
    End Sub

    Private Sub FrmCreateChildren_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        MainFrm.Show()
    End Sub

End Class
