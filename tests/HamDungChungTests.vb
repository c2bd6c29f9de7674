' The shared helpers of HamDungChung, called as the program's forms call them.
Imports ClosedXML.Excel

Public Class HamDungChungTests

    <Fact> Public Sub ThongBao_HienNoiDung()
        ' ThongBao shows a modal box, which HopThoai reads and closes.
        Assert.Equal({"Sai định dạng"}, HopThoai(Sub() ThongBao("Sai định dạng", MsgBoxStyle.Critical)))
    End Sub

    <Fact> Public Sub FillDataGrid_GanBangThuI()
        Dim ds As New DataSet
        ds.Tables.Add("A")
        ds.Tables.Add("B")
        Dim grd As New DataGrid
        ' Index 1 picks the second table, because tables are counted from 0.
        FillDataGrid(grd, ds, 1)
        Assert.Same(ds.Tables(1), grd.DataSource)
    End Sub

    Private Shared Function HopChon(ByVal bThemDongTrong As Boolean, ByVal dt As DataTable) As ComboBox
        Dim frm As New Form
        Dim cbo As New ComboBox
        frm.Controls.Add(cbo)
        ' A bound list only fills Items and SelectedValue once the box has a binding context,
        ' which it takes from the shown form.
        frm.Show()
        FillListControl(cbo, dt, "ID", "Ten", bThemDongTrong)
        Return cbo
    End Function

    <Fact> Public Sub FillListControl_HienCotTenGiuCotMa()
        Dim cbo = HopChon(False, Bang("DM", "ID,Ten", {"K1", "Kho một"}, {"K2", "Kho hai"}))
        ' The second item shows its Ten as the text and gives its ID as the value.
        cbo.SelectedIndex = 1
        Assert.Equal("Kho hai", cbo.Text)
        Assert.Equal("K2", cbo.SelectedValue)
    End Sub

    <Fact> Public Sub FillListControl_DongTrongDauTienTrongBangCuaNguoiGoi()
        Dim dt = Bang("DM", "ID,Ten", {"K1", "Kho một"})
        ' The blank row is inserted at position 0 of the caller's own table, so dt itself changes
        ' and the box lists two items.
        Dim cbo = HopChon(True, dt)
        Assert.Equal("", dt.Rows(0)("ID"))
        Assert.Equal(2, cbo.Items.Count)
    End Sub

    <Fact> Public Sub FillMulticolumnCombox_MoiDongMotMuc()
        Dim cbo As New GeneralObject.TVMultiColumnComboBox
        ' This old item is cleared, and each row becomes one item that joins the text of the named
        ' columns.
        cbo.Items.Add("cũ")
        FillMulticolumnCombox(cbo, Bang("DM", "ID,Ten", {"K1", "Kho một"}, {"K2", "Kho hai"}), 2, "40;100", {"ID", "Ten"})
        Assert.Equal(2, cbo.Items.Count)
        Assert.Contains("Kho hai", cbo.Items(1).ToString)
    End Sub

    <Fact> Public Sub GetSystemInfo_DocConfigIni()
        Dim sDb = TaoCSDL()
        ' The value after the first "=" is kept whole, a line without "=" is skipped, an unknown
        ' key is ignored and the later NAMLAMVIEC wins, and MaCty CTY01 is then read through the
        ' DATABASE line.
        File.WriteAllText(Path.Combine(Application.StartupPath, "Config.ini"), String.Join(vbLf, "PWD=a=b", "dòng không có dấu bằng", "MAU=xanh", "NAMLAMVIEC=2020", "DATABASE=" & sDb, "NAMLAMVIEC=2024"))
        GetSystemInfo()
        Assert.Equal("a=b", KhaiBao.sPWD)
        Assert.Equal(2024, NamlamViec)
        Assert.Equal("CTY01", ThamSoHethong("MaCty"))
    End Sub

    Private Shared Function TaoMau(ByVal sThuMuc As String, ByVal ParamArray buoc()() As Object) As String
        ' The template holds a first sheet with "Tổng" at A6 and "x" at F5, and a second sheet
        ' with one step per row and its parts from column A.
        Dim sFile = Path.Combine(sThuMuc, "Mau.xlsx")
        Using wb As New XLWorkbook
            Dim ws = wb.AddWorksheet("BaoCao")
            ws.Cell("A6").Value = "Tổng"
            ws.Cell("F5").Value = "x"
            Dim hd = wb.AddWorksheet("HuongDan")
            For r = 0 To buoc.Length - 1
                For c = 0 To buoc(r).Length - 1
                    hd.Cell(r + 1, c + 1).Value = buoc(r)(c)
                Next
            Next
            wb.SaveAs(sFile)
        End Using
        Return sFile
    End Function

    <Fact> Public Sub MoFileExcel_MoFileCoSan()
        Dim sThuMuc = Directory.CreateDirectory(TenTam()).FullName
        ' An existing file opens, and a path that doesn't exist throws.
        MoFileExcel(TaoMau(sThuMuc, {"VALUE", "A1", "x"}))
        Assert.ThrowsAny(Of Exception)(Sub() MoFileExcel(Path.Combine(sThuMuc, "khong.xlsx")))
    End Sub

    ' The code copies the template to "C:\temp\": here that is the folder C:/temp below the
    ' working folder, and the template's path is written with "\" as the code cuts it there.
    <Fact> Public Sub TaoBaoCaoTuFileExcel_DienMoiLoaiBuoc()
        Dim sThuMuc = Directory.CreateDirectory(TenTam()).FullName
        ' The relative folder C:/temp is created under this working folder, which is where the
        ' template is copied.
        Environment.CurrentDirectory = sThuMuc
        Directory.CreateDirectory("C:/temp")
        ' The query orders by SoPhieu and keeps only March, giving 007, 008 and 010 with Thang 3
        ' each.
        Dim sMau = TaoMau(sThuMuc, {"VALUE", "A1", "Báo cáo"}, {"CUSTOMER", "B1", "TenCty"}, {"FUNCTION", "C1", "=""@DenNgay"""},
            {"SQL", "", "Select SoPhieu, Thang from PS_ChungTu where NgayNhap >= '@TuNgay' and NgayNhap <= '@DenNgay' order by SoPhieu"},
            {"DATA_DETAILS", "A", "COUNT", 5}, {"DATA_DETAILS", "B", "SoPhieu", 5, "TEXT"}, {"DATA_DETAILS", "C", "Thang", 5, "NUMBER"},
            {"DATA_SUMMARY", "D2", "SoPhieu", "", "TEXT"}, {"DATA_SUMMARY", "E2", "Thang", "", "NUMBER"}, {"DATA_TOTAL", "C", "Thang", 6})
        Dim f = MoForm()
        Them("PS_ChungTu", {3, "007", #3/1/2026#, "", ""}, {3, "008", #3/31/2026#, "", ""}, {4, "009", #4/1/2026#, "", ""}, {3, "010", #3/2/2026#, "", ""})
        TaoBaoCaoTuFileExcel(sMau.Replace("/", "\"), #3/1/2026#, #3/31/2026#, ThamSoHethong)
        Dim ws = wB.Worksheets(1)
        Dim O = Function(s As String) ws.Range(s).Value2.ToString
        Assert.Equal({"Báo cáo", "Công ty mẫu", "007", "3"}, {O("A1"), O("B1"), O("D2"), O("E2")})
        Assert.Equal(#3/31/2026#.ToString, O("C1"))
        ' COUNT numbers the result rows 1, 2 and 3 from row 5.
        Assert.Equal({"1", "2", "3"}, {O("A5"), O("A6"), O("A7")})
        ' Written as text, the voucher numbers keep their leading zeros.
        Assert.Equal({"007", "008", "010"}, {O("B5"), O("B6"), O("B7")})
        ' The three Thang values sum to 9 in C8, because two inserted rows moved the total row
        ' from 6 to 8.
        Assert.Equal({"3", "3", "3", "9"}, {O("C5"), O("C6"), O("C7"), O("C8")})
        ' F5 is repeated on the inserted rows, and "Tổng" moves from A6 to A8.
        Assert.Equal({"x", "x", "x", "Tổng"}, {O("F5"), O("F6"), O("F7"), O("A8")})
        ' The step sheet is deleted, so the workbook keeps only the report sheet.
        Assert.ThrowsAny(Of Exception)(Function() wB.Worksheets(2))
    End Sub
End Class
