<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ufrmShowtip
    Inherits ufrmCommon

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ufrmShowtip))
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.chkView = New System.Windows.Forms.CheckBox
        Me.btnFilter = New System.Windows.Forms.Button
        Me.txtKey = New System.Windows.Forms.TextBox
        Me.lbFind = New System.Windows.Forms.Label
        Me.pnlClient = New System.Windows.Forms.Panel
        Me.dgvData = New System.Windows.Forms.DataGridView
        Me.DsMain = New System.Data.DataSet
        Me.tvData = New System.Windows.Forms.TreeView
        Me.img = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.chkAllNo = New System.Windows.Forms.RadioButton
        Me.chkCustom = New System.Windows.Forms.RadioButton
        Me.chkAll = New System.Windows.Forms.RadioButton
        Me.btnCanc = New System.Windows.Forms.Button
        Me.btnImp = New System.Windows.Forms.Button
        Me.adtMain = New System.Data.Odbc.OdbcDataAdapter
        Me.delcommandMain = New System.Data.Odbc.OdbcCommand
        Me.inscommandMain = New System.Data.Odbc.OdbcCommand
        Me.selcommandMain = New System.Data.Odbc.OdbcCommand
        Me.upcommandMain = New System.Data.Odbc.OdbcCommand
        Me.bsMain = New System.Windows.Forms.BindingSource(Me.components)
        Me.pnlTop.SuspendLayout()
        Me.pnlClient.SuspendLayout()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        CType(Me.bsMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.chkView)
        Me.pnlTop.Controls.Add(Me.btnFilter)
        Me.pnlTop.Controls.Add(Me.txtKey)
        Me.pnlTop.Controls.Add(Me.lbFind)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(698, 32)
        Me.pnlTop.TabIndex = 0
        Me.pnlTop.Visible = False
        '
        'chkView
        '
        Me.chkView.AutoSize = True
        Me.chkView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkView.Location = New System.Drawing.Point(12, 7)
        Me.chkView.Name = "chkView"
        Me.chkView.Size = New System.Drawing.Size(82, 18)
        Me.chkView.TabIndex = 3
        Me.chkView.Text = "分类视图"
        Me.chkView.UseVisualStyleBackColor = True
        Me.chkView.Visible = False
        '
        'btnFilter
        '
        Me.btnFilter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFilter.Location = New System.Drawing.Point(599, 3)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(61, 26)
        Me.btnFilter.TabIndex = 2
        Me.btnFilter.Text = "过滤"
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'txtKey
        '
        Me.txtKey.Location = New System.Drawing.Point(447, 5)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(146, 23)
        Me.txtKey.TabIndex = 1
        '
        'lbFind
        '
        Me.lbFind.AutoSize = True
        Me.lbFind.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbFind.Location = New System.Drawing.Point(385, 9)
        Me.lbFind.Name = "lbFind"
        Me.lbFind.Size = New System.Drawing.Size(56, 14)
        Me.lbFind.TabIndex = 0
        Me.lbFind.Text = "查询字:"
        '
        'pnlClient
        '
        Me.pnlClient.Controls.Add(Me.dgvData)
        Me.pnlClient.Controls.Add(Me.tvData)
        Me.pnlClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlClient.Location = New System.Drawing.Point(0, 32)
        Me.pnlClient.Name = "pnlClient"
        Me.pnlClient.Size = New System.Drawing.Size(698, 331)
        Me.pnlClient.TabIndex = 1
        '
        'dgvData
        '
        Me.dgvData.AllowUserToAddRows = False
        Me.dgvData.AllowUserToDeleteRows = False
        Me.dgvData.AutoGenerateColumns = False
        Me.dgvData.BackgroundColor = System.Drawing.Color.White
        Me.dgvData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvData.DataSource = Me.DsMain
        Me.dgvData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvData.Location = New System.Drawing.Point(165, 0)
        Me.dgvData.Name = "dgvData"
        Me.dgvData.RowTemplate.Height = 23
        Me.dgvData.Size = New System.Drawing.Size(533, 331)
        Me.dgvData.TabIndex = 0
        '
        'DsMain
        '
        Me.DsMain.DataSetName = "dsMain"
        '
        'tvData
        '
        Me.tvData.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvData.Font = New System.Drawing.Font("宋体", 11.0!)
        Me.tvData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tvData.FullRowSelect = True
        Me.tvData.HideSelection = False
        Me.tvData.ImageIndex = 0
        Me.tvData.ImageList = Me.img
        Me.tvData.Indent = 30
        Me.tvData.ItemHeight = 30
        Me.tvData.Location = New System.Drawing.Point(0, 0)
        Me.tvData.Name = "tvData"
        Me.tvData.SelectedImageIndex = 0
        Me.tvData.ShowRootLines = False
        Me.tvData.Size = New System.Drawing.Size(165, 331)
        Me.tvData.TabIndex = 4
        Me.tvData.Visible = False
        '
        'img
        '
        Me.img.ImageStream = CType(resources.GetObject("img.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img.TransparentColor = System.Drawing.Color.Black
        Me.img.Images.SetKeyName(0, "one.ico")
        Me.img.Images.SetKeyName(1, "second.ico")
        Me.img.Images.SetKeyName(2, "third.ico")
        Me.img.Images.SetKeyName(3, "four.ico")
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.chkAllNo)
        Me.pnlBottom.Controls.Add(Me.chkCustom)
        Me.pnlBottom.Controls.Add(Me.chkAll)
        Me.pnlBottom.Controls.Add(Me.btnCanc)
        Me.pnlBottom.Controls.Add(Me.btnImp)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 363)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(698, 38)
        Me.pnlBottom.TabIndex = 2
        Me.pnlBottom.Visible = False
        '
        'chkAllNo
        '
        Me.chkAllNo.AutoSize = True
        Me.chkAllNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAllNo.Location = New System.Drawing.Point(154, 10)
        Me.chkAllNo.Name = "chkAllNo"
        Me.chkAllNo.Size = New System.Drawing.Size(53, 18)
        Me.chkAllNo.TabIndex = 7
        Me.chkAllNo.TabStop = True
        Me.chkAllNo.Text = "反选"
        Me.chkAllNo.UseVisualStyleBackColor = True
        '
        'chkCustom
        '
        Me.chkCustom.AutoSize = True
        Me.chkCustom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCustom.Location = New System.Drawing.Point(20, 10)
        Me.chkCustom.Name = "chkCustom"
        Me.chkCustom.Size = New System.Drawing.Size(67, 18)
        Me.chkCustom.TabIndex = 6
        Me.chkCustom.TabStop = True
        Me.chkCustom.Text = "自定义"
        Me.chkCustom.UseVisualStyleBackColor = True
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAll.Location = New System.Drawing.Point(93, 10)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(53, 18)
        Me.chkAll.TabIndex = 5
        Me.chkAll.TabStop = True
        Me.chkAll.Text = "全选"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'btnCanc
        '
        Me.btnCanc.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCanc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCanc.Location = New System.Drawing.Point(508, 6)
        Me.btnCanc.Name = "btnCanc"
        Me.btnCanc.Size = New System.Drawing.Size(91, 26)
        Me.btnCanc.TabIndex = 1
        Me.btnCanc.Text = "取消选择"
        Me.btnCanc.UseVisualStyleBackColor = True
        '
        'btnImp
        '
        Me.btnImp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnImp.Location = New System.Drawing.Point(411, 6)
        Me.btnImp.Name = "btnImp"
        Me.btnImp.Size = New System.Drawing.Size(91, 26)
        Me.btnImp.TabIndex = 0
        Me.btnImp.Text = "确认选择"
        Me.btnImp.UseVisualStyleBackColor = True
        '
        'adtMain
        '
        Me.adtMain.DeleteCommand = Me.delcommandMain
        Me.adtMain.FillLoadOption = System.Data.LoadOption.OverwriteChanges
        Me.adtMain.InsertCommand = Me.inscommandMain
        Me.adtMain.SelectCommand = Me.selcommandMain
        Me.adtMain.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "TBSYSTYP", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("BH", "BH"), New System.Data.Common.DataColumnMapping("KIND", "KIND"), New System.Data.Common.DataColumnMapping("VAL", "VAL"), New System.Data.Common.DataColumnMapping("MEMO", "MEMO")})})
        Me.adtMain.UpdateCommand = Me.upcommandMain
        '
        'delcommandMain
        '
        Me.delcommandMain.CommandTimeout = 0
        Me.delcommandMain.Parameters.AddRange(New System.Data.Odbc.OdbcParameter() {New System.Data.Odbc.OdbcParameter("SYSBH", System.Data.Odbc.OdbcType.BigInt, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SYSBH", System.Data.DataRowVersion.Original, Nothing)})
        '
        'upcommandMain
        '
        Me.upcommandMain.Parameters.AddRange(New System.Data.Odbc.OdbcParameter() {New System.Data.Odbc.OdbcParameter("客戶編號", System.Data.Odbc.OdbcType.[Char], 16, "客戶編號"), New System.Data.Odbc.OdbcParameter("客戶代號", System.Data.Odbc.OdbcType.[Char], 4, "客戶代號"), New System.Data.Odbc.OdbcParameter("內部計劃", System.Data.Odbc.OdbcType.Bit, 1, "內部計劃"), New System.Data.Odbc.OdbcParameter("國外", System.Data.Odbc.OdbcType.Bit, 1, "國外"), New System.Data.Odbc.OdbcParameter("客戶簡稱", System.Data.Odbc.OdbcType.NVarChar, 40, "客戶簡稱"), New System.Data.Odbc.OdbcParameter("客戶全稱", System.Data.Odbc.OdbcType.NVarChar, 40, "客戶全稱"), New System.Data.Odbc.OdbcParameter("客戶英名", System.Data.Odbc.OdbcType.[Char], 40, "客戶英名"), New System.Data.Odbc.OdbcParameter("統一編號", System.Data.Odbc.OdbcType.[Char], 20, "統一編號"), New System.Data.Odbc.OdbcParameter("聯絡人", System.Data.Odbc.OdbcType.NVarChar, 20, "聯絡人"), New System.Data.Odbc.OdbcParameter("電話", System.Data.Odbc.OdbcType.[Char], 20, "電話"), New System.Data.Odbc.OdbcParameter("財務聯絡人", System.Data.Odbc.OdbcType.NVarChar, 20, "財務聯絡人"), New System.Data.Odbc.OdbcParameter("財務電話", System.Data.Odbc.OdbcType.[Char], 20, "財務電話"), New System.Data.Odbc.OdbcParameter("傳真", System.Data.Odbc.OdbcType.[Char], 20, "傳真"), New System.Data.Odbc.OdbcParameter("公司地址", System.Data.Odbc.OdbcType.NVarChar, 70, "公司地址"), New System.Data.Odbc.OdbcParameter("送貨地址", System.Data.Odbc.OdbcType.NVarChar, 70, "送貨地址"), New System.Data.Odbc.OdbcParameter("開始日期", System.Data.Odbc.OdbcType.DateTime, 8, "開始日期"), New System.Data.Odbc.OdbcParameter("SR", System.Data.Odbc.OdbcType.[Char], 6, "SR"), New System.Data.Odbc.OdbcParameter("理貨組", System.Data.Odbc.OdbcType.[Char], 1, "理貨組"), New System.Data.Odbc.OdbcParameter("單價金額", System.Data.Odbc.OdbcType.Bit, 1, "單價金額"), New System.Data.Odbc.OdbcParameter("條碼加名", System.Data.Odbc.OdbcType.Bit, 1, "條碼加名"), New System.Data.Odbc.OdbcParameter("幣別", System.Data.Odbc.OdbcType.[Char], 4, "幣別"), New System.Data.Odbc.OdbcParameter("變更瓦數", System.Data.Odbc.OdbcType.TinyInt, 1, "變更瓦數"), New System.Data.Odbc.OdbcParameter("稅率", System.Data.Odbc.OdbcType.Numeric, 9, System.Data.ParameterDirection.Input, False, CType(18, Byte), CType(2, Byte), "稅率", System.Data.DataRowVersion.Current, Nothing), New System.Data.Odbc.OdbcParameter("每月結帳日", System.Data.Odbc.OdbcType.TinyInt, 1, "每月結帳日"), New System.Data.Odbc.OdbcParameter("次月對帳日", System.Data.Odbc.OdbcType.TinyInt, 1, "次月對帳日"), New System.Data.Odbc.OdbcParameter("支付日", System.Data.Odbc.OdbcType.TinyInt, 1, "支付日"), New System.Data.Odbc.OdbcParameter("次月", System.Data.Odbc.OdbcType.Bit, 1, "次月"), New System.Data.Odbc.OdbcParameter("期票", System.Data.Odbc.OdbcType.TinyInt, 1, "期票"), New System.Data.Odbc.OdbcParameter("天", System.Data.Odbc.OdbcType.TinyInt, 1, "天"), New System.Data.Odbc.OdbcParameter("負責人", System.Data.Odbc.OdbcType.NVarChar, 20, "負責人"), New System.Data.Odbc.OdbcParameter("信用額度", System.Data.Odbc.OdbcType.Decimal, 8, "信用額度"), New System.Data.Odbc.OdbcParameter("備註欄", System.Data.Odbc.OdbcType.NVarChar, 1073741823, "備註欄"), New System.Data.Odbc.OdbcParameter("允許出貨", System.Data.Odbc.OdbcType.Bit, 1, "允許出貨"), New System.Data.Odbc.OdbcParameter("客戶類別", System.Data.Odbc.OdbcType.NVarChar, 20, "客戶類別"), New System.Data.Odbc.OdbcParameter("助理名稱", System.Data.Odbc.OdbcType.NVarChar, 30, "助理名稱"), New System.Data.Odbc.OdbcParameter("助理工號", System.Data.Odbc.OdbcType.NVarChar, 10, "助理工號"), New System.Data.Odbc.OdbcParameter("SR名稱", System.Data.Odbc.OdbcType.NVarChar, 30, "SR名稱"), New System.Data.Odbc.OdbcParameter("Original_SYSBH", System.Data.Odbc.OdbcType.BigInt, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SYSBH", System.Data.DataRowVersion.Original, Nothing)})
        '
        'bsMain
        '
        Me.bsMain.DataSource = Me.DsMain
        Me.bsMain.Filter = ""
        Me.bsMain.Position = 0
        '
        'ufrmShowtip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.CancelButton = Me.btnCanc
        Me.ClientSize = New System.Drawing.Size(698, 401)
        Me.Controls.Add(Me.pnlClient)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlBottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ufrmShowtip"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "[选择对象]"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlClient.ResumeLayout(False)
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        CType(Me.bsMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlClient As System.Windows.Forms.Panel
    Friend WithEvents dgvData As System.Windows.Forms.DataGridView
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents DsMain As System.Data.DataSet
    Friend WithEvents adtMain As System.Data.Odbc.OdbcDataAdapter
    Friend WithEvents delcommandMain As System.Data.Odbc.OdbcCommand
    Friend WithEvents inscommandMain As System.Data.Odbc.OdbcCommand
    Friend WithEvents selcommandMain As System.Data.Odbc.OdbcCommand
    Friend WithEvents upcommandMain As System.Data.Odbc.OdbcCommand
    Friend WithEvents btnCanc As System.Windows.Forms.Button
    Friend WithEvents btnImp As System.Windows.Forms.Button
    Friend WithEvents btnFilter As System.Windows.Forms.Button
    Friend WithEvents txtKey As System.Windows.Forms.TextBox
    Friend WithEvents lbFind As System.Windows.Forms.Label
    Friend WithEvents bsMain As System.Windows.Forms.BindingSource
    Friend WithEvents chkAllNo As System.Windows.Forms.RadioButton
    Friend WithEvents chkCustom As System.Windows.Forms.RadioButton
    Friend WithEvents chkAll As System.Windows.Forms.RadioButton
    Friend WithEvents chkView As System.Windows.Forms.CheckBox
    Friend WithEvents tvData As System.Windows.Forms.TreeView
    Friend WithEvents img As System.Windows.Forms.ImageList
End Class
