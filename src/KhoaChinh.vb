''' <summary>
''' One key column of a table: its name and its type name, "String" or "Integer".
''' </summary>
Public Class KhoaChinh
    Public TenKhoa As String
    Public KieuKhoa As String

    Public Sub New(ByVal TenKhoa As String, ByVal KieuKhoa As String)
        Me.TenKhoa = TenKhoa
        Me.KieuKhoa = KieuKhoa
    End Sub
End Class
