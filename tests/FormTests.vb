' What the form does, driven through its controls and handlers as a user drives them.
Public Class FormTests

    ' March 2026, the given tables ticked, the file named, then Thực hiện.
    Private Shared Function Xuat(ByVal f As frmnapDuLieu, ByVal sFile As String, ByVal ParamArray sBang() As String) As List(Of String)
        ' The range covers the whole of March 2026, so the later rows dated 28 February or 1 April
        ' fall outside it and rows on 1 and 31 March fall inside.
        f.dteXuatTuNgay.Value = #3/1/2026#
        f.dteXuatDenNgay.Value = #3/31/2026#
        Chon(f.tvXuatDL, sBang)
        f.txtTenFileXuat.Text = sFile
        ' HopThoai returns the text of each modal box shown during the click, so a finished export
        ' gives the single entry "Hoàn tất" and a failing one gives the error text instead.
        Return HopThoai(AddressOf f.btnXuatDL.PerformClick)
    End Function

    ' On Nạp dữ liệu: "..." (the dialog closed, so the file named in the box is read), then Thực hiện.
    Private Shared Function Nap(ByVal f As frmnapDuLieu, ByVal sFile As String) As List(Of String)
        f.tabNapXuat.SelectedTab = f.tagnapDL
        f.txtTenFileNap.Text = sFile
        ' The first click reads the file named in the box and ticks the tables it holds, and the
        ' second click imports the ticked tables, so this order matters.
        HopThoai(AddressOf f.btnChonFilenap.PerformClick)
        Return HopThoai(AddressOf f.btnNapDuLieu.PerformClick)
    End Function

    ' A March export of two vouchers and two stores, imported into a database that holds one store.
    Private Shared Function NapFileXuat() As frmnapDuLieu
        ' Them runs after MoForm so that the rows go into the new database that MoForm has just
        ' created.
        Dim f = MoForm()
        Them("PS_ChungTu", {3, "A", #3/2/2026#, "", ""}, {3, "B", #3/3/2026#, "", ""})
        Them("DM_KhoHang", {"K1"}, {"K2"})
        Dim sFile = TenTam(".xml")
        Xuat(f, sFile, "PS_ChungTu", "DM_KhoHang")
        f.Close()
        ' A second MoForm makes another empty database, so the import lands in a database separate
        ' from the one that was exported.
        Dim g = MoForm()
        ' K1 is already present, so the import adds only K2 and both vouchers, which is why the
        ' report later expects DM_KhoHang=1 and PS_ChungTu=2.
        Them("DM_KhoHang", {"K1"})
        Assert.Equal({"Hoàn tất"}, Nap(g, sFile))
        Return g
    End Function

    <Fact> Public Sub Load_DatThangCuaNamLamViecVaHaiCay()
        Dim f = MoForm(2021)
        ' For a run in February this gives 1 February 2021 to 28 February 2021, because
        ' DaysInMonth(2021, 2) is 28.
        Dim dHomNay = Now.AddYears(2021 - Now.Year)
        Assert.Equal(New Date(2021, dHomNay.Month, 1), f.dteXuatTuNgay.Value.Date)
        Assert.Equal(New Date(2021, dHomNay.Month, Date.DaysInMonth(2021, dHomNay.Month)), f.dteXuatDenNgay.Value.Date)
        For Each tv In {f.tvXuatDL, f.tvnapDuLieu}
            ' Both trees have one root with 8 groups that hold 63 leaves between them.
            Assert.Equal(8, tv.Nodes(0).Nodes.Count)
            Assert.Equal(63, tv.Nodes(0).Nodes.Cast(Of TreeNode).Sum(Function(n) n.Nodes.Count))
        Next
    End Sub

    <Fact> Public Sub DanhDauNut_DanhDauHoacBoCacNutCon()
        Dim f = MoForm()
        For Each tv In {f.tvXuatDL, f.tvnapDuLieu}
            ' Ticking a group ticks its six leaves in tree order, and ticking then unticking the
            ' root clears every leaf again.
            tv.Nodes(0).Nodes(0).Checked = True
            Assert.Equal("DM_KhoHang,DM_KieuVatTu,DM_LoaiVatTu,DM_DVT,DM_VatTu,DM_VatTu_DVT", DaChon(tv))
            tv.Nodes(0).Checked = True
            tv.Nodes(0).Checked = False
            Assert.Equal("", DaChon(tv))
        Next
    End Sub

    <Fact> Public Sub XuatDuLieu_GhiBangVaThongTinDuLieuXuat()
        Dim f = MoForm()
        ' The row has no company code or name, yet the exported row carries CTY01 and its name, so
        ' the export fills the company columns from the system parameters.
        Them("PS_ChungTu", {3, "A", #3/5/2026#, Nothing, ""})
        Dim sFile = TenTam(".xml")
        Assert.Equal({"Hoàn tất"}, Xuat(f, sFile, "PS_ChungTu"))
        Dim ds As New DataSet
        ds.ReadXml(sFile)
        Assert.Equal("CTY01 Công ty mẫu", ds.Tables("PS_ChungTu").Rows(0)("MaCty") & " " & ds.Tables("PS_ChungTu").Rows(0)("TenCty"))
        ' The range dates are written as day/month/year text together with the company code and
        ' name, which is the form the import reads back later.
        Assert.Equal({"01/03/2026 00:00:00", "31/03/2026 00:00:00", "CTY01", "Công ty mẫu"}, ds.Tables("ThongTinDuLieuXuat").Rows(0).ItemArray)
    End Sub

    <Fact> Public Sub XuatDuLieu_BangCoNgayTrongKhoang_ChiTietTheoChungTu_BangKhacCaBang()
        Dim f = MoForm()
        ' 28 February and 1 April bracket the range, and only the vouchers of 1 and 31 March are
        ' kept, so both ends are inclusive.
        Them("PS_ChungTu", {2, "D", #2/28/2026#, "", ""}, {3, "A", #3/1/2026#, "", ""}, {3, "B", #3/31/2026#, "", ""}, {4, "C", #4/1/2026#, "", ""})
        ' Detail rows carry no date and follow their voucher by Thang and SoPhieu, so the April
        ' detail C is left out. The leading 0 is replaced by the database's own numbering.
        Them("PS_ChiTiet", {0, 3, "A"}, {0, 4, "C"}, {0, 3, "B"})
        ' The first asset row is numbered 1 by the database, which is the only one inside the
        ' range.
        Them("PS_TaiSan_TacDong", {0, #3/31/2026#}, {0, #4/1/2026#})
        ' A table with neither a date nor a voucher key is exported whole.
        Them("DM_KhoHang", {"K1"}, {"K2"})
        Dim sFile = TenTam(".xml")
        Xuat(f, sFile, "PS_ChungTu", "PS_ChiTiet", "PS_TaiSan_TacDong", "DM_KhoHang")
        Dim ds As New DataSet
        ds.ReadXml(sFile)
        Dim Doc = Function(sBang As String, sCot As String) String.Join(",", ds.Tables(sBang).Rows.Cast(Of DataRow).Select(Function(r) r(sCot)))
        Assert.Equal("A,B", Doc("PS_ChungTu", "SoPhieu"))
        Assert.Equal("A,B", Doc("PS_ChiTiet", "SoPhieu"))
        Assert.Equal("1", Doc("PS_TaiSan_TacDong", "STT"))
        Assert.Equal("K1,K2", Doc("DM_KhoHang", "ID"))
    End Sub

    <Fact> Public Sub XuatDuLieu_KhongCoTenFile_BaoLoi()
        Dim f = MoForm()
        Dim sLoi As String = Nothing
        ' The framework's own message for an empty file name is captured first, so the assertion
        ' doesn't depend on its wording.
        Try
            Call New DataSet().WriteXml("")
        Catch ex As Exception
            sLoi = ex.Message
        End Try
        Assert.Equal({sLoi}, Xuat(f, "", "DM_KhoHang"))
    End Sub

    <Fact> Public Sub BaoCaoXuat_SoDongCuaMoiBang()
        Dim f = MoForm()
        Them("DM_KhoHang", {"K1"}, {"K2"})
        Xuat(f, TenTam(".xml"), "DM_KhoHang", "PS_ChungTu")
        ' The report lists each ticked table in tree order, including tables that exported no
        ' rows.
        Assert.Equal({"DM_KhoHang=2;PS_ChungTu=0"}, HopThoai(AddressOf f.btnBaoCaoXuat.PerformClick))
    End Sub

    <Fact> Public Sub ChonFileNap_ChiDanhDauCacBangTrongFile()
        Dim f = MoForm()
        ' ThongTinDuLieuXuat is in the file but is no leaf of the tree, so it is left unticked.
        Dim sFile = GhiFile(Bang("DM_KhoHang", "ID", {"K1"}), Bang("PS_ChungTu", "Thang,SoPhieu", {3, "A"}), Bang("ThongTinDuLieuXuat", "TuNgay", {"01/03/2026"}))
        f.tabNapXuat.SelectedTab = f.tagnapDL
        ' This earlier tick is cleared, because choosing the file replaces the ticks rather than
        ' adding to them.
        Chon(f.tvnapDuLieu, "DM_DVT")
        f.txtTenFileNap.Text = sFile
        HopThoai(AddressOf f.btnChonFilenap.PerformClick)
        Assert.Equal("DM_KhoHang,PS_ChungTu", DaChon(f.tvnapDuLieu))
    End Sub

    <Fact> Public Sub NapDuLieu_ThemCacDongChuaCo()
        NapFileXuat()
        ' K1 appears once, so a key that is already present is not inserted a second time.
        Assert.Equal("K1,K2", Cot("DM_KhoHang", "ID"))
        Assert.Equal("A,B", Cot("PS_ChungTu", "SoPhieu"))
    End Sub

    <Fact> Public Sub BaoCaoNap_SoDongDaThem()
        Dim g = NapFileXuat()
        Assert.Equal({"DM_KhoHang=1;PS_ChungTu=2"}, HopThoai(AddressOf g.btnBaocao.PerformClick))
        ' After a second import the report shows only the tables of the new file, with their own
        ' counts, and not a running total.
        Nap(g, GhiFile(Bang("DM_KhoHang", "ID", {"K3"}, {"K4"})))
        Assert.Equal({"DM_KhoHang=2"}, HopThoai(AddressOf g.btnBaocao.PerformClick))
    End Sub

    <Fact> Public Sub NapDuLieu_BoKhoaDaCo_BangTuTangThemMoiDong()
        Dim g = MoForm()
        Them("TL_BangLuong", {1, "N'1"})
        Them("PS_ChiTiet", {0, 3, "A"})
        ' The file repeats (2, N'1) and holds the existing (1, N'1), so only one row is added.
        ' PS_ChiTiet has an identity column, so its two equal rows are both added with new STT 2
        ' and 3.
        Dim sFile = GhiFile(Bang("TL_BangLuong", "Thang,ID", {1, "N'1"}, {2, "N'1"}, {2, "N'1"}), Bang("PS_ChiTiet", "STT,Thang,SoPhieu", {1, 3, "A"}, {1, 3, "A"}))
        Assert.Equal({"Hoàn tất"}, Nap(g, sFile))
        Assert.Equal("1,2", Cot("TL_BangLuong", "Thang"))
        Assert.Equal("1,2,3", Cot("PS_ChiTiet", "STT"))
        Assert.Equal({"TL_BangLuong=1;PS_ChiTiet=2"}, HopThoai(AddressOf g.btnBaocao.PerformClick))
    End Sub

    <Fact> Public Sub NapDuLieu_ThayChungTuCuaCongTyTrongKhoang()
        Dim g = MoForm()
        ' In the database are two CTY01 vouchers in March, one voucher of another company in March
        ' and one CTY01 voucher in April.
        Them("PS_ChungTu", {3, "A", #3/10/2026#, "CTY01", "Công ty mẫu"}, {3, "Z", #3/31/2026#, "CTY01", "Công ty mẫu"},
             {3, "X", #3/11/2026#, "CTY02", "Khác"}, {4, "Y", #4/1/2026#, "CTY01", "Công ty mẫu"})
        Dim ThongTin = Function() Bang("ThongTinDuLieuXuat", "TuNgay,DenNgay,MaCty,TenCty", {"01/03/2026 00:00:00", "31/03/2026 00:00:00", "CTY01", "Công ty mẫu"})
        Dim sFile = GhiFile(Bang("PS_ChungTu", "Thang,SoPhieu,NgayNhap,MaCty,TenCty", {3, "A", "2026-03-10T00:00:00", "CTY01", "Công ty mẫu"}), ThongTin())
        ' The import removes CTY01's March vouchers A and Z and inserts the file's A, while X of
        ' the other company and Y of April remain.
        Assert.Equal({"Hoàn tất"}, Nap(g, sFile))
        Assert.Equal("A,X,Y", Cot("PS_ChungTu", "SoPhieu"))
        ' A file whose vouchers the table can't take keeps the vouchers that the delete would replace.
        Nap(g, GhiFile(Bang("PS_ChungTu", "Thang,SoPhieu,NgayNhap,MaCty,TenCty,GhiChu", {3, "B", "2026-03-12T00:00:00", "CTY01", "Công ty mẫu", "x"}), ThongTin()))
        ' Z stays deleted and A stays present, so the failed import left the table as the first
        ' import had.
        Assert.Equal("A,X,Y", Cot("PS_ChungTu", "SoPhieu"))
    End Sub

    <Fact> Public Sub NapDuLieu_CotKhongCoTrongBang_BaoTenBang()
        Dim g = MoForm()
        Dim ds = Nap(g, GhiFile(Bang("DM_KhoHang", "ID,Ten", {"K1", "x"})))
        ' The error box names the table, with the detail after vbCr, and the import still goes on
        ' to show "Hoàn tất" as a second box.
        Assert.StartsWith("Lổi truyền dữ liệu tại bảng DM_KhoHang" & vbCr, ds(0))
        Assert.Equal("Hoàn tất", ds(1))
    End Sub

    <Fact> Public Sub Thoat_DongFormOCaHaiTab()
        Dim f = MoForm()
        ' Each tab has its own exit button, and both close and dispose the form.
        f.btnExit.PerformClick()
        Assert.True(f.IsDisposed)
        Dim g = MoForm()
        g.tabNapXuat.SelectedTab = g.tagnapDL
        g.btnThoat.PerformClick()
        Assert.True(g.IsDisposed)
    End Sub
End Class
