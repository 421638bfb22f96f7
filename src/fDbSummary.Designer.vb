<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fDbSummary
    Inherits System.Windows.Forms.Form

    'Form はコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fDbSummary))
        Me.dgvTables = New System.Windows.Forms.DataGridView()
        Me.dgvColumns = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDbName = New System.Windows.Forms.TextBox()
        Me.clmColName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmTableName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvTables, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvTables
        '
        Me.dgvTables.AllowUserToAddRows = False
        Me.dgvTables.AllowUserToDeleteRows = False
        Me.dgvTables.AllowUserToResizeRows = False
        Me.dgvTables.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvTables.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTables.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmTableName})
        Me.dgvTables.Location = New System.Drawing.Point(11, 30)
        Me.dgvTables.Name = "dgvTables"
        Me.dgvTables.RowHeadersVisible = False
        Me.dgvTables.RowTemplate.Height = 21
        Me.dgvTables.Size = New System.Drawing.Size(142, 407)
        Me.dgvTables.TabIndex = 1
        '
        'dgvColumns
        '
        Me.dgvColumns.AllowUserToAddRows = False
        Me.dgvColumns.AllowUserToDeleteRows = False
        Me.dgvColumns.AllowUserToResizeRows = False
        Me.dgvColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvColumns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvColumns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmColName, Me.clmType})
        Me.dgvColumns.Location = New System.Drawing.Point(162, 30)
        Me.dgvColumns.Name = "dgvColumns"
        Me.dgvColumns.RowHeadersVisible = False
        Me.dgvColumns.RowTemplate.Height = 21
        Me.dgvColumns.Size = New System.Drawing.Size(220, 407)
        Me.dgvColumns.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "ＤＢ名："
        '
        'txtDbName
        '
        Me.txtDbName.Location = New System.Drawing.Point(57, 5)
        Me.txtDbName.Name = "txtDbName"
        Me.txtDbName.ReadOnly = True
        Me.txtDbName.Size = New System.Drawing.Size(311, 19)
        Me.txtDbName.TabIndex = 8
        '
        'clmColName
        '
        Me.clmColName.DataPropertyName = "COLUMN_NAME"
        Me.clmColName.HeaderText = "カラム名"
        Me.clmColName.Name = "clmColName"
        Me.clmColName.ReadOnly = True
        '
        'clmType
        '
        Me.clmType.DataPropertyName = "COLUMN_TYPE"
        Me.clmType.HeaderText = "型"
        Me.clmType.Name = "clmType"
        Me.clmType.ReadOnly = True
        '
        'clmTableName
        '
        Me.clmTableName.DataPropertyName = "TABLE_NAME"
        Me.clmTableName.HeaderText = "テーブル名"
        Me.clmTableName.Name = "clmTableName"
        Me.clmTableName.ReadOnly = True
        Me.clmTableName.Width = 120
        '
        'fDbSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 451)
        Me.Controls.Add(Me.txtDbName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dgvColumns)
        Me.Controls.Add(Me.dgvTables)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fDbSummary"
        Me.Text = "DB詳細"
        CType(Me.dgvTables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvTables As System.Windows.Forms.DataGridView
    Friend WithEvents dgvColumns As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDbName As System.Windows.Forms.TextBox
    Friend WithEvents clmColName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmTableName As System.Windows.Forms.DataGridViewTextBoxColumn


End Class
