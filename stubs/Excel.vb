' Stand-in for Microsoft Excel's automation objects, which this machine can't have: the members
' that the program calls, with the workbook work handed to ClosedXML. Nothing is shown on screen.
Namespace Excel

    Public Enum XlInsertShiftDirection
        xlShiftToRight = -4161
        xlShiftDown = -4121
    End Enum

    Public Class Application
        Public Visible As Boolean
        Public ReadOnly Workbooks As New Workbooks
    End Class

    Public Class Workbooks
        ' Read through a FileStream, which here takes the program's paths written with "\".
        Public Function Open(ByVal Filename As String) As Workbook
            Using s As New IO.FileStream(Filename, IO.FileMode.Open, IO.FileAccess.Read)
                Return New Workbook(New XLWorkbook(s))
            End Using
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly wb As XLWorkbook

        Friend Sub New(ByVal wb As XLWorkbook)
            Me.wb = wb
        End Sub

        ' Counted from 1, as in Excel.
        Public ReadOnly Property Worksheets(ByVal Index As Integer) As Worksheet
            Get
                Return New Worksheet(wb.Worksheet(Index))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly ws As IXLWorksheet
        Friend Selection As Range

        Friend Sub New(ByVal ws As IXLWorksheet)
            Me.ws = ws
        End Sub

        Public ReadOnly Property Cells() As Range
            Get
                Return New Range(Me, ws.AsRange)
            End Get
        End Property

        Public Function Range(ByVal Cell1 As String) As Range
            Return New Range(Me, ws.Range(Cell1))
        End Function

        Public Function Rows(ByVal RowIndex As Integer) As Range
            Return New Range(Me, ws.Row(RowIndex).AsRange)
        End Function

        Public Sub [Select]()
        End Sub

        ' Puts what the last Copy took into the range last selected on this sheet.
        Public Sub Paste()
            Excel.Range.DaChep.xl.CopyTo(Selection.xl)
        End Sub

        Public Sub Delete()
            ws.Delete()
        End Sub
    End Class

    Public Class Range
        Private ReadOnly Sheet As Worksheet
        Friend ReadOnly xl As IXLRange
        Friend Shared DaChep As Range

        Friend Sub New(ByVal Sheet As Worksheet, ByVal xl As IXLRange)
            Me.Sheet = Sheet
            Me.xl = xl
        End Sub

        Default Public ReadOnly Property Item(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
            Get
                Return New Range(Sheet, xl.Cell(RowIndex, ColumnIndex).AsRange)
            End Get
        End Property

        ' Text that starts with "=" becomes a formula, as in Excel.
        Public Property Value2() As Object
            Get
                Return xl.FirstCell.Value
            End Get
            Set(ByVal Value As Object)
                If TypeOf Value Is String AndAlso CStr(Value).StartsWith("=") Then
                    xl.FormulaA1 = CStr(Value)
                Else
                    xl.Value = Value
                End If
            End Set
        End Property

        Public Property Value() As Object
            Get
                Return Value2
            End Get
            Set(ByVal Value As Object)
                Value2 = Value
            End Set
        End Property

        ' Cells move down by the range's height; the range then stands for its own cells, as
        ' ClosedXML moves a range with an insert above it.
        Public Sub Insert(Optional ByVal Shift As XlInsertShiftDirection = XlInsertShiftDirection.xlShiftDown, Optional ByVal CopyOrigin As Object = Nothing)
            xl.InsertRowsAbove(xl.RowCount)
        End Sub

        Public Sub Copy()
            DaChep = Me
        End Sub

        Public Sub [Select]()
            Sheet.Selection = Me
        End Sub
    End Class
End Namespace
