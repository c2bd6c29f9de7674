' Stand-in for GeneralObject, a library of the accounting system that this repository lacks:
' the dictionary, the conversions and the controls that the program calls, and nothing more.

Namespace GeneralObject

    Public Class TuDien
        Public Sub New(ByVal sThuMuc As String, ByVal sNgonNgu As String)
        End Sub

        ' The program's texts are written in Vietnamese, so for "VN" they are given back as they are.
        ' No dictionary of other languages ships here, so every language keeps the text unchanged.
        Public Function ChuyenDoi(ByVal sText As String) As String
            Return sText
        End Function
    End Class

    Public Class GeneralFunction
        Public Function Chuoi(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return value.ToString
        End Function

        Public Function SoNguyen(ByVal value As Object) As Integer
            Return CInt(SoThuc(value))
        End Function

        Public Function SoNguyenLon(ByVal value As Object) As Long
            Return CLng(SoThuc(value))
        End Function

        Public Function SoThuc(ByVal value As Object) As Double
            If value Is Nothing OrElse IsDBNull(value) OrElse Not IsNumeric(value) Then Return 0
            Return CDbl(value)
        End Function

        Public Function NgayThang(ByVal value As Object) As Date
            If TypeOf value Is Date Then Return CDate(value)
            Return Date.Parse(Chuoi(value), CultureInfo.CurrentCulture)
        End Function

        ' Month/day/year, as SQL Server reads a date literal.
        Public Function MDY(ByVal sNgay As String) As String
            Return NgayThang(sNgay).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)
        End Function

        Public Function DauThang(ByVal dNgay As Date) As Date
            Return New Date(dNgay.Year, dNgay.Month, 1)
        End Function

        Public Function CuoiThang(ByVal dNgay As Date) As Date
            Return DauThang(dNgay).AddMonths(1).AddDays(-1)
        End Function
    End Class

    Public Class TVButton
        Inherits Button
    End Class

    Public Class TVDateTimePicker
        Inherits DateTimePicker
    End Class

    ' A combo box whose items show the named columns of each row of SourceDataTable.
    Public Class TVMultiColumnComboBox
        Inherits ComboBox

        Public ColumnNum As Integer
        Public ColumnWidth As String
        Public SourceDataString() As String

        Public WriteOnly Property SourceDataTable() As DataTable
            Set(ByVal Value As DataTable)
                Items.Clear()
                For Each row As DataRow In Value.Rows
                    Dim sCot As New List(Of String)
                    For Each sTen As String In SourceDataString
                        sCot.Add(row(sTen).ToString)
                    Next
                    Items.Add(String.Join(" | ", sCot))
                Next
            End Set
        End Property
    End Class
End Namespace

Namespace Company
    ' The program creates one and calls none of its members.
    Public Class Company
    End Class
End Namespace
