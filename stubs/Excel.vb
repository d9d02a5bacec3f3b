' Stand-in for Excel, the spreadsheet host that cannot run here, compiled in only off Windows:
' CreateObject("Excel.Application") makes it through its ProgId. The one sheet of the open
' workbook is a tab-separated file (EXCEL_SHEET, else CatToolSheet.tsv in the temp folder): every
' write saves it and every read loads it, so a person edits the workbook by editing that file.
Namespace ExcelStub

    <Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True

        Friend Shared ReadOnly Property SheetFile As String
            Get
                Dim f = Environ("EXCEL_SHEET")
                Return If(f <> "", f, IO.Path.Combine(IO.Path.GetTempPath(), "CatToolSheet.tsv"))
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return New Workbooks()
            End Get
        End Property

        Public Function Range(address As String) As Range
            Return New Range()
        End Function

        Public Property Cells(row As Integer, column As Integer) As Object
            Get
                Return New Cell(row, column)
            End Get
            Set(value As Object)
                Call New Cell(row, column).Write(value)
            End Set
        End Property

        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        ''' <summary>A new workbook: its one sheet starts empty.</summary>
        Public Function Add() As Workbook
            IO.File.WriteAllText(Application.SheetFile, "")
            Return New Workbook()
        End Function
    End Class

    Public Class Workbook
        Public Function Sheets() As Workbook
            Return Me
        End Function

        Public Function Item(index As Integer) As Worksheet
            Return New Worksheet()
        End Function
    End Class

    Public Class Worksheet
        Public Property Name As String

        Public Function Columns(address As String) As Range
            Return New Range()
        End Function
    End Class

    ''' <summary>Formats, merges and the cursor only change how the sheet looks.</summary>
    Public Class Range
        Public Property NumberFormatLocal As String

        Public Sub Merge()
        End Sub

        Public Sub [Select]()
        End Sub
    End Class

    Public Class Cell
        Private ReadOnly Row, Column As Integer

        Friend Sub New(row As Integer, column As Integer)
            Me.Row = row
            Me.Column = column
        End Sub

        Private Shared Function Load() As List(Of List(Of String))
            If Not IO.File.Exists(Application.SheetFile) Then Return New List(Of List(Of String))
            Return IO.File.ReadAllLines(Application.SheetFile).Select(Function(l) l.Split(vbTab).ToList()).ToList()
        End Function

        Public ReadOnly Property Value As String
            Get
                Dim rows = Load()
                If Row > rows.Count OrElse Column > rows(Row - 1).Count Then Return ""
                Return rows(Row - 1)(Column - 1)
            End Get
        End Property

        Friend Sub Write(value As Object)
            Dim rows = Load()
            While rows.Count < Row
                rows.Add(New List(Of String))
            End While
            While rows(Row - 1).Count < Column
                rows(Row - 1).Add("")
            End While
            rows(Row - 1)(Column - 1) = CStr(value)
            IO.File.WriteAllLines(Application.SheetFile, rows.Select(Function(r) String.Join(vbTab, r)))
        End Sub
    End Class

End Namespace
