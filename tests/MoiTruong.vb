' Helpers of the tests: a database of their own, the program's form on it, and modal windows closed.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module MoiTruong

    ' A new name in the temp folder, ending in sDuoi.
    Function TenTam(Optional ByVal sDuoi As String = "") As String
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & sDuoi)
    End Function

    ' A database made from the stand-in schema, and a Config.ini beside the running exe that names it.
    Function TaoCSDL(Optional ByVal iNam As Integer = 2026) As String
        Dim sDb = TenTam(".db")
        Call New DataAccess.DataOperation("database=" & sDb).Excecute(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")))
        File.WriteAllText(Path.Combine(Application.StartupPath, "Config.ini"), "SERVER=localhost" & vbLf & "DATABASE=" & sDb & vbLf & "NAMLAMVIEC=" & iNam & vbLf)
        Return sDb
    End Function

    ' The form as Main starts it, on a new database.
    Function MoForm(Optional ByVal iNam As Integer = 2026) As frmnapDuLieu
        TaoCSDL(iNam)
        Dim f As New frmnapDuLieu
        f.Show()
        Return f
    End Function

    Sub Them(ByVal sBang As String, ByVal ParamArray dong()() As Object)
        Dim dt = m_DataAccess.Table("Select * from " & sBang)
        For Each d In dong
            dt.Rows.Add(d)
        Next
        m_DataAccess.UpdateTable(dt, "Select * from " & sBang)
    End Sub

    Function Cot(ByVal sBang As String, ByVal sCot As String) As String
        Return String.Join(",", m_DataAccess.Table("Select " & sCot & " from " & sBang & " order by 1").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Function

    ' Leaves whose Tag is one of the tables, ticked.
    Sub Chon(ByVal tv As TreeView, ByVal ParamArray sBang() As String)
        For Each nhom As TreeNode In tv.Nodes(0).Nodes
            For Each la As TreeNode In nhom.Nodes
                If sBang.Contains(CStr(la.Tag)) Then la.Checked = True
            Next
        Next
    End Sub

    Function DaChon(ByVal tv As TreeView) As String
        Return String.Join(",", tv.Nodes(0).Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).Where(Function(n) n.Checked).Select(Function(n) CStr(n.Tag)))
    End Function

    ' Runs the action while a timer closes each modal window that it opens, and returns what each
    ' showed: a message box its text, the report "TableID=Quantity" for each row.
    Function HopThoai(ByVal viec As Action) As List(Of String)
        Dim ds As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                   If TypeOf f Is frmBaoCao Then
                                       ds.Add(String.Join(";", CType(CType(f, frmBaoCao).grdBaoCao.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("TableID") & "=" & r("Quantity"))))
                                   Else
                                       ds.Add(CStr(If(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f), f.Text)))
                                   End If
                                   f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            viec()
        Finally
            t.Stop()
        End Try
        Return ds
    End Function

    Function GhiFile(ByVal ParamArray bang() As DataTable) As String
        Dim ds As New DataSet
        ds.Tables.AddRange(bang)
        Dim sFile = TenTam(".xml")
        ds.WriteXml(sFile)
        Return sFile
    End Function

    ' A table of text columns, as the import reads a file.
    Function Bang(ByVal sTen As String, ByVal sCot As String, ByVal ParamArray dong()() As Object) As DataTable
        Dim dt As New DataTable(sTen)
        For Each c In sCot.Split(","c)
            dt.Columns.Add(c)
        Next
        For Each d In dong
            dt.Rows.Add(d)
        Next
        Return dt
    End Function
End Module
