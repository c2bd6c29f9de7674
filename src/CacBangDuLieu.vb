''' <summary>
''' Builds a registry of tables. colDSTable is a shared Collection keyed by table name, and
''' KhoiTaoDanhSachBang rebuilds it with one BangDuLieu per table. Each BangDuLieu gets the table
''' name, a caption, a group caption, an array of KhoaChinh column-and-type pairs and a fifth
''' string. The string constants give other code one spelling for transactional table names, and
''' several of them also serve as Collection keys here. KhoiTaoDanhSachBang must run before
''' colDSTable is read, because until then the field holds only an empty Collection. The Collection
''' keeps insertion order: catalogs first, then costing, payroll and transactional tables.
''' </summary>
Module CacBangDuLieu
#Region "Khai báo các bảng dữ liệu cần Import"

    ''' <summary>
    ''' Starts as an empty Collection and is replaced wholesale by KhoiTaoDanhSachBang, so a
    ''' reference saved before a later call keeps pointing at the old instance and its old entries.
    ''' </summary>
    Public colDSTable As New Collection   'KHai báo các bẳng dữ liệu sẽ thực hiện việc chuyển

    ''' <summary>
    ''' Where one of these constants is passed to colDSTable.Add, its value is both the BangDuLieu
    ''' table name and the lookup key, so editing the value changes both at once for those entries.
    ''' </summary>
    Public Const sPS_ChungTu As String = "PS_ChungTu"
    Public Const sPS_ChiTiet As String = "PS_ChiTiet"
    Public Const sPS_KhauHao As String = "PS_KhauHao"
    Public Const sPS_ThanhToanHoaDon_PhaiTra As String = "PS_ThanhToanHoaDon_PhaiTra"

    Public Const sPS_DonHangChiTiet As String = "PS_DonHangChiTiet"
    Public Const sPS_BangkeGTGT As String = "PS_BangkeGTGT"
    ''' <summary>
    ''' Unlike its neighbours, this holds Vietnamese text with a space and diacritics rather than an
    ''' underscore-style table identifier, and no entry in KhoiTaoDanhSachBang is registered under
    ''' it.
    ''' </summary>
    Public Const sNganHang As String = "Ngân hàng"

    Public Const sPS_Donhang As String = "PS_Donhang"
    Public Const sPS_CongNoHoaDon As String = "PS_CongNoHoaDon"
    Public Const sPS_NgoaiTeNhap As String = "PS_NgoaiTeNhap"
    Public Const sPS_NgoaiTeXuat As String = "PS_NgoaiTeXuat"
    Public Const sPS_TaiSan As String = "PS_TaiSan"
    ''' <summary>
    ''' sPS_TonKho, sPS_BaoGia and sPS_BaoGiaChiTiet name tables that KhoiTaoDanhSachBang does not
    ''' add, so colDSTable has no key for them after initialization.
    ''' </summary>
    Public Const sPS_TonKho As String = "PS_TonKho"
    Public Const sPS_BaoGia As String = "PS_BaoGia"
    Public Const sPS_BaoGiaChiTiet As String = "PS_BaoGiaChiTiet"
    ''' <summary>
    ''' PS_TaiSan_TacDong, PS_ThanhToanHoaDon, PS_GiaThanh and PS_CongNoHoaDon_PhaiTra are
    ''' registered with literal strings rather than these constants. Lookups through the constants
    ''' find them only while each literal and its constant value stay identical.
    ''' </summary>
    Public Const sPS_TaiSan_TacDong As String = "PS_TaiSan_TacDong"
    Public Const sPS_ThanhToanHoaDon As String = "PS_ThanhToanHoaDon"
    Public Const sPS_GiaThanh As String = "PS_GiaThanh"
    Public Const sPS_CongNoHoaDon_PhaiTra As String = "PS_CongNoHoaDon_PhaiTra"

    ''' <summary>
    ''' Not a key in colDSTable, since KhoiTaoDanhSachBang registers no table under this name.
    ''' </summary>
    Public Const sBangThongTinDuLieuXuat As String = "ThongTinDuLieuXuat"

    ''' <summary>
    ''' Every Add passes the same name as the BangDuLieu table name and as the Collection key, so
    ''' colDSTable(name) returns that table's entry. Collection keys compare case-insensitively, so
    ''' two names differing only in case would collide.
    ''' </summary>
    Public Sub KhoiTaoDanhSachBang()

        ' Starting from a fresh Collection lets the method be called more than once. Adding an
        ' existing key to a Collection throws ArgumentException, so reusing the old instance would
        ' make a second call fail on DM_KhoHang.
        colDSTable = New Collection

        ' The third argument is shared text per group, for example "Danh mục kho" for the six
        ' stock catalogs from DM_KhoHang to DM_VatTu_DVT. The fifth argument is an empty string in
        ' most entries.
        colDSTable.Add(New BangDuLieu("DM_KhoHang", "Danh mục kho hàng", "Danh mục kho", _
              New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_KhoHang")
        colDSTable.Add(New BangDuLieu("DM_KieuVatTu", "Danh mục kiểu vật tư", "Danh mục kho", _
            New KhoaChinh() {New KhoaChinh("KieuVatTu", "String")}, ""), "DM_KieuVatTu")
        colDSTable.Add(New BangDuLieu("DM_LoaiVatTu", "Danh loại vật tư", "Danh mục kho", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_LoaiVatTu")
        colDSTable.Add(New BangDuLieu("DM_DVT", "Danh mục DVT", "Danh mục kho", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_DVT")
        colDSTable.Add(New BangDuLieu("DM_VatTu", "Danh mục vật tư", "Danh mục kho", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_VatTu")
        ' Two KhoaChinh entries, VatTuID then DVT. The array lists key columns in that order, and
        ' the same pattern gives multi-column keys elsewhere.
        colDSTable.Add(New BangDuLieu("DM_VatTu_DVT", "Danh mục vật tư đơn vị tính", "Danh mục kho", _
            New KhoaChinh() {New KhoaChinh("VatTuID", "String"), New KhoaChinh("DVT", "String")}, ""), "DM_VatTu_DVT")

        colDSTable.Add(New BangDuLieu("DM_KhuVuc", "Danh mục khu vực", "Danh mục công nợ", _
        New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_KhuVuc")
        colDSTable.Add(New BangDuLieu("DM_DonViQuanLy", "Danh mục đơn vị quản lý", "Danh mục công nợ", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_DonViQuanLy")
        colDSTable.Add(New BangDuLieu("DM_LoaiDoiTuongCongNo", "Danh mục loại đối tượng công nợ", "Danh mục công nợ", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_LoaiDoiTuongCongNo")
        colDSTable.Add(New BangDuLieu("DM_LoaiYeuToQuanLy", "Danh mục loại yếu tố quản lý", "Danh mục công nợ", _
    New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_LoaiYeuToQuanLy")
        colDSTable.Add(New BangDuLieu("DM_DoiTuongCongNo", "Danh mục đối tượng công nợ", "Danh mục công nợ", _
        New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_DoiTuongCongNo")
        ' Two-column key of LoaiVatTuID then DoiTuongCongNoID, both declared as "String".
        colDSTable.Add(New BangDuLieu("DM_ChietKhau", "Danh mục chiết khấu", "Danh mục công nợ", _
        New KhoaChinh() {New KhoaChinh("LoaiVatTuID", "String"), New KhoaChinh("DoiTuongCongNoID", "String")}, ""), "DM_ChietKhau")
        colDSTable.Add(New BangDuLieu("DM_YeuToQuanLy", "Danh mục yếu tố quản lý", "Danh mục công nợ", _
    New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_YeuToQuanLy")

        colDSTable.Add(New BangDuLieu("DM_LoaiTaiKhoan", "Danh mục loại tài khoản", "Danh mục tài khoản", _
            New KhoaChinh() {New KhoaChinh("LoaiTaiKhoan", "String")}, ""), "DM_LoaiTaiKhoan")
        colDSTable.Add(New BangDuLieu("DM_TaiKhoan", "Danh mục tài khoản", "Danh mục tài khoản", _
            New KhoaChinh() {New KhoaChinh("SoHieu", "String")}, ""), "DM_TaiKhoan")

        colDSTable.Add(New BangDuLieu("DM_NhomTaiSan", "Danh mục nhóm tài sản", "Danh mục tài sản", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_NhomTaiSan")
        colDSTable.Add(New BangDuLieu("DM_LoaiTaiSan", "Danh mục Loại tài sản", "Danh mục tài sản", _
            New KhoaChinh() {New KhoaChinh("LoaiTaiSan", "String")}, ""), "DM_LoaiTaiSan")

        colDSTable.Add(New BangDuLieu("DM_KhoanMucChiPhi", "Danh mục khoản mục chi phí", "Danh mục khác", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_KhoanMucChiPhi")
        colDSTable.Add(New BangDuLieu("DM_MaThongke", "Danh mục thống kê", "Danh mục khác", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_MaThongke")
        colDSTable.Add(New BangDuLieu("DM_LoaiTien", "Danh mục loại tiền", "Danh mục khác", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_LoaiTien")
        ' Key types are given as the text "String" or "Integer". DM_TyGiaNgay is the first catalog
        ' in this list whose ID is declared "Integer".
        colDSTable.Add(New BangDuLieu("DM_TyGiaNgay", "Danh mục tỷ giá ngày", "Danh mục khác", _
            New KhoaChinh() {New KhoaChinh("ID", "Integer")}, ""), "DM_TyGiaNgay")

        colDSTable.Add(New BangDuLieu("DM_PhongBan", "Danh mục phòng ban", "Danh mục khác", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_PhongBan")
        colDSTable.Add(New BangDuLieu("DM_NhanVienKD", "Danh mục nhân viên kinh doanh", "Danh mục khác", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_NhanVienKD")
        colDSTable.Add(New BangDuLieu("DM_DieuKhoanThanhToan", "Danh mục điều khoản thanh toán", "Danh mục khác", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_DieuKhoanThanhToan")
        colDSTable.Add(New BangDuLieu("DM_HinhThucThanhToan", "Danh mục hình thức thanh toán", "Danh mục khác", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_HinhThucThanhToan")
        colDSTable.Add(New BangDuLieu("DM_NganHang", "Danh mục ngân hàng", "Danh mục khác", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_NganHang")
        colDSTable.Add(New BangDuLieu("DM_NoiDungChungTu", "Danh mục nội dung chứng từ", "Danh mục khác", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_NoiDungChungTu")
        colDSTable.Add(New BangDuLieu("DM_PhuongThucVanChuyen", "Danh mục phương thức  vận chuyển", "Danh mục khác", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_PhuongThucVanChuyen")
        colDSTable.Add(New BangDuLieu("DM_ThueSuat", "Danh mục thuế xuất", "Danh mục khác", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "DM_ThueSuat")


        colDSTable.Add(New BangDuLieu("GT_DM_CongDoan", "Danh mục công đoạn", "Giá thành", _
              New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "GT_DM_CongDoan")
        ' Passes a non-empty fifth argument. In every such entry the text equals the single
        ' KhoaChinh column name: "ID" here and for TL_BieuThueTNCN, and "STT" for PS_ChiTiet,
        ' PS_BangkeGTGT, PS_DonHangChiTiet and PS_TaiSan_TacDong.
        colDSTable.Add(New BangDuLieu("GT_CongDoan_PhanBo", "Công đoạn phân bổ", "Giá thành", _
           New KhoaChinh() {New KhoaChinh("ID", "Integer")}, "ID"), "GT_CongDoan_PhanBo")
        ' Keyed on an Integer STT, like PS_ChiTiet, yet it passes an empty fifth argument where
        ' PS_ChiTiet passes "STT".
        colDSTable.Add(New BangDuLieu("GT_DM_CongDoan_ThanhPham", "Công đoạn thành phẩm", "Giá thành", _
           New KhoaChinh() {New KhoaChinh("STT", "Integer")}, ""), "GT_DM_CongDoan_ThanhPham")
        colDSTable.Add(New BangDuLieu("GT_DM_ThanhPham", "Danh mục thành phẩm", "Giá thành", _
              New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "GT_DM_ThanhPham")

        colDSTable.Add(New BangDuLieu("GT_DM_KetChuyenChiPhiCongTrinh", "Danh mục kết chuyển chi phí công trình", "Giá thành", _
          New KhoaChinh() {New KhoaChinh("ID", "Integer")}, ""), "GT_DM_KetChuyenChiPhiCongTrinh")
        colDSTable.Add(New BangDuLieu("GT_DM_PhanBoChiPhiCongDoan", "Danh mục phân bổ chi phí công đoạn", "Giá thành", _
             New KhoaChinh() {New KhoaChinh("ID", "Integer")}, ""), "GT_DM_PhanBoChiPhiCongDoan")
        colDSTable.Add(New BangDuLieu("GT_DM_PhanBoChiPhiThanhPham", "Danh mục phân bổ chi phí thành phẩm", "Giá thành", _
            New KhoaChinh() {New KhoaChinh("ID", "Integer")}, ""), "GT_DM_PhanBoChiPhiThanhPham")

        colDSTable.Add(New BangDuLieu("GT_GiaThanhSanPham", "Danh mục giá thành sản phẩm", "Giá thành", _
            New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "GT_GiaThanhSanPham")
        colDSTable.Add(New BangDuLieu("GT_GiaThanhVuViec", "Danh mục giá thành vụ việc", "Giá thành", _
            New KhoaChinh() {New KhoaChinh("ID", "Integer")}, ""), "GT_GiaThanhVuViec")
        colDSTable.Add(New BangDuLieu("GT_ThanhPham_DinhMuc621", "Danh mục thành phẩm theo định mức 621", "Giá thành", _
            New KhoaChinh() {New KhoaChinh("ID", "Integer")}, ""), "GT_ThanhPham_DinhMuc621")
        colDSTable.Add(New BangDuLieu("GT_ThanhPham_DinhMuc622", "Danh mục thành phẩm theo định mức 622", "Giá thành", _
            New KhoaChinh() {New KhoaChinh("ID", "Integer")}, ""), "GT_ThanhPham_DinhMuc622")
        colDSTable.Add(New BangDuLieu("GT_ThanhPham_DinhMuc627", "Danh mục thành phẩm theo định mức 627", "Giá thành", _
            New KhoaChinh() {New KhoaChinh("ID", "Integer")}, ""), "GT_ThanhPham_DinhMuc627")

        ' Keyed on a String SoHieu, as PS_Donhang is; the detail table added next keys on an
        ' Integer STT instead.
        colDSTable.Add(New BangDuLieu("GT_ThanhPham_LenhSanXuat", "Danh mục thành phẩm - lệnh sản xuất", "Giá thành", _
            New KhoaChinh() {New KhoaChinh("SoHieu", "String")}, ""), "GT_ThanhPham_LenhSanXuat")
        colDSTable.Add(New BangDuLieu("GT_ThanhPham_LenhSanXuat_ChiTiet", "Danh mục thành phẩm - lệnh sản xuất - chi tiết", "Giá thành", _
            New KhoaChinh() {New KhoaChinh("STT", "Integer")}, ""), "GT_ThanhPham_LenhSanXuat_ChiTiet")

        colDSTable.Add(New BangDuLieu("TL_NhanVien", "Nhân viên ", "Tiền lương", _
             New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "TL_NhanVien")
        ' Payroll rows key on Thang as "Integer" followed by ID as "String", in that array order.
        colDSTable.Add(New BangDuLieu("TL_BangLuong", "Bảng lương", "Tiền lương", _
            New KhoaChinh() {New KhoaChinh("Thang", "Integer"), New KhoaChinh("ID", "String")}, ""), "TL_BangLuong")
        ' The fifth argument "ID" is paired here with a "String" key column, whereas the other
        ' non-empty cases pair it with an "Integer" column.
        colDSTable.Add(New BangDuLieu("TL_BieuThueTNCN", "Biểu thuế thu nhập cá nhân", "Tiền lương", _
           New KhoaChinh() {New KhoaChinh("ID", "String")}, "ID"), "TL_BieuThueTNCN")
        colDSTable.Add(New BangDuLieu("TL_ChamCong", "Chấm công", "Tiền lương", _
       New KhoaChinh() {New KhoaChinh("ID", "Integer")}, ""), "TL_ChamCong")

        colDSTable.Add(New BangDuLieu("TL_TamUngLuong", "Tạm ứng lương", "Tiền lương", _
            New KhoaChinh() {New KhoaChinh("Thang", "Integer"), New KhoaChinh("SoPhieu", "String")}, ""), "TL_TamUngLuong")

        ' PS_ChungTu, PS_CongNoHoaDon, PS_CongNoHoaDon_PhaiTra, PS_NgoaiTeNhap and TL_TamUngLuong
        ' all use the same two-column key: Thang as "Integer", then SoPhieu as "String".
        colDSTable.Add(New BangDuLieu(sPS_ChungTu, "Phát sinh chứng từ ", "Số liệu phát sinh", _
           New KhoaChinh() {New KhoaChinh("Thang", "Integer"), New KhoaChinh("SoPhieu", "String")}, ""), sPS_ChungTu)
        colDSTable.Add(New BangDuLieu(sPS_ChiTiet, "Phát sinh chi tiết", "Số liệu phát sinh", _
          New KhoaChinh() {New KhoaChinh("STT", "Integer")}, "STT"), sPS_ChiTiet)

        colDSTable.Add(New BangDuLieu(sPS_BangkeGTGT, "Bảng kê thuế giá trị gia tăng", "Số liệu phát sinh", _
        New KhoaChinh() {New KhoaChinh("STT", "Integer")}, "STT"), sPS_BangkeGTGT)

        colDSTable.Add(New BangDuLieu(sPS_CongNoHoaDon, "Công nợ hóa đơn", "Số liệu phát sinh", _
          New KhoaChinh() {New KhoaChinh("Thang", "Integer"), New KhoaChinh("SoPhieu", "String")}, ""), sPS_CongNoHoaDon)

        colDSTable.Add(New BangDuLieu("PS_CongNoHoaDon_PhaiTra", "Công nợ hóa đơn phải trả", "Số liệu phát sinh", _
           New KhoaChinh() {New KhoaChinh("Thang", "Integer"), New KhoaChinh("SoPhieu", "String")}, ""), "PS_CongNoHoaDon_PhaiTra")

        colDSTable.Add(New BangDuLieu(sPS_Donhang, "Phát sinh đơn hàng", "Số liệu phát sinh", _
        New KhoaChinh() {New KhoaChinh("SoHieu", "String")}, ""), sPS_Donhang)
        colDSTable.Add(New BangDuLieu(sPS_DonHangChiTiet, "Phát sinh đơn hàng - chi tiết", "Số liệu phát sinh", _
           New KhoaChinh() {New KhoaChinh("STT", "Integer")}, "STT"), sPS_DonHangChiTiet)

        ' Its ID key is "String", whereas many GT_ costing tables, such as GT_GiaThanhVuViec,
        ' declare ID as "Integer".
        colDSTable.Add(New BangDuLieu("PS_GiaThanh", "Phát sinh giá thành", "Số liệu phát sinh", _
        New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), "PS_GiaThanh")
        colDSTable.Add(New BangDuLieu(sPS_TaiSan, "Phát sinh tài sản", "Số liệu phát sinh", _
       New KhoaChinh() {New KhoaChinh("ID", "String")}, ""), sPS_TaiSan)
        colDSTable.Add(New BangDuLieu("PS_TaiSan_TacDong", "Tài sản tác động", "Số liệu phát sinh", _
       New KhoaChinh() {New KhoaChinh("STT", "Integer")}, "STT"), "PS_TaiSan_TacDong")

        ' Three-column key in order: Thang, TaiSanID, TKNoID.
        colDSTable.Add(New BangDuLieu(sPS_KhauHao, "phát sinh khấu hao", "Số liệu phát sinh", _
       New KhoaChinh() {New KhoaChinh("Thang", "Integer"), New KhoaChinh("TaiSanID", "String"), _
                        New KhoaChinh("TKNoID", "String")}, ""), sPS_KhauHao)

        colDSTable.Add(New BangDuLieu(sPS_NgoaiTeNhap, "Ngoại tệ nhập", "Số liệu phát sinh", _
       New KhoaChinh() {New KhoaChinh("Thang", "Integer"), New KhoaChinh("SoPhieu", "String")}, ""), sPS_NgoaiTeNhap)

        ' Four-column key ordered as a String and Integer pair for the "nap" columns, followed by
        ' the same pair for the "Xuat" columns.
        colDSTable.Add(New BangDuLieu(sPS_NgoaiTeXuat, "Ngoại tệ xuất", "Số liệu phát sinh", _
       New KhoaChinh() {New KhoaChinh("SoPhieunap", "String"), New KhoaChinh("Thangnap", "Integer"), _
                        New KhoaChinh("SoPhieuXuat", "String"), New KhoaChinh("ThangXuat", "Integer")}, ""), sPS_NgoaiTeXuat)

        ' Same four-column shape as the PS_ThanhToanHoaDon_PhaiTra entry below: SoPhieuHD,
        ' ThangHD, SoPhieuTT, ThangTT.
        colDSTable.Add(New BangDuLieu("PS_ThanhToanHoaDon", "Thanh toán hóa đơn", "Số liệu phát sinh", _
           New KhoaChinh() {New KhoaChinh("SoPhieuHD", "String"), New KhoaChinh("ThangHD", "Integer"), _
                            New KhoaChinh("SoPhieuTT", "String"), New KhoaChinh("ThangTT", "Integer")}, ""), "PS_ThanhToanHoaDon")

        ' Added last, so this entry comes last when colDSTable is enumerated.
        colDSTable.Add(New BangDuLieu(sPS_ThanhToanHoaDon_PhaiTra, "Thanh toán hóa đơn - Phải trả", "Số liệu phát sinh", _
               New KhoaChinh() {New KhoaChinh("SoPhieuHD", "String"), New KhoaChinh("ThangHD", "Integer"), _
                                New KhoaChinh("SoPhieuTT", "String"), New KhoaChinh("ThangTT", "Integer")}, ""), sPS_ThanhToanHoaDon_PhaiTra)
    End Sub
#End Region

End Module
