Partial Class frmBaoCao
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents grdBaoCao As System.Windows.Forms.DataGrid

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grdBaoCao = New System.Windows.Forms.DataGrid
        CType(Me.grdBaoCao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdBaoCao
        '
        Me.grdBaoCao.DataMember = ""
        Me.grdBaoCao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdBaoCao.Name = "grdBaoCao"
        Me.grdBaoCao.ReadOnly = True
        Me.grdBaoCao.TabIndex = 0
        '
        'frmBaoCao
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(520, 320)
        Me.Controls.Add(Me.grdBaoCao)
        Me.Name = "frmBaoCao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Báo cáo"
        CType(Me.grdBaoCao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
