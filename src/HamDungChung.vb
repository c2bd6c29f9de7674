' Shared state and helpers for an Excel reporting front end. GetSystemInfo must run first: it
' reads Config.ini, builds the connection string, creates m_DataAccess and loads ThamSoHethong,
' all of which the report code later uses. TaoBaoCaoTuFileExcel copies a template workbook and
' reads rows of instructions from its second sheet. Each row either runs a query or writes text,
' formulas or query results into the first sheet, and the instruction sheet is deleted at the end.
' The single Excel instance wA is created when the module is first used and holds every report
' workbook opened through wB.
Imports System.IO
Imports System.Windows.Forms
Module HamDungChung
    Public ServerPath As String = ""
    Public sBackupFolder As String = ""
    Public sThuMucBaoCao_Excel As String = ""
    Public sNgonNgu As String = ""
    Public m_DataAccess As DataAccess.DataOperation
    Public cnStr As String = ""
    ''' <summary>
    ''' Built once with the arguments shown; ThongBao passes all message text and titles through it.
    ''' </summary>
    Public mTuDien As New GeneralObject.TuDien("", "VN")
    Public mFunction As New GeneralObject.GeneralFunction
    ''' <summary>
    ''' Starts an Excel process as soon as the module initialises, even if no report is ever
    ''' produced; wB keeps the most recently opened report workbook.
    ''' </summary>
    Public wA As Excel.Application = New Excel.Application
    Public wB As Excel.Workbook
    Public NamlamViec As Integer
    ''' <summary>
    ''' Filled by GetSystemInfo with the row returned from Sys_ThongTinKhachHang.
    ''' </summary>
    Public ThamSoHethong As DataRow

    ''' <summary>
    ''' Text and title both go through mTuDien.ChuyenDoi, and the MsgBox result is returned as an
    ''' Integer.
    ''' </summary>
    Public Function ThongBao(ByVal sText As String, ByVal Buttons As MsgBoxStyle, Optional ByVal strTieuDe As String = "Accounting System") As Integer
        Return MsgBox(mTuDien.ChuyenDoi(sText), Buttons, mTuDien.ChuyenDoi(strTieuDe))
    End Function
    Public Sub FillDataGrid(ByRef myGrid As DataGrid, ByVal myDataset As DataSet, ByVal iBang As Integer)
        myGrid.DataSource = myDataset.Tables(iBang)
    End Sub
    Public Sub FillMulticolumnCombox(ByRef myComboBox As GeneralObject.TVMultiColumnComboBox, ByVal myTable As DataTable, ByVal iColumnNum As Integer, ByVal strWidth As String, ByVal strColumnNames() As String)
        myComboBox.Items.Clear()
        myComboBox.ColumnNum = iColumnNum
        myComboBox.ColumnWidth = strWidth
        myComboBox.SourceDataString = strColumnNames
        myComboBox.SourceDataTable = myTable
    End Sub
    Public Sub FillListControl(ByRef myListControl As ListControl, ByVal myTable As DataTable, ByVal strDataValue As String, ByVal strDataText As String, Optional ByVal NewEmp As Boolean = False)
        ' The blank row is inserted into the caller's own table at position 0, so calling this
        ' twice on one table adds two blank entries.
        If NewEmp Then
            Dim r As DataRow = myTable.NewRow
            r(strDataValue) = ""
            r(strDataText) = ""
            myTable.Rows.InsertAt(r, 0)
        End If
        myListControl.DataSource = myTable
        myListControl.ValueMember = strDataValue
        myListControl.DisplayMember = strDataText
    End Sub
    Public Sub GetSystemInfo()
        Dim iPos As Integer
        Dim strLines As String
        Dim sName As String
        ' File number 1 is hard-coded and the file must sit next to the executable.
        FileOpen(1, Application.StartupPath & "\Config.ini", OpenMode.Input)
        Do Until EOF(1)
            strLines = LineInput(1)
            ' InStr is 1-based, so for "SERVER=abc" iPos is 7, Substring(0, 6) gives "SERVER" and
            ' Substring(7) gives "abc". Only the first "=" splits the line, values are not
            ' trimmed, and lines without "=" are skipped.
            iPos = InStr(1, strLines, "=")
            If iPos > 0 Then
                sName = strLines.Substring(0, iPos - 1)
                strLines = strLines.Substring(iPos)
                ' Keys match without regard to case and unknown keys are ignored; a repeated key
                ' keeps its last value.
                Select Case UCase(sName)
                    Case "SERVER"
                        KhaiBao.sSERVER = strLines
                    Case "UID"
                        KhaiBao.sUID = strLines
                    Case "PWD"
                        KhaiBao.sPWD = strLines
                    Case "DATABASE"
                        KhaiBao.sDatabase = strLines
                    Case "BAOCAO"
                        KhaiBao.sThuMucBaoCao = strLines
                    Case "NGONNGU"
                        sNgonNgu = strLines
                    Case "NAMLAMVIEC"
                        NamlamViec = mFunction.SoNguyen(strLines)
                    Case "BACKUP"
                        sBackupFolder = strLines
                End Select
            End If
        Loop
        FileClose(1)
        ' Keys missing from the file leave the KhaiBao fields at whatever they already held.
        cnStr = "server=" & KhaiBao.sSERVER & ";uid=" & KhaiBao.sUID & ";pwd=" & KhaiBao.sPWD & ";database=" & KhaiBao.sDatabase
        m_DataAccess = New DataAccess.DataOperation(cnStr)
        ' Needs the connection to work; the first row of this table is what CUSTOMER instructions
        ' read from.
        ThamSoHethong = m_DataAccess.Row("Select * from Sys_ThongTinKhachHang")
    End Sub

    ''' <summary>
    ''' Opens the file in a new Excel instance separate from wA and shows it to the user.
    ''' </summary>
    Public Sub MoFileExcel(ByVal sExcelFile As String)
        Dim ExcelApp As New Excel.Application
        Dim ExcelBook As Excel.Workbook
        ExcelBook = ExcelApp.Workbooks.Open(sExcelFile)
        ExcelApp.Visible = True
    End Sub

    ''' <summary>
    ''' In the template, sheet 1 receives output and sheet 2 holds instructions. Their columns are:
    ''' 1 action, 2 cell address or column letter, 3 text, SQL or field name, 4 start row, 5 data
    ''' type (TEXT or NUMBER).
    ''' </summary>
    Public Sub TaoBaoCaoTuFileExcel(ByVal sTemplateFile As String, ByVal dTuNgay As DateTime, ByVal dDenNgay As DateTime, ByVal myThamSoHeThong As DataRow)
        Dim sWorksheetMau As Excel.Worksheet
        Dim sWorksheetSourceCode As Excel.Worksheet
        Dim r As Integer
        Dim sFunction As String
        Dim bNewDataExist As Boolean
        Dim sViTriDe As String
        Dim sKieuDuLieu As String
        Dim sCauLenh As String
        Dim dTong As Double
        'Kiem tra thu muc lam viec
        If Not Directory.Exists("C:\temp") Then
            Directory.CreateDirectory("C:\temp")
        End If


        'Sao chep File
        Dim sMyTemplateFile As String = "C:\temp\" & sTemplateFile.Substring(sTemplateFile.LastIndexOf("\"))
        ' Overwriting the copy leaves the original template untouched.
        File.Copy(sTemplateFile, sMyTemplateFile, True)

        'Mo file excel
        wB = wA.Workbooks.Open(sMyTemplateFile)
        'Dong bo cac Sheets
        sWorksheetMau = wB.Worksheets(2)
        sWorksheetSourceCode = wB.Worksheets(1)
        sWorksheetSourceCode.Select()
        wA.Visible = True
        r = 1
        sFunction = "Mau"
        ' sFunction starts non-empty so the loop runs at least once. The loop stops after the
        ' first instruction row whose column 1 is empty, and that row matches no case.
        bNewDataExist = False
        Dim myDataTable As DataTable
        Dim rowDataDetail As DataRow
        Dim myRowTotal As DataRow
        Dim r1 As Integer
        Dim i As Integer
        Dim sAction As String
        Dim myRangeTemplate, myRangeDestination As Excel.Range
        With sWorksheetMau.Cells
            Do While sFunction <> ""
                sFunction = mFunction.Chuoi(.Item(r, 1).Value2)
                sViTriDe = mFunction.Chuoi(.Item(r, 2).Value2)
                sCauLenh = mFunction.Chuoi(.Item(r, 3).Value2)
                r1 = mFunction.SoNguyen(.Item(r, 4).Value2)
                sKieuDuLieu = mFunction.Chuoi(.Item(r, 5).Value2)
                sAction = sFunction.ToUpper
                Select Case sAction
                    Case "FUNCTION"
                        ' Placeholders take DateTime.ToString in the current culture. Writing
                        ' through Value lets Excel treat text starting with "=" as a formula.
                        sCauLenh = sCauLenh.Replace("@TuNgay", dTuNgay.ToString)
                        sCauLenh = sCauLenh.Replace("@DenNgay", dDenNgay.ToString)
                        sWorksheetSourceCode.Range(sViTriDe).Value = sCauLenh
                    Case "VALUE"
                        sWorksheetSourceCode.Range(sViTriDe).Value2 = sCauLenh
                    Case "CUSTOMER"
                        sWorksheetSourceCode.Range(sViTriDe).Value2 = myThamSoHeThong.Item(sCauLenh)
                    Case "SQL"
                        ' Dates are passed through MDY before substitution. The resulting table
                        ' feeds every later DATA_ row until another SQL row replaces it.
                        sCauLenh = sCauLenh.Replace("@TuNgay", mFunction.MDY(dTuNgay.ToString))
                        sCauLenh = sCauLenh.Replace("@DenNgay", mFunction.MDY(dDenNgay.ToString))
                        myDataTable = m_DataAccess.Table(sCauLenh)
                    Case "DATA_DETAILS"
                        ' The row expansion happens only for the first DATA_DETAILS row. For N
                        ' records the loop inserts and pastes N-1 copies of row r1, none for zero
                        ' or one record. Later detail columns reuse the expanded rows.
                        If Not bNewDataExist Then
                            bNewDataExist = True
                            myRangeTemplate = sWorksheetSourceCode.Rows(r1)
                            For j As Integer = 1 To myDataTable.Rows.Count - 1
                                myRangeTemplate.Insert(Excel.XlInsertShiftDirection.xlShiftDown, True)
                                myRangeTemplate.Copy()
                                myRangeDestination = sWorksheetSourceCode.Rows(r1 + j - 1)
                                myRangeDestination.Select()
                                sWorksheetSourceCode.Paste()
                            Next
                        End If
                        ' Values go down column sViTriDe from row r1. For example, "B" with r1 =
                        ' 10 writes B10, B11 and so on.
                        i = 0
                        ' COUNT writes the running numbers 1..N instead of a field.
                        If sCauLenh.ToUpper = "COUNT" Then
                            For i = 0 To myDataTable.Rows.Count - 1
                                sWorksheetSourceCode.Range(sViTriDe & mFunction.Chuoi(i + r1)).Value2 = i + 1
                            Next
                        Else
                            ' Data types other than TEXT or NUMBER write nothing.
                            Select Case sKieuDuLieu.ToUpper
                                Case "TEXT"
                                    For Each rowDataDetail In myDataTable.Rows
                                        ' The leading apostrophe makes Excel store the value as
                                        ' text, so leading zeros survive.
                                        sWorksheetSourceCode.Range(sViTriDe & mFunction.Chuoi(i + r1)).Value2 = "'" & mFunction.Chuoi(rowDataDetail(sCauLenh))
                                        i = i + 1
                                    Next
                                Case "NUMBER"
                                    For Each rowDataDetail In myDataTable.Rows
                                        sWorksheetSourceCode.Range(sViTriDe & mFunction.Chuoi(i + r1)).Value2 = mFunction.SoThuc(rowDataDetail(sCauLenh))
                                        i = i + 1
                                    Next
                            End Select
                        End If
                    Case "DATA_SUMMARY"
                        Select Case sKieuDuLieu.ToUpper
                            Case "TEXT"
                                ' Reads only the first record, so an empty result throws here.
                                sWorksheetSourceCode.Range(sViTriDe).Value2 = "'" & mFunction.Chuoi(myDataTable.Rows(0).Item(sCauLenh))
                            Case "NUMBER"
                                sWorksheetSourceCode.Range(sViTriDe).Value2 = myDataTable.Rows(0).Item(sCauLenh)
                        End Select
                    Case "DATA_TOTAL"
                        dTong = 0
                        For Each myRowTotal In myDataTable.Rows
                            dTong = dTong + mFunction.SoThuc(myRowTotal(sCauLenh))
                        Next
                        ' The sum is written in row r1+N-1, the last detail row. For example, r1 =
                        ' 10 with 5 records targets row 14.
                        sWorksheetSourceCode.Range(sViTriDe & mFunction.Chuoi(r1 + myDataTable.Rows.Count - 1)).Value2 = dTong
                End Select
                r = r + 1
            Loop
        End With
        ' The workbook stays open in wA and is not saved.
        sWorksheetMau.Delete()
    End Sub
End Module
