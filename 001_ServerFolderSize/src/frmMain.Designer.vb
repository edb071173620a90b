<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.dgvFolderList = New System.Windows.Forms.DataGridView
        Me.col = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colFolder = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSize = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSizeMax = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPersent = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.txtSize = New System.Windows.Forms.TextBox
        Me.chkSubFolder = New System.Windows.Forms.CheckBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtnDelete = New CommonUtil.btnBmpButton
        Me.btnUpDate = New CommonUtil.btnBmpButton
        Me.btnAdd = New CommonUtil.btnBmpButton
        Me.FolderDlg = New System.Windows.Forms.FolderBrowserDialog
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.timRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.BtnRefresh = New CommonUtil.btnBmpButton
        Me.btnReference = New CommonUtil.btnBmpButton
        Me.pnlHtmlPage = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.webBrowser1 = New System.Windows.Forms.WebBrowser
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnSizeHtml = New System.Windows.Forms.Button
        CType(Me.dgvFolderList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHtmlPage.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvFolderList
        '
        Me.dgvFolderList.AllowUserToAddRows = False
        Me.dgvFolderList.AllowUserToDeleteRows = False
        Me.dgvFolderList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFolderList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col, Me.colFolder, Me.colSize, Me.colSizeMax, Me.colPersent})
        Me.dgvFolderList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvFolderList.Location = New System.Drawing.Point(0, 0)
        Me.dgvFolderList.MultiSelect = False
        Me.dgvFolderList.Name = "dgvFolderList"
        Me.dgvFolderList.ReadOnly = True
        Me.dgvFolderList.RowHeadersVisible = False
        Me.dgvFolderList.RowTemplate.Height = 21
        Me.dgvFolderList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFolderList.Size = New System.Drawing.Size(624, 281)
        Me.dgvFolderList.TabIndex = 3
        '
        'col
        '
        Me.col.HeaderText = "TopFolder"
        Me.col.Name = "col"
        Me.col.ReadOnly = True
        Me.col.Visible = False
        '
        'colFolder
        '
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colFolder.DefaultCellStyle = DataGridViewCellStyle1
        Me.colFolder.HeaderText = "フォルダ名"
        Me.colFolder.Name = "colFolder"
        Me.colFolder.ReadOnly = True
        Me.colFolder.Width = 300
        '
        'colSize
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colSize.DefaultCellStyle = DataGridViewCellStyle2
        Me.colSize.HeaderText = "容量（ＭＢ）"
        Me.colSize.Name = "colSize"
        Me.colSize.ReadOnly = True
        Me.colSize.Width = 90
        '
        'colSizeMax
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.Format = "N0"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colSizeMax.DefaultCellStyle = DataGridViewCellStyle3
        Me.colSizeMax.HeaderText = "容量制限（ＭＢ）"
        Me.colSizeMax.Name = "colSizeMax"
        Me.colSizeMax.ReadOnly = True
        Me.colSizeMax.Width = 110
        '
        'colPersent
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colPersent.DefaultCellStyle = DataGridViewCellStyle4
        Me.colPersent.HeaderText = "容量（％）"
        Me.colPersent.Name = "colPersent"
        Me.colPersent.ReadOnly = True
        Me.colPersent.Width = 80
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(155, 12)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(314, 19)
        Me.txtPath.TabIndex = 4
        '
        'txtSize
        '
        Me.txtSize.Location = New System.Drawing.Point(106, 47)
        Me.txtSize.Name = "txtSize"
        Me.txtSize.Size = New System.Drawing.Size(48, 19)
        Me.txtSize.TabIndex = 9
        '
        'chkSubFolder
        '
        Me.chkSubFolder.AutoSize = True
        Me.chkSubFolder.Location = New System.Drawing.Point(196, 86)
        Me.chkSubFolder.Name = "chkSubFolder"
        Me.chkSubFolder.Size = New System.Drawing.Size(15, 14)
        Me.chkSubFolder.TabIndex = 11
        Me.chkSubFolder.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.サブフォルダの表示
        Me.PictureBox4.Location = New System.Drawing.Point(12, 78)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(178, 30)
        Me.PictureBox4.TabIndex = 10
        Me.PictureBox4.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(415, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "※サブフォルダの数が多い場合は、表示に時間がかかります。"
        '
        'BtnDelete
        '
        Me.BtnDelete.BackgroundImage = My.Resources.Resources.削除A
        Me.BtnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDelete.Location = New System.Drawing.Point(358, 37)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.Size = New System.Drawing.Size(94, 34)
        Me.BtnDelete.TabIndex = 8
        Me.BtnDelete.UseVisualStyleBackColor = True
        '
        'btnUpDate
        '
        Me.btnUpDate.BackgroundImage = My.Resources.Resources.更新A
        Me.btnUpDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpDate.Location = New System.Drawing.Point(275, 37)
        Me.btnUpDate.Name = "btnUpDate"
        Me.btnUpDate.Size = New System.Drawing.Size(94, 34)
        Me.btnUpDate.TabIndex = 7
        Me.btnUpDate.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.BackgroundImage = My.Resources.Resources.追加ボタンA
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.Location = New System.Drawing.Point(191, 37)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(94, 34)
        Me.btnAdd.TabIndex = 6
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'FolderDlg
        '
        Me.FolderDlg.ShowNewFolderButton = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.MB
        Me.PictureBox3.Location = New System.Drawing.Point(156, 41)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(29, 30)
        Me.PictureBox3.TabIndex = 2
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.容量制限
        Me.PictureBox2.Location = New System.Drawing.Point(13, 42)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(87, 30)
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.フォルダのパス
        Me.PictureBox1.Location = New System.Drawing.Point(12, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(140, 30)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'timRefresh
        '
        Me.timRefresh.Enabled = True
        Me.timRefresh.Interval = 60000
        '
        'BtnRefresh
        '
        Me.BtnRefresh.BackgroundImage = My.Resources.Resources.容量表示ボタンA
        Me.BtnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRefresh.Location = New System.Drawing.Point(478, 69)
        Me.BtnRefresh.Name = "BtnRefresh"
        Me.BtnRefresh.Size = New System.Drawing.Size(134, 39)
        Me.BtnRefresh.TabIndex = 10
        Me.BtnRefresh.UseVisualStyleBackColor = True
        '
        'btnReference
        '
        Me.btnReference.BackgroundImage = My.Resources.Resources.参照ボタンA
        Me.btnReference.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReference.Location = New System.Drawing.Point(475, 2)
        Me.btnReference.Name = "btnReference"
        Me.btnReference.Size = New System.Drawing.Size(134, 39)
        Me.btnReference.TabIndex = 5
        Me.btnReference.UseVisualStyleBackColor = True
        '
        'pnlHtmlPage
        '
        Me.pnlHtmlPage.Controls.Add(Me.chkSubFolder)
        Me.pnlHtmlPage.Controls.Add(Me.Panel6)
        Me.pnlHtmlPage.Controls.Add(Me.PictureBox4)
        Me.pnlHtmlPage.Controls.Add(Me.BtnRefresh)
        Me.pnlHtmlPage.Controls.Add(Me.BtnDelete)
        Me.pnlHtmlPage.Controls.Add(Me.PictureBox1)
        Me.pnlHtmlPage.Controls.Add(Me.btnUpDate)
        Me.pnlHtmlPage.Controls.Add(Me.txtSize)
        Me.pnlHtmlPage.Controls.Add(Me.btnAdd)
        Me.pnlHtmlPage.Controls.Add(Me.txtPath)
        Me.pnlHtmlPage.Controls.Add(Me.PictureBox3)
        Me.pnlHtmlPage.Controls.Add(Me.btnReference)
        Me.pnlHtmlPage.Controls.Add(Me.PictureBox2)
        Me.pnlHtmlPage.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlHtmlPage.Location = New System.Drawing.Point(0, 308)
        Me.pnlHtmlPage.Name = "pnlHtmlPage"
        Me.pnlHtmlPage.Size = New System.Drawing.Size(624, 263)
        Me.pnlHtmlPage.TabIndex = 12
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.webBrowser1)
        Me.Panel6.Location = New System.Drawing.Point(11, 114)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(600, 138)
        Me.Panel6.TabIndex = 20
        '
        'webBrowser1
        '
        Me.webBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.webBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webBrowser1.Name = "webBrowser1"
        Me.webBrowser1.Size = New System.Drawing.Size(598, 136)
        Me.webBrowser1.TabIndex = 15
        Me.webBrowser1.Url = New System.Uri("http://folder-monitor.example/ServerFolderSize/ListServerFolderSize.php", System.UriKind.Absolute)
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnSizeHtml)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 281)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(624, 27)
        Me.Panel3.TabIndex = 13
        '
        'btnSizeHtml
        '
        Me.btnSizeHtml.Location = New System.Drawing.Point(583, 2)
        Me.btnSizeHtml.Name = "btnSizeHtml"
        Me.btnSizeHtml.Size = New System.Drawing.Size(28, 23)
        Me.btnSizeHtml.TabIndex = 0
        Me.btnSizeHtml.Text = "－"
        Me.btnSizeHtml.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(624, 571)
        Me.Controls.Add(Me.dgvFolderList)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.pnlHtmlPage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "サーバ内のフォルダの容量を監視Ver1.09"
        CType(Me.dgvFolderList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHtmlPage.ResumeLayout(False)
        Me.pnlHtmlPage.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents dgvFolderList As System.Windows.Forms.DataGridView
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents btnReference As CommonUtil.btnBmpButton
    Friend WithEvents btnAdd As CommonUtil.btnBmpButton
    Friend WithEvents btnUpDate As CommonUtil.btnBmpButton
    Friend WithEvents BtnDelete As CommonUtil.btnBmpButton
    Friend WithEvents txtSize As System.Windows.Forms.TextBox
    Friend WithEvents BtnRefresh As CommonUtil.btnBmpButton
    Friend WithEvents FolderDlg As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents chkSubFolder As System.Windows.Forms.CheckBox
    Friend WithEvents col As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colFolder As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSizeMax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPersent As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents timRefresh As System.Windows.Forms.Timer
    Friend WithEvents pnlHtmlPage As System.Windows.Forms.Panel
    Private WithEvents Panel6 As System.Windows.Forms.Panel
    Private WithEvents webBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnSizeHtml As System.Windows.Forms.Button
End Class
