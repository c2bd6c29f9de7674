Partial Class frmnapDuLieu
    Inherits System.Windows.Forms.Form

    'Phương thức Dispose ghi đè vào form gốc để dọn dẹp thành phần list
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents tagXuatDL As System.Windows.Forms.TabPage
    Friend WithEvents btnBaocao As GeneralObject.TVButton
    Friend WithEvents dteXuatDenNgay As GeneralObject.TVDateTimePicker
    Friend WithEvents tvnapDuLieu As System.Windows.Forms.TreeView
    Friend WithEvents dteXuatTuNgay As GeneralObject.TVDateTimePicker
    Friend WithEvents txtTenFileNap As System.Windows.Forms.TextBox
    Friend WithEvents prgXuat As System.Windows.Forms.ProgressBar
    Friend WithEvents openFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtTenFileXuat As System.Windows.Forms.TextBox
    Friend WithEvents btnExit As GeneralObject.TVButton
    Friend WithEvents tabNapXuat As System.Windows.Forms.TabControl
    Friend WithEvents tvXuatDL As System.Windows.Forms.TreeView
    Friend WithEvents btnNapDuLieu As GeneralObject.TVButton
    Friend WithEvents saveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnChonFilenap As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents myPrg As System.Windows.Forms.ProgressBar
    Friend WithEvents tagnapDL As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnXuatDL As GeneralObject.TVButton
    Friend WithEvents btnChonFileXuat As System.Windows.Forms.Button
    Friend WithEvents btnThoat As GeneralObject.TVButton
    Friend WithEvents btnBaoCaoXuat As GeneralObject.TVButton

    'Yêu cầu bởi Windows Form Designer
    Private components As System.ComponentModel.IContainer


    'Đoạn mã sau được yêu cầu bởi Windows Form Designer
    'Chú ý: Trình thiết kế Windows Form yêu cầu mã sau
    'Có thể sửa đổi bằng cách dùng Windows Form Designer  
    'Đừng sửa trong trình soạn thảo mã.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmnapDuLieu))
        Me.saveFile = New System.Windows.Forms.SaveFileDialog
        Me.btnNapDuLieu = New GeneralObject.TVButton
        Me.tvnapDuLieu = New System.Windows.Forms.TreeView
        Me.btnThoat = New GeneralObject.TVButton
        Me.openFile = New System.Windows.Forms.OpenFileDialog
        Me.Label5 = New System.Windows.Forms.Label
        Me.myPrg = New System.Windows.Forms.ProgressBar
        Me.txtTenFileNap = New System.Windows.Forms.TextBox
        Me.btnChonFilenap = New System.Windows.Forms.Button
        Me.tabNapXuat = New System.Windows.Forms.TabControl
        Me.tagXuatDL = New System.Windows.Forms.TabPage
        Me.dteXuatDenNgay = New GeneralObject.TVDateTimePicker
        Me.dteXuatTuNgay = New GeneralObject.TVDateTimePicker
        Me.btnBaoCaoXuat = New GeneralObject.TVButton
        Me.prgXuat = New System.Windows.Forms.ProgressBar
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnXuatDL = New GeneralObject.TVButton
        Me.btnExit = New GeneralObject.TVButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtTenFileXuat = New System.Windows.Forms.TextBox
        Me.btnChonFileXuat = New System.Windows.Forms.Button
        Me.tvXuatDL = New System.Windows.Forms.TreeView
        Me.tagnapDL = New System.Windows.Forms.TabPage
        Me.btnBaocao = New GeneralObject.TVButton
        Me.tabNapXuat.SuspendLayout()
        Me.tagXuatDL.SuspendLayout()
        Me.tagnapDL.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnNapDuLieu
        '
        Me.btnNapDuLieu.BackColor = System.Drawing.Color.FloralWhite
        Me.btnNapDuLieu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNapDuLieu.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnNapDuLieu.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnNapDuLieu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNapDuLieu.Location = New System.Drawing.Point(120, 408)
        Me.btnNapDuLieu.Name = "btnNapDuLieu"
        Me.btnNapDuLieu.Size = New System.Drawing.Size(80, 24)
        Me.btnNapDuLieu.TabIndex = 42
        Me.btnNapDuLieu.Text = "&Thực hiện"
        Me.btnNapDuLieu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tvnapDuLieu
        '
        Me.tvnapDuLieu.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvnapDuLieu.CheckBoxes = True
        Me.tvnapDuLieu.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvnapDuLieu.ImageIndex = -1
        Me.tvnapDuLieu.Location = New System.Drawing.Point(1, 8)
        Me.tvnapDuLieu.Name = "tvnapDuLieu"
        Me.tvnapDuLieu.SelectedImageIndex = -1
        Me.tvnapDuLieu.Size = New System.Drawing.Size(393, 360)
        Me.tvnapDuLieu.TabIndex = 33
        '
        'btnThoat
        '
        Me.btnThoat.BackColor = System.Drawing.Color.FloralWhite
        Me.btnThoat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnThoat.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnThoat.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnThoat.Location = New System.Drawing.Point(200, 408)
        Me.btnThoat.Name = "btnThoat"
        Me.btnThoat.Size = New System.Drawing.Size(72, 24)
        Me.btnThoat.TabIndex = 39
        Me.btnThoat.Text = "T&hoát"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(32, 376)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "File nhập:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'myPrg
        '
        Me.myPrg.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.myPrg.Location = New System.Drawing.Point(0, 434)
        Me.myPrg.Name = "myPrg"
        Me.myPrg.Size = New System.Drawing.Size(400, 20)
        Me.myPrg.TabIndex = 31
        '
        'txtTenFileNap
        '
        Me.txtTenFileNap.Location = New System.Drawing.Point(88, 376)
        Me.txtTenFileNap.Name = "txtTenFileNap"
        Me.txtTenFileNap.Size = New System.Drawing.Size(248, 20)
        Me.txtTenFileNap.TabIndex = 40
        Me.txtTenFileNap.Text = ""
        '
        'btnChonFilenap
        '
        Me.btnChonFilenap.Location = New System.Drawing.Point(336, 376)
        Me.btnChonFilenap.Name = "btnChonFilenap"
        Me.btnChonFilenap.Size = New System.Drawing.Size(32, 24)
        Me.btnChonFilenap.TabIndex = 38
        Me.btnChonFilenap.Text = "..."
        '
        'tabNapXuat
        '
        Me.tabNapXuat.AllowDrop = True
        Me.tabNapXuat.Controls.Add(Me.tagXuatDL)
        Me.tabNapXuat.Controls.Add(Me.tagnapDL)
        Me.tabNapXuat.Location = New System.Drawing.Point(0, 0)
        Me.tabNapXuat.Name = "tabNapXuat"
        Me.tabNapXuat.SelectedIndex = 0
        Me.tabNapXuat.Size = New System.Drawing.Size(408, 480)
        Me.tabNapXuat.TabIndex = 45
        '
        'tagXuatDL
        '
        Me.tagXuatDL.Controls.Add(Me.dteXuatDenNgay)
        Me.tagXuatDL.Controls.Add(Me.dteXuatTuNgay)
        Me.tagXuatDL.Controls.Add(Me.btnBaoCaoXuat)
        Me.tagXuatDL.Controls.Add(Me.prgXuat)
        Me.tagXuatDL.Controls.Add(Me.Label4)
        Me.tagXuatDL.Controls.Add(Me.Label6)
        Me.tagXuatDL.Controls.Add(Me.btnXuatDL)
        Me.tagXuatDL.Controls.Add(Me.btnExit)
        Me.tagXuatDL.Controls.Add(Me.Label3)
        Me.tagXuatDL.Controls.Add(Me.txtTenFileXuat)
        Me.tagXuatDL.Controls.Add(Me.btnChonFileXuat)
        Me.tagXuatDL.Controls.Add(Me.tvXuatDL)
        Me.tagXuatDL.Location = New System.Drawing.Point(4, 22)
        Me.tagXuatDL.Name = "tagXuatDL"
        Me.tagXuatDL.Size = New System.Drawing.Size(400, 454)
        Me.tagXuatDL.TabIndex = 0
        Me.tagXuatDL.Text = "Xuất dữ liệu"
        '
        'dteXuatDenNgay
        '
        Me.dteXuatDenNgay.Checked = False
        Me.dteXuatDenNgay.CustomFormat = "dd/MM/yyy"
        Me.dteXuatDenNgay.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dteXuatDenNgay.Location = New System.Drawing.Point(256, 8)
        Me.dteXuatDenNgay.Name = "dteXuatDenNgay"
        Me.dteXuatDenNgay.Size = New System.Drawing.Size(88, 20)
        Me.dteXuatDenNgay.TabIndex = 52
        '
        'dteXuatTuNgay
        '
        Me.dteXuatTuNgay.Checked = False
        Me.dteXuatTuNgay.CustomFormat = "dd/MM/yyy"
        Me.dteXuatTuNgay.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dteXuatTuNgay.Location = New System.Drawing.Point(96, 8)
        Me.dteXuatTuNgay.Name = "dteXuatTuNgay"
        Me.dteXuatTuNgay.Size = New System.Drawing.Size(88, 20)
        Me.dteXuatTuNgay.TabIndex = 51
        '
        'btnBaoCaoXuat
        '
        Me.btnBaoCaoXuat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBaoCaoXuat.BackColor = System.Drawing.Color.FloralWhite
        Me.btnBaoCaoXuat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBaoCaoXuat.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBaoCaoXuat.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnBaoCaoXuat.Image = CType(resources.GetObject("btnBaoCaoXuat.Image"), System.Drawing.Image)
        Me.btnBaoCaoXuat.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBaoCaoXuat.Location = New System.Drawing.Point(312, 408)
        Me.btnBaoCaoXuat.Name = "btnBaoCaoXuat"
        Me.btnBaoCaoXuat.Size = New System.Drawing.Size(80, 24)
        Me.btnBaoCaoXuat.TabIndex = 50
        Me.btnBaoCaoXuat.Text = "&Báo cáo"
        Me.btnBaoCaoXuat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'prgXuat
        '
        Me.prgXuat.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.prgXuat.Location = New System.Drawing.Point(0, 434)
        Me.prgXuat.Name = "prgXuat"
        Me.prgXuat.Size = New System.Drawing.Size(400, 20)
        Me.prgXuat.TabIndex = 49
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(45, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "Từ ngày:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(200, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = "Đến ngày:"
        '
        'btnXuatDL
        '
        Me.btnXuatDL.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnXuatDL.BackColor = System.Drawing.Color.FloralWhite
        Me.btnXuatDL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnXuatDL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnXuatDL.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnXuatDL.Image = CType(resources.GetObject("btnXuatDL.Image"), System.Drawing.Image)
        Me.btnXuatDL.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnXuatDL.Location = New System.Drawing.Point(120, 405)
        Me.btnXuatDL.Name = "btnXuatDL"
        Me.btnXuatDL.Size = New System.Drawing.Size(80, 24)
        Me.btnXuatDL.TabIndex = 34
        Me.btnXuatDL.Text = "&Thực hiện"
        Me.btnXuatDL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnExit
        '
        Me.btnExit.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnExit.BackColor = System.Drawing.Color.FloralWhite
        Me.btnExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnExit.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnExit.Location = New System.Drawing.Point(200, 405)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(72, 24)
        Me.btnExit.TabIndex = 30
        Me.btnExit.Text = "T&hoát"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label3.Location = New System.Drawing.Point(32, 376)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "File xuất:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTenFileXuat
        '
        Me.txtTenFileXuat.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtTenFileXuat.Location = New System.Drawing.Point(88, 376)
        Me.txtTenFileXuat.Name = "txtTenFileXuat"
        Me.txtTenFileXuat.Size = New System.Drawing.Size(248, 20)
        Me.txtTenFileXuat.TabIndex = 32
        Me.txtTenFileXuat.Text = ""
        '
        'btnChonFileXuat
        '
        Me.btnChonFileXuat.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnChonFileXuat.Location = New System.Drawing.Point(336, 376)
        Me.btnChonFileXuat.Name = "btnChonFileXuat"
        Me.btnChonFileXuat.Size = New System.Drawing.Size(32, 24)
        Me.btnChonFileXuat.TabIndex = 31
        Me.btnChonFileXuat.Text = "..."
        '
        'tvXuatDL
        '
        Me.tvXuatDL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvXuatDL.CheckBoxes = True
        Me.tvXuatDL.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvXuatDL.ImageIndex = -1
        Me.tvXuatDL.Location = New System.Drawing.Point(1, 33)
        Me.tvXuatDL.Name = "tvXuatDL"
        Me.tvXuatDL.SelectedImageIndex = -1
        Me.tvXuatDL.Size = New System.Drawing.Size(393, 336)
        Me.tvXuatDL.TabIndex = 14
        '
        'tagnapDL
        '
        Me.tagnapDL.Controls.Add(Me.btnBaocao)
        Me.tagnapDL.Controls.Add(Me.tvnapDuLieu)
        Me.tagnapDL.Controls.Add(Me.myPrg)
        Me.tagnapDL.Controls.Add(Me.Label5)
        Me.tagnapDL.Controls.Add(Me.btnNapDuLieu)
        Me.tagnapDL.Controls.Add(Me.txtTenFileNap)
        Me.tagnapDL.Controls.Add(Me.btnThoat)
        Me.tagnapDL.Controls.Add(Me.btnChonFilenap)
        Me.tagnapDL.Location = New System.Drawing.Point(4, 22)
        Me.tagnapDL.Name = "tagnapDL"
        Me.tagnapDL.Size = New System.Drawing.Size(400, 454)
        Me.tagnapDL.TabIndex = 1
        Me.tagnapDL.Text = "Nạp dữ liệu"
        '
        'btnBaocao
        '
        Me.btnBaocao.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBaocao.BackColor = System.Drawing.Color.FloralWhite
        Me.btnBaocao.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBaocao.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBaocao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnBaocao.Image = CType(resources.GetObject("btnBaocao.Image"), System.Drawing.Image)
        Me.btnBaocao.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBaocao.Location = New System.Drawing.Point(320, 408)
        Me.btnBaocao.Name = "btnBaocao"
        Me.btnBaocao.Size = New System.Drawing.Size(80, 24)
        Me.btnBaocao.TabIndex = 43
        Me.btnBaocao.Text = "&Báo cáo"
        Me.btnBaocao.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmnapDuLieu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(408, 477)
        Me.Controls.Add(Me.tabNapXuat)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmnapDuLieu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nhập dữ liệu từ XML"
        Me.tabNapXuat.ResumeLayout(False)
        Me.tagXuatDL.ResumeLayout(False)
        Me.tagnapDL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
