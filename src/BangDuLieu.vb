''' <summary>
''' One table of the export and import list: its name, display name, group, key columns and the
''' column that the database numbers itself ("" when there is none).
''' </summary>
Public Class BangDuLieu
    Public TableID As String
    Public TableName As String
    Public TableType As String
    Public KhoaChinh() As KhoaChinh
    Public IdentityCol As String

    Public Sub New(ByVal TableID As String, ByVal TableName As String, ByVal TableType As String, ByVal KhoaChinh() As KhoaChinh, ByVal IdentityCol As String)
        Me.TableID = TableID
        Me.TableName = TableName
        Me.TableType = TableType
        Me.KhoaChinh = KhoaChinh
        Me.IdentityCol = IdentityCol
    End Sub
End Class
