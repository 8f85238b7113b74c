Namespace rssReader
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class editRss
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(editRss))
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.URLDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.WebNameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AddDateDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TypeIdDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RssDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.RssDataDataSet = New rssReader.rssDataDataSet
        Me.RssDataTableAdapter = New rssReader.rssDataDataSetTableAdapters.rssDataTableAdapter
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RssDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RssDataDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoSize = True
        Me.Button1.Location = New System.Drawing.Point(316, 229)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "确定"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.AutoSize = True
        Me.Button2.Location = New System.Drawing.Point(397, 229)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "退出"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.URLDataGridViewTextBoxColumn, Me.WebNameDataGridViewTextBoxColumn, Me.AddDateDataGridViewTextBoxColumn, Me.TypeIdDataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.RssDataBindingSource
        Me.DataGridView1.Location = New System.Drawing.Point(13, 13)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(459, 210)
        Me.DataGridView1.TabIndex = 3
        '
        'URLDataGridViewTextBoxColumn
        '
        Me.URLDataGridViewTextBoxColumn.DataPropertyName = "URL"
        Me.URLDataGridViewTextBoxColumn.HeaderText = "网址"
        Me.URLDataGridViewTextBoxColumn.Name = "URLDataGridViewTextBoxColumn"
        '
        'WebNameDataGridViewTextBoxColumn
        '
        Me.WebNameDataGridViewTextBoxColumn.DataPropertyName = "WebName"
        Me.WebNameDataGridViewTextBoxColumn.HeaderText = "网站名"
        Me.WebNameDataGridViewTextBoxColumn.Name = "WebNameDataGridViewTextBoxColumn"
        '
        'AddDateDataGridViewTextBoxColumn
        '
        Me.AddDateDataGridViewTextBoxColumn.DataPropertyName = "AddDate"
        Me.AddDateDataGridViewTextBoxColumn.HeaderText = "添加时间"
        Me.AddDateDataGridViewTextBoxColumn.Name = "AddDateDataGridViewTextBoxColumn"
        Me.AddDateDataGridViewTextBoxColumn.ReadOnly = True
        Me.AddDateDataGridViewTextBoxColumn.ToolTipText = "只读，不准修改"
        '
        'TypeIdDataGridViewTextBoxColumn
        '
        Me.TypeIdDataGridViewTextBoxColumn.DataPropertyName = "TypeId"
        Me.TypeIdDataGridViewTextBoxColumn.HeaderText = "分类"
        Me.TypeIdDataGridViewTextBoxColumn.Name = "TypeIdDataGridViewTextBoxColumn"
        Me.TypeIdDataGridViewTextBoxColumn.ReadOnly = True
        Me.TypeIdDataGridViewTextBoxColumn.ToolTipText = "只读，不准修改"
        '
        'RssDataBindingSource
        '
        Me.RssDataBindingSource.DataMember = "rssData"
        Me.RssDataBindingSource.DataSource = Me.RssDataDataSet
        '
        'RssDataDataSet
        '
        Me.RssDataDataSet.DataSetName = "rssDataDataSet"
        Me.RssDataDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'RssDataTableAdapter
        '
        Me.RssDataTableAdapter.ClearBeforeFill = True
        '
        'editRss
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 264)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "editRss"
        Me.Text = "修改Rss源"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RssDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RssDataDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents RssDataDataSet As rssReader.rssDataDataSet
    Friend WithEvents RssDataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents RssDataTableAdapter As rssReader.rssDataDataSetTableAdapters.rssDataTableAdapter
    Friend WithEvents URLDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WebNameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddDateDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TypeIdDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
