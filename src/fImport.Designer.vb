<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fImport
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
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.gpbHeader = New System.Windows.Forms.GroupBox
        Me.txtCnt = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdRegist = New System.Windows.Forms.Button
        Me.dgvList = New System.Windows.Forms.DataGridView
        Me.clmCHK = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.clmCOL_NAME = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmCOL_VALUE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmTYPE = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.clmLENGTH = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmDEC_POINT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdShowBody = New System.Windows.Forms.Button
        Me.cmdFileName = New System.Windows.Forms.Button
        Me.txtTableName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.gpbHeader.SuspendLayout()
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpbHeader
        '
        Me.gpbHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpbHeader.Controls.Add(Me.txtCnt)
        Me.gpbHeader.Controls.Add(Me.Label3)
        Me.gpbHeader.Controls.Add(Me.cmdRegist)
        Me.gpbHeader.Controls.Add(Me.dgvList)
        Me.gpbHeader.Location = New System.Drawing.Point(12, 111)
        Me.gpbHeader.Name = "gpbHeader"
        Me.gpbHeader.Size = New System.Drawing.Size(596, 379)
        Me.gpbHeader.TabIndex = 0
        Me.gpbHeader.TabStop = False
        '
        'txtCnt
        '
        Me.txtCnt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCnt.Location = New System.Drawing.Point(66, 349)
        Me.txtCnt.Name = "txtCnt"
        Me.txtCnt.ReadOnly = True
        Me.txtCnt.Size = New System.Drawing.Size(68, 19)
        Me.txtCnt.TabIndex = 9
        Me.txtCnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 352)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "処理件数："
        '
        'cmdRegist
        '
        Me.cmdRegist.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRegist.Location = New System.Drawing.Point(487, 337)
        Me.cmdRegist.Name = "cmdRegist"
        Me.cmdRegist.Size = New System.Drawing.Size(95, 34)
        Me.cmdRegist.TabIndex = 3
        Me.cmdRegist.Text = "登　録"
        Me.cmdRegist.UseVisualStyleBackColor = True
        '
        'dgvList
        '
        Me.dgvList.AllowUserToAddRows = False
        Me.dgvList.AllowUserToDeleteRows = False
        DataGridViewCellStyle28.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle28
        Me.dgvList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmCHK, Me.clmCOL_NAME, Me.clmCOL_VALUE, Me.clmTYPE, Me.clmLENGTH, Me.clmDEC_POINT})
        Me.dgvList.Location = New System.Drawing.Point(11, 16)
        Me.dgvList.Name = "dgvList"
        Me.dgvList.RowHeadersWidth = 60
        Me.dgvList.RowTemplate.Height = 21
        Me.dgvList.Size = New System.Drawing.Size(571, 319)
        Me.dgvList.TabIndex = 0
        '
        'clmCHK
        '
        Me.clmCHK.HeaderText = "CHK"
        Me.clmCHK.Name = "clmCHK"
        Me.clmCHK.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.clmCHK.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.clmCHK.Width = 60
        '
        'clmCOL_NAME
        '
        Me.clmCOL_NAME.HeaderText = "カラム名"
        Me.clmCOL_NAME.Name = "clmCOL_NAME"
        '
        'clmCOL_VALUE
        '
        Me.clmCOL_VALUE.HeaderText = "値"
        Me.clmCOL_VALUE.Name = "clmCOL_VALUE"
        '
        'clmTYPE
        '
        Me.clmTYPE.HeaderText = "型"
        Me.clmTYPE.Items.AddRange(New Object() {"VARCHAR", "DECIMAL", "DATETIME"})
        Me.clmTYPE.Name = "clmTYPE"
        Me.clmTYPE.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.clmTYPE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'clmLENGTH
        '
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle29.Format = "N0"
        DataGridViewCellStyle29.NullValue = "0"
        Me.clmLENGTH.DefaultCellStyle = DataGridViewCellStyle29
        Me.clmLENGTH.HeaderText = "長さ"
        Me.clmLENGTH.Name = "clmLENGTH"
        Me.clmLENGTH.Width = 65
        '
        'clmDEC_POINT
        '
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle27.Format = "N0"
        DataGridViewCellStyle27.NullValue = "0"
        Me.clmDEC_POINT.DefaultCellStyle = DataGridViewCellStyle27
        Me.clmDEC_POINT.HeaderText = "小数点　位置"
        Me.clmDEC_POINT.Name = "clmDEC_POINT"
        Me.clmDEC_POINT.Width = 65
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.txtFileName)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.cmdShowBody)
        Me.GroupBox2.Controls.Add(Me.cmdFileName)
        Me.GroupBox2.Controls.Add(Me.txtTableName)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(595, 101)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'txtFileName
        '
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.Location = New System.Drawing.Point(85, 35)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(453, 19)
        Me.txtFileName.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "CSVファイル名："
        '
        'cmdShowBody
        '
        Me.cmdShowBody.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdShowBody.Location = New System.Drawing.Point(494, 61)
        Me.cmdShowBody.Name = "cmdShowBody"
        Me.cmdShowBody.Size = New System.Drawing.Size(95, 34)
        Me.cmdShowBody.TabIndex = 2
        Me.cmdShowBody.Text = "表　示"
        Me.cmdShowBody.UseVisualStyleBackColor = True
        '
        'cmdFileName
        '
        Me.cmdFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFileName.Location = New System.Drawing.Point(542, 33)
        Me.cmdFileName.Name = "cmdFileName"
        Me.cmdFileName.Size = New System.Drawing.Size(47, 23)
        Me.cmdFileName.TabIndex = 3
        Me.cmdFileName.Text = "参照"
        Me.cmdFileName.UseVisualStyleBackColor = True
        '
        'txtTableName
        '
        Me.txtTableName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTableName.Location = New System.Drawing.Point(85, 15)
        Me.txtTableName.Name = "txtTableName"
        Me.txtTableName.Size = New System.Drawing.Size(120, 19)
        Me.txtTableName.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "テーブル名："
        '
        'fImport
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(619, 499)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.gpbHeader)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fImport"
        Me.Text = "CSVデータインポート"
        Me.gpbHeader.ResumeLayout(False)
        Me.gpbHeader.PerformLayout()
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gpbHeader As System.Windows.Forms.GroupBox
    Friend WithEvents dgvList As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTableName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdShowBody As System.Windows.Forms.Button
    Friend WithEvents cmdFileName As System.Windows.Forms.Button
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdRegist As System.Windows.Forms.Button
    Friend WithEvents txtCnt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents clmCHK As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents clmCOL_NAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmCOL_VALUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmTYPE As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents clmLENGTH As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmDEC_POINT As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
