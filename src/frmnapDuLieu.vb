' Exports selected accounting tables to an XML file and imports them back into the database,
' through a form with one tree of tables for each direction. Both trees group table names under
' their table type, and GetBangDuLieu turns the checked leaves into a list of table IDs. Export
' queries each table, filtering transaction tables by the chosen date range, adds one row of range
' and company data, and writes the whole DataSet with WriteXml. Import reads a file into the
' shared ds, checks the tables it holds, then copies the missing rows of each checked table and
' counts them in a report table.
Imports DataAccess
Public Class frmnapDuLieu
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'Cho phép Windows Form Designer làm việc
        InitializeComponent()

        'Thêm vào mọi mã khởi tạo sau lời gọi InitializeComponent

    End Sub

#End Region
    Private sThuMuc As String = Application.StartupPath & "\NapXuatDuLieu\"

    ''' <summary>
    ''' Holds whichever set ran last: the tables just exported, or the tables read from the file
    ''' chosen for import. Export replaces it, so an import run after an export without choosing a
    ''' file again works on the exported set.
    ''' </summary>
    Dim ds As New DataSet
    Dim sDanhSachBang As String
    ''' <summary>
    ''' Semicolon-terminated names of the tables in the loaded file that matched a leaf of the
    ''' import tree. It is rebuilt by ChonCacBangTrongDuLieuXuat and is Nothing until a file is
    ''' loaded, in which case InStr finds nothing and no table is imported.
    ''' </summary>
    Dim sDanhSachBangTuXML As String
    ''' <summary>
    ''' Report rows for import and export share one schema: table ID, name, type and a row count.
    ''' </summary>
    Dim tblBangBaoCaoDuLieuNhap As New DataTable
    Dim tblBangBaoCaoDuLieuXuat As New DataTable
    Public Shared Sub Main()
        Application.Run(New frmnapDuLieu)
    End Sub

    Private Sub frmnapDuLieu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The culture is copied from the current one, and only its short date pattern is changed
        ' before it is set on the thread. DateTimePicker.Value.ToString later formats under it,
        ' both in the export SQL and in the dates written to the XML.
        Dim culture As New System.Globalization.CultureInfo(System.Globalization.CultureInfo.CurrentCulture.ToString)
        GetSystemInfo()
        culture.DateTimeFormat.ShortDatePattern = "dd/MM/yyyy"
        System.Threading.Thread.CurrentThread.CurrentCulture = culture

        ' NamlamViec - Now.Year is the number of years to shift today's date, for example -2 when
        ' the working year is two years behind the clock, so both pickers start in the working
        ' year.
        Me.dteXuatTuNgay.Value = mFunction.DauThang(Now.AddYears(NamlamViec - Now.Year))
        Me.dteXuatDenNgay.Value = mFunction.CuoiThang(Now.AddYears(NamlamViec - Now.Year))
        ' The table list must exist before the trees are filled from colDSTable, and the report
        ' schema must exist before any report row is added.
        CacBangDuLieu.KhoiTaoDanhSachBang()
        KhoiTaoCauTrucBangBaoCao()
        DienDanhSachBangVaoTreeViewXuat()
        DienDanhSachBangVaoTreeView()
    End Sub

    Private Sub btnThoat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnThoat.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies the node's checked state down through every level below it, so ticking a type group
    ''' or the root ticks all its tables.
    ''' </summary>
    Private Sub Check(ByVal tvNode As TreeNode)
        Dim node As TreeNode
        For Each node In tvNode.Nodes
            node.Checked = tvNode.Checked
            Check(node)
        Next
    End Sub

    ''' <summary>
    ''' Depth-first walk that returns the Tag (table ID) of each checked leaf. A node with children
    ''' is only descended into, so a checked group adds nothing by itself; order follows the tree,
    ''' so the order is type group and then table.
    ''' </summary>
    Private Function GetBangDuLieu(ByVal tvNode As TreeNode) As Collection
        Dim node As TreeNode
        Dim col As New Collection
        For Each node In tvNode.Nodes
            If node.GetNodeCount(False) > 0 Then
                For Each nd As String In GetBangDuLieu(node)
                    col.Add(nd)
                Next
            Else
                If node.Checked Then
                    col.Add(node.Tag)
                End If
            End If
        Next
        Return col
    End Function
    ''' <summary>
    ''' Decides whether a source row is skipped on import. When the table has an identity column,
    ''' the row's identity value is set to 0 in the source row and False is returned, so such rows
    ''' are always added. Otherwise a DataTable filter is built from the key columns: String keys
    ''' are quoted with single quotes doubled, Integer keys are left bare, and keys of any other
    ''' type are left out. Example: keys SoPhieu "A'1" and Thang 3 give "SoPhieu='A''1' and Thang=3"
    ''' after the leading " and " is cut.
    ''' </summary>
    Private Function DuLieuDaCo(ByVal desTable As DataTable, ByRef souRow As DataRow) As Boolean
        Dim sIdentityCol As String = ""
        sIdentityCol = CType(CacBangDuLieu.colDSTable.Item(desTable.TableName), BangDuLieu).IdentityCol
        Dim sWhere As String = ""
        If sIdentityCol.Length > 0 Then
            ' Truong hop cot tu tang -> gan gia tri cho cot tu tang trong bang nguon bang 0
            souRow.Item(sIdentityCol) = 0
            Return False
        End If
        For Each kc As KhoaChinh In CType(CacBangDuLieu.colDSTable.Item(desTable.TableName), BangDuLieu).KhoaChinh
            If kc.KieuKhoa = "String" Then
                sWhere &= " and " & kc.TenKhoa & "='" & mFunction.Chuoi(souRow.Item(kc.TenKhoa)).Replace("'", "''") & "'"
            ElseIf kc.KieuKhoa = "Integer" Then
                sWhere &= " and " & kc.TenKhoa & "=" & mFunction.Chuoi(souRow.Item(kc.TenKhoa))
            End If
        Next
        ' Five is the length of " and ", so a longer string means at least one key was added. With
        ' no usable key the row counts as new.
        If sWhere.Length > 5 Then
            sWhere = sWhere.Substring(5)
            If desTable.Select(sWhere).Length > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' True whenever the destination table's entry has a non-empty identity column name; the row
    ''' argument does not affect the result.
    ''' </summary>
    Private Function LaCotIdentity(ByVal desTable As DataTable, ByVal souRow As DataRow) As Boolean
        Dim sIdentityCol As String = ""
        sIdentityCol = CType(CacBangDuLieu.colDSTable.Item(desTable.TableName), BangDuLieu).IdentityCol
        If sIdentityCol.Length > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub KhoiTaoCauTrucBangBaoCao()
        tblBangBaoCaoDuLieuNhap.Columns.Add("TableID", System.Type.GetType("System.String", True, True))
        tblBangBaoCaoDuLieuNhap.Columns.Add("TableName", System.Type.GetType("System.String", True, True))
        tblBangBaoCaoDuLieuNhap.Columns.Add("TableType", System.Type.GetType("System.String", True, True))
        tblBangBaoCaoDuLieuNhap.Columns.Add("Quantity", System.Type.GetType("System.Int64", True, True))

        ' Clone copies only the columns, so the export report gets the same schema and starts with
        ' no rows.
        tblBangBaoCaoDuLieuXuat = tblBangBaoCaoDuLieuNhap.Clone
    End Sub

    Private Sub btnBaoCaoXuat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBaoCaoXuat.Click
        Dim frm As New frmBaoCao
        frm.tblBang = tblBangBaoCaoDuLieuXuat
        frm.ShowDialog()

    End Sub
    ''' <summary>
    ''' Builds the export tree: root, then one group node per table type, then one leaf per table
    ''' tagged with its TableID. A new group starts whenever the type differs from the previous
    ''' table's, so tables of one type sit under one group only if colDSTable lists them together.
    ''' </summary>
    Private Sub DienDanhSachBangVaoTreeViewXuat()
        tvXuatDL.Nodes.Add(mTuDien.ChuyenDoi("Chọn dữ liệu cần xuất"))
        Dim node As TreeNode
        Dim sTableType As String
        For Each BangDuLieu As BangDuLieu In CacBangDuLieu.colDSTable
            If sTableType <> BangDuLieu.TableType Then
                sTableType = BangDuLieu.TableType
                node = New TreeNode(sTableType)
                node.ImageIndex = 1
                tvXuatDL.Nodes(0).Nodes.Add(node)
            End If
            Dim nodeCt As New TreeNode(BangDuLieu.TableName)
            nodeCt.Tag = BangDuLieu.TableID
            node.Nodes.Add(nodeCt)
            sDanhSachBang &= BangDuLieu.TableID & ";"
        Next
        tvXuatDL.ExpandAll()
        tvXuatDL.SelectedNode = tvXuatDL.Nodes(0)
        tvXuatDL.SelectedNode.EnsureVisible()
    End Sub
    ''' <summary>
    ''' One query per checked table, with its rows written to the report. Transaction tables are
    ''' filtered on their own date column, and detail tables are filtered through their header:
    ''' PS_ChiTiet and PS_BangkeGTGT keep rows whose month text joined to SoPhieu matches a
    ''' PS_ChungTu row in range, and PS_DonHangChiTiet keeps rows whose SoHieu belongs to an order
    ''' in range.
    ''' </summary>
    Private Sub XuatDuLieuRaXML()
        Try
            Dim clBangDuLieu As Collection = GetBangDuLieu(tvXuatDL.Nodes(0))

            ds = New DataSet
            prgXuat.Value = 0
            ' The bar counts tables, one step per table, whatever their row counts.
            prgXuat.Maximum = clBangDuLieu.Count
            Dim dt As DataTable
            Dim sTenBang As String
            Dim STT As Integer = 0
            Dim drDL As DataRow
            For Each sTenBang In clBangDuLieu
                Select Case sTenBang.ToUpper
                    Case "PS_ChungTu".ToUpper
                        dt = m_DataAccess.Table("Select * from " & sTenBang & " where NgayNhap >='" & mFunction.MDY(dteXuatTuNgay.Value.ToString) & "'  and NgayNhap <='" & mFunction.MDY(dteXuatDenNgay.Value.ToString) & "'")
                    Case "PS_CongNoHoaDon".ToUpper, "PS_CongNoHoaDon_PhaiTra".ToUpper, "PS_NgoaiTeNhap".ToUpper, "PS_KhauHao".ToUpper
                        dt = m_DataAccess.Table("Select * from " & sTenBang & " where NgayNhap >='" & mFunction.MDY(dteXuatTuNgay.Value.ToString) & "'  and NgayNhap <='" & mFunction.MDY(dteXuatDenNgay.Value.ToString) & "'")
                    Case "PS_NgoaiTeXuat".ToUpper
                        dt = m_DataAccess.Table("Select * from " & sTenBang & " where NgayXuat >='" & mFunction.MDY(dteXuatTuNgay.Value.ToString) & "'  and NgayXuat <='" & mFunction.MDY(dteXuatDenNgay.Value.ToString) & "'")
                    Case "PS_BangkeGTGT".ToUpper
                        dt = m_DataAccess.Table("Select * from " & sTenBang & " where Cast(Thang as varchar(2)) + SoPhieu in (Select (Cast(Thang as varchar(2)) + SoPhieu) from PS_ChungTu  where NgayNhap >='" & mFunction.MDY(dteXuatTuNgay.Value.ToString) & "'  and NgayNhap <='" & mFunction.MDY(dteXuatDenNgay.Value.ToString) & "')")
                    Case "PS_Donhang".ToUpper
                        dt = m_DataAccess.Table("Select * from " & sTenBang & " where NgayDonHang >='" & mFunction.MDY(dteXuatTuNgay.Value.ToString) & "'  and NgayDonHang <='" & mFunction.MDY(dteXuatDenNgay.Value.ToString) & "'")
                    Case "PS_DonHangChiTiet".ToUpper
                        dt = m_DataAccess.Table("Select * from " & sTenBang & " where SoHieu in (Select SoHieu from PS_DonHang  where NgayDonHang >='" & mFunction.MDY(dteXuatTuNgay.Value.ToString) & "'  and NgayDonHang <='" & mFunction.MDY(dteXuatDenNgay.Value.ToString) & "')")
                    Case "PS_TaiSan".ToUpper, "PS_TaiSan_TacDong".ToUpper
                        dt = m_DataAccess.Table("Select * from " & sTenBang & " where NgayTacDong >='" & mFunction.MDY(dteXuatTuNgay.Value.ToString) & "'  and NgayTacDong <='" & mFunction.MDY(dteXuatDenNgay.Value.ToString) & "'")
                    Case "PS_ChiTiet".ToUpper
                        dt = m_DataAccess.Table("Select * from " & sTenBang & " where Cast(Thang as varchar(2)) + SoPhieu in (Select (Cast(Thang as varchar(2)) + SoPhieu) from PS_ChungTu  where NgayNhap >='" & mFunction.MDY(dteXuatTuNgay.Value.ToString) & "'  and NgayNhap <='" & mFunction.MDY(dteXuatDenNgay.Value.ToString) & "')")
                    ' Any other table is exported whole. This branch also reads the largest STT of
                    ' the in-range PS_ChiTiet rows into STT, and SoNguyenLon converts the returned
                    ' value.
                    Case Else
                        dt = m_DataAccess.Table("Select * from " & sTenBang)
                        drDL = m_DataAccess.Row("Select Max(STT) as Max_STT from PS_ChiTiet where Cast(Thang as varchar(2)) + SoPhieu in (Select (Cast(Thang as varchar(2)) + SoPhieu) from PS_ChungTu  where NgayNhap >='" & mFunction.MDY(dteXuatTuNgay.Value.ToString) & "'  and NgayNhap <='" & mFunction.MDY(dteXuatDenNgay.Value.ToString) & "')")
                        STT = mFunction.SoNguyenLon(drDL.Item("Max_STT"))
                End Select
                ' Naming the table with its ID lets import find it again by name with
                ' ds.Tables(sTable) and match it to a tree leaf.
                dt.TableName = sTenBang
                ds.Tables.Add(dt)
                prgXuat.Value = prgXuat.Value + 1
                ' Dien du lieu la bang bao cao
                Dim drBaoCao As DataRow = tblBangBaoCaoDuLieuXuat.NewRow
                Dim bangDL As BangDuLieu = CacBangDuLieu.colDSTable.Item(sTenBang)
                drBaoCao.Item("TableID") = bangDL.TableID
                drBaoCao.Item("TableName") = bangDL.TableName
                drBaoCao.Item("TableType") = bangDL.TableType
                drBaoCao.Item("Quantity") = dt.Rows.Count
                tblBangBaoCaoDuLieuXuat.Rows.Add(drBaoCao)

            Next
            ' The extra ThongTinDuLieuXuat table carries the date range and the company code and
            ' name from the first row of Sys_ThongTinKhachhang. Import reads it to delete the
            ' PS_ChungTu rows it is about to replace.
            Dim drTT As DataRow = m_DataAccess.Row("Select * from Sys_ThongTinKhachhang")
            Dim dtTT As New DataTable
            dtTT.TableName = "ThongTinDuLieuXuat"
            dtTT.Columns.Add("TuNgay")
            dtTT.Columns.Add("DenNgay")

            dtTT.Columns.Add("MaCty")
            dtTT.Columns.Add("TenCty")

            Dim drTT1 As DataRow = dtTT.NewRow
            drTT1.Item("TuNgay") = Me.dteXuatTuNgay.Value.ToString
            drTT1.Item("DenNgay") = Me.dteXuatDenNgay.Value.ToString
            ' DataRow column lookup by name ignores case here, so "MaCTy" reaches the MaCty
            ' column.
            drTT1.Item("MaCTy") = drTT.Item("MaCty")
            drTT1.Item("TenCty") = drTT.Item("TenCty")

            dtTT.Rows.Add(drTT1)
            ds.Tables.Add(dtTT)
            ds.WriteXml(Me.txtTenFileXuat.Text)
            prgXuat.Value = 0
            MessageBox.Show("Hoàn tất")
        Catch ex As Exception
            ThongBao(ex.Message, MsgBoxStyle.Critical, "Accounting System")
        End Try
    End Sub

    ''' <summary>
    ''' Blank company fields in PS_ChungTu are filled from Sys_ThongTinKhachHang before export, so
    ''' the exported documents carry the same company the import's delete step filters on.
    ''' </summary>
    Private Sub btnXuatDL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXuatDL.Click
        tblBangBaoCaoDuLieuXuat.Rows.Clear()
        m_DataAccess.Excecute("Update PS_ChungTu set MaCty=(Select Top 1 MaCty from Sys_ThongTinKhachHang)  where MaCty is null or MaCty=''")
        m_DataAccess.Excecute("Update PS_ChungTu set TenCty=(Select Top 1 TenCty from Sys_ThongTinKhachHang)  where TenCty is null or TenCty=''")
        XuatDuLieuRaXML()
    End Sub

    Private Sub btnChonFileXuat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChonFileXuat.Click
        With Me.saveFile
            .Filter = "*.xml|*.xml"
            If .ShowDialog = DialogResult.OK Then
                txtTenFileXuat.Text = .FileName
            End If
        End With
    End Sub

    Private Sub tvXuatDL_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvXuatDL.AfterCheck
        Check(e.Node)
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()

    End Sub
    Private Sub DienDanhSachBangVaoTreeView()
        tvnapDuLieu.Nodes.Add(mTuDien.ChuyenDoi("Chọn dữ liệu cần nạp"))
        Dim node As TreeNode
        Dim sTableType As String
        For Each BangDuLieu As BangDuLieu In CacBangDuLieu.colDSTable
            If sTableType <> BangDuLieu.TableType Then
                sTableType = BangDuLieu.TableType
                node = New TreeNode(sTableType)
                node.ImageIndex = 1
                tvnapDuLieu.Nodes(0).Nodes.Add(node)
            End If
            Dim nodeCt As New TreeNode(BangDuLieu.TableName)
            nodeCt.Tag = BangDuLieu.TableID
            node.Nodes.Add(nodeCt)
            sDanhSachBang &= BangDuLieu.TableID & ";"
        Next
        tvnapDuLieu.ExpandAll()
        tvnapDuLieu.SelectedNode = tvnapDuLieu.Nodes(0)
        tvnapDuLieu.SelectedNode.EnsureVisible()
    End Sub

    Private Sub tvnapDuLieu_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvnapDuLieu.AfterCheck
        Check(e.Node)
    End Sub

    ''' <summary>
    ''' Runs the import and shows any error that escapes it in a message box.
    ''' </summary>
    Private Sub btnNapDuLieu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNapDuLieu.Click
        Try
            tblBangBaoCaoDuLieuXuat.Rows.Clear()
            NapDuLieuTuXML()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Imports each checked table only when the loaded file contains it. The Select(...)(0) lookup
    ''' relies on ChonCacBangTrongDuLieuXuat having added one report row for every name in
    ''' sDanhSachBangTuXML, and it stores the count of rows added.
    ''' </summary>
    Private Sub NapDuLieuTuXML()
        Try
            Dim clBangNapDuLieu As Collection = GetBangDuLieu(tvnapDuLieu.Nodes(0))
            For Each sTable As String In clBangNapDuLieu
                If InStr(sDanhSachBangTuXML, sTable & ";") > 0 Then
                    tblBangBaoCaoDuLieuNhap.Select("TableID='" & sTable & "'")(0).Item("Quantity") = TruyenDuLieuTuBang(sTable)
                End If
            Next
            MessageBox.Show("Hoàn tất")
        Catch ex As Exception
            ThongBao(ex.Message, MsgBoxStyle.Critical, "Accounting System")
        End Try
    End Sub

    ''' <summary>
    ''' When the dialog is cancelled but a path is already in the box, that file is read again. The
    ''' checks in the import tree are then reset to match the file's tables.
    ''' </summary>
    Private Sub btnChonFileNap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChonFilenap.Click
        With Me.openFile
            .Filter = "*.xml|*.xml"
            If .ShowDialog = DialogResult.OK Then
                Me.txtTenFileNap.Text = .FileName
            End If
        End With
        If Me.txtTenFileNap.Text.Length = 0 Then Return
        ds = New DataSet
        ds.ReadXml(Me.txtTenFileNap.Text)
        ChonCacBangTrongDuLieuXuat()
    End Sub
    ''' <summary>
    ''' Returns how many rows were added to the table. Rows are copied column by column by name from
    ''' the file's table, so every column in the file must exist in the destination. The destination
    ''' is loaded whole so that DuLieuDaCo can test keys in memory, and UpdateTable then writes the
    ''' added rows back.
    ''' </summary>
    Private Function TruyenDuLieuTuBang(ByVal sTable As String) As Integer
        Dim dt As New DataTable
        Dim iRowsCount As Integer = 0
        ' The delete and the rows added are written in one transaction, so that an error keeps neither.
        Dim ts As New Transactions.TransactionScope(Transactions.TransactionScopeOption.Required, New Transactions.TransactionOptions With {.IsolationLevel = Transactions.IsolationLevel.ReadCommitted, .Timeout = Transactions.TransactionManager.MaximumTimeout})
        Try
            ' For PS_ChungTu, the rows in the file's date range that belong to the file's company
            ' are deleted first. Because the table is read after the delete, those rows are no
            ' longer found by key and are inserted again from the file.
            If sTable.ToUpper = "PS_ChungTu".ToUpper Then
                Dim trDL As DataRow = ds.Tables("ThongTinDuLieuXuat").Rows(0)
                ' TuNgay and DenNgay hold the text the export wrote with
                ' DateTimePicker.Value.ToString, parsed back by NgayThang.
                Dim dNgayBD As Date = mFunction.NgayThang(trDL.Item("TuNgay"))
                Dim dNgayKT As Date = mFunction.NgayThang(trDL.Item("DenNgay"))
                Dim sMaCty As String = mFunction.Chuoi(trDL.Item("MaCty"))
                Dim sTenCty As String = mFunction.Chuoi(trDL.Item("TenCty"))
                m_DataAccess.Excecute("Delete from PS_ChungTu where NgayNhap >='" & mFunction.MDY(dNgayBD.ToString) & "'  and NgayNhap <='" & mFunction.MDY(dNgayKT.ToString) & "'  and MaCty='" & sMaCty.Replace("'", "''") & "' and TenCty=N'" & sTenCty.Replace("'", "''") & "'")
            End If
            dt = m_DataAccess.Table("Select * from " & sTable)
            dt.TableName = sTable
            Dim dtTruyenDL As DataTable = ds.Tables(sTable)
            myPrg.Value = 0
            ' Here the bar counts rows of the current table and is reset when the table is
            ' written.
            myPrg.Maximum = dtTruyenDL.Rows.Count
            For Each dr As DataRow In dtTruyenDL.Rows
                If Not DuLieuDaCo(dt, dr) Then
                    iRowsCount += 1
                    Dim drMoi As DataRow = dt.NewRow
                    For Each dc As DataColumn In dtTruyenDL.Columns
                        drMoi.Item(dc.ColumnName) = dr.Item(dc.ColumnName)
                    Next
                    dt.Rows.Add(drMoi)
                End If
                myPrg.Value += 1
            Next
            m_DataAccess.UpdateTable(dt, "Select * from " & sTable)
            ts.Complete()
            ts.Dispose()
            myPrg.Value = 0
        Catch ex As Exception
            ts.Dispose()
            iRowsCount = 0
            ' The message names the table. Nothing of it was written, so 0 is returned.
            MsgBox(mTuDien.ChuyenDoi("Lổi truyền dữ liệu tại bảng ") & sTable & vbCr & ex.Message)
        End Try
        Return iRowsCount
    End Function
    ''' <summary>
    ''' Unchecks every node first, so only the tables in the newly loaded file end up ticked. It
    ''' then rebuilds sDanhSachBangTuXML and the import report, one row with a count of 0 for each
    ''' file table that ChonBang finds in the tree. ThongTinDuLieuXuat gets a row only if a leaf
    ''' carries that tag.
    ''' </summary>
    Private Sub ChonCacBangTrongDuLieuXuat()
        tvnapDuLieu.Nodes(0).Checked = False
        For Each node As TreeNode In tvnapDuLieu.Nodes(0).Nodes
            node.Checked = False
            For Each child As TreeNode In node.Nodes
                child.Checked = False
            Next
        Next
        tblBangBaoCaoDuLieuNhap.Rows.Clear()
        sDanhSachBangTuXML = ""
        For Each dt As DataTable In ds.Tables
            Dim sTenBang As String = dt.TableName
            If ChonBang(sTenBang) Then
                sDanhSachBangTuXML &= sTenBang & ";"
                Dim bangDL As BangDuLieu = CType(CacBangDuLieu.colDSTable.Item(sTenBang), BangDuLieu)
                Dim dr As DataRow = tblBangBaoCaoDuLieuNhap.NewRow
                dr.Item("TableID") = bangDL.TableID
                dr.Item("TableName") = bangDL.TableName
                dr.Item("TableType") = bangDL.TableType
                dr.Item("Quantity") = 0
                tblBangBaoCaoDuLieuNhap.Rows.Add(dr)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Searches the two levels under the root for a leaf whose Tag equals the table name, ticks it
    ''' and stops at the first match. It returns False when no leaf has that tag.
    ''' </summary>
    Private Function ChonBang(ByVal sTable As String) As Boolean
        For Each root As TreeNode In tvnapDuLieu.Nodes(0).Nodes
            For Each child As TreeNode In root.Nodes
                If child.Tag = sTable Then
                    child.Checked = True
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Shows the import report: one row per table found in the file, with the count of rows added
    ''' by the last import.
    ''' </summary>
    Private Sub btnBaocao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBaocao.Click
        Dim frm As New frmBaoCao
        frm.tblBang = tblBangBaoCaoDuLieuNhap
        frm.ShowDialog()
    End Sub

End Class
