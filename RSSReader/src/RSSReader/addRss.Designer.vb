Namespace rssReader
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class addRss
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。   
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(addRss))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.URLDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WebNameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AddDateDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TypeIdDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RssDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.RssDataDataSet = New rssReader.rssDataDataSet()
        Me.lblUrl = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtUrl = New System.Windows.Forms.TextBox()
        Me.typeId1 = New System.Windows.Forms.ComboBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.typeId2 = New System.Windows.Forms.ComboBox()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.RssDataTableAdapter = New rssReader.rssDataDataSetTableAdapters.rssDataTableAdapter()
        Me.txtWn = New System.Windows.Forms.ComboBox()
        Me.RssDataBindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RssDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RssDataDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RssDataBindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.URLDataGridViewTextBoxColumn, Me.WebNameDataGridViewTextBoxColumn, Me.AddDateDataGridViewTextBoxColumn, Me.TypeIdDataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.RssDataBindingSource
        Me.DataGridView1.Location = New System.Drawing.Point(12, 102)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(460, 150)
        Me.DataGridView1.TabIndex = 0
        '
        'URLDataGridViewTextBoxColumn
        '
        Me.URLDataGridViewTextBoxColumn.DataPropertyName = "URL"
        Me.URLDataGridViewTextBoxColumn.HeaderText = "网址"
        Me.URLDataGridViewTextBoxColumn.Name = "URLDataGridViewTextBoxColumn"
        Me.URLDataGridViewTextBoxColumn.ReadOnly = True
        '
        'WebNameDataGridViewTextBoxColumn
        '
        Me.WebNameDataGridViewTextBoxColumn.DataPropertyName = "WebName"
        Me.WebNameDataGridViewTextBoxColumn.HeaderText = "网站名"
        Me.WebNameDataGridViewTextBoxColumn.Name = "WebNameDataGridViewTextBoxColumn"
        Me.WebNameDataGridViewTextBoxColumn.ReadOnly = True
        '
        'AddDateDataGridViewTextBoxColumn
        '
        Me.AddDateDataGridViewTextBoxColumn.DataPropertyName = "AddDate"
        Me.AddDateDataGridViewTextBoxColumn.HeaderText = "添加时间"
        Me.AddDateDataGridViewTextBoxColumn.Name = "AddDateDataGridViewTextBoxColumn"
        Me.AddDateDataGridViewTextBoxColumn.ReadOnly = True
        '
        'TypeIdDataGridViewTextBoxColumn
        '
        Me.TypeIdDataGridViewTextBoxColumn.DataPropertyName = "TypeId"
        Me.TypeIdDataGridViewTextBoxColumn.HeaderText = "分类"
        Me.TypeIdDataGridViewTextBoxColumn.Name = "TypeIdDataGridViewTextBoxColumn"
        Me.TypeIdDataGridViewTextBoxColumn.ReadOnly = True
        '
        'RssDataBindingSource
        '
        Me.RssDataBindingSource.DataMember = "rssData"
        Me.RssDataBindingSource.DataSource = Me.RssDataDataSet
        '
        'BindingSource1
        '
        Me.BindingSource1.DataSource = Me.RssDataDataSet
        Me.BindingSource1.Position = 0
        '
        'RssDataDataSet
        '
        Me.RssDataDataSet.DataSetName = "rssDataDataSet"
        Me.RssDataDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'lblUrl
        '
        Me.lblUrl.AutoSize = True
        Me.lblUrl.Location = New System.Drawing.Point(12, 15)
        Me.lblUrl.Name = "lblUrl"
        Me.lblUrl.Size = New System.Drawing.Size(29, 12)
        Me.lblUrl.TabIndex = 1
        Me.lblUrl.Text = "网址"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(12, 60)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(41, 12)
        Me.lblName.TabIndex = 2
        Me.lblName.Text = "网站名"
        '
        'txtUrl
        '
        Me.txtUrl.Location = New System.Drawing.Point(59, 12)
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(177, 21)
        Me.txtUrl.TabIndex = 3
        '
        'typeId1
        '
        Me.typeId1.DisplayMember = "ID"
        Me.typeId1.FormattingEnabled = True
        Me.typeId1.Location = New System.Drawing.Point(288, 12)
        Me.typeId1.Name = "typeId1"
        Me.typeId1.Size = New System.Drawing.Size(76, 20)
        Me.typeId1.TabIndex = 5
        Me.typeId1.ValueMember = "ID"
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(253, 15)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(29, 12)
        Me.lblType.TabIndex = 6
        Me.lblType.Text = "类别"
        '
        'typeId2
        '
        Me.typeId2.DisplayMember = "ID"
        Me.typeId2.FormattingEnabled = True
        Me.typeId2.Location = New System.Drawing.Point(370, 12)
        Me.typeId2.Name = "typeId2"
        Me.typeId2.Size = New System.Drawing.Size(102, 20)
        Me.typeId2.TabIndex = 7
        Me.typeId2.ValueMember = "ID"
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(316, 57)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdate.TabIndex = 8
        Me.btnUpdate.Text = "更新"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnEnd
        '
        Me.btnEnd.Location = New System.Drawing.Point(397, 57)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(75, 23)
        Me.btnEnd.TabIndex = 9
        Me.btnEnd.Text = "退出"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'RssDataTableAdapter
        '
        Me.RssDataTableAdapter.ClearBeforeFill = True
        '
        'txtWn
        '
        Me.txtWn.DataSource = Me.RssDataBindingSource1
        Me.txtWn.DisplayMember = "WebName"
        Me.txtWn.FormattingEnabled = True
        Me.txtWn.Location = New System.Drawing.Point(59, 57)
        Me.txtWn.Name = "txtWn"
        Me.txtWn.Size = New System.Drawing.Size(177, 20)
        Me.txtWn.TabIndex = 10
        Me.txtWn.ValueMember = "WebName"
        '
        'RssDataBindingSource1
        '
        Me.RssDataBindingSource1.DataMember = "rssData"
        Me.RssDataBindingSource1.DataSource = Me.RssDataDataSet
        '
        'addRss
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(484, 264)
        Me.Controls.Add(Me.txtWn)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.typeId2)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.typeId1)
        Me.Controls.Add(Me.txtUrl)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblUrl)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "addRss"
        Me.Text = "添加Rss源"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RssDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RssDataDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RssDataBindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents lblUrl As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtUrl As System.Windows.Forms.TextBox
    Friend WithEvents typeId1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents typeId2 As System.Windows.Forms.ComboBox
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents RssDataDataSet As rssReader.rssDataDataSet
    Friend WithEvents RssDataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents RssDataTableAdapter As rssReader.rssDataDataSetTableAdapters.rssDataTableAdapter
    Friend WithEvents URLDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WebNameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddDateDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TypeIdDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtWn As System.Windows.Forms.ComboBox
    Friend WithEvents RssDataBindingSource1 As System.Windows.Forms.BindingSource
End Class
End Namespace
