Public Class frmBaoCao
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'Cho phép Windows Form Designer làm việc
        InitializeComponent()

    End Sub

#End Region
    ' The report table (TableID, TableName, TableType, Quantity) that the caller sets before ShowDialog.
    Public tblBang As DataTable

    Private Sub frmBaoCao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        grdBaoCao.DataSource = tblBang
    End Sub
End Class
