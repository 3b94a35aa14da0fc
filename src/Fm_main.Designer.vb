<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fm_main
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Fm_main))
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CB_AC = New System.Windows.Forms.ComboBox
        Me.BT_OK = New System.Windows.Forms.Button
        Me.BT_AC = New System.Windows.Forms.Button
        Me.BT_OP = New System.Windows.Forms.Button
        Me.BT_HELP = New System.Windows.Forms.Button
        Me.BT_CSV = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.TB_select = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(12, 12)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(200, 244)
        Me.ListBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(222, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(330, 36)
        Me.Label1.TabIndex = 1
        '
        'CB_AC
        '
        Me.CB_AC.FormattingEnabled = True
        Me.CB_AC.Location = New System.Drawing.Point(222, 54)
        Me.CB_AC.Name = "CB_AC"
        Me.CB_AC.Size = New System.Drawing.Size(250, 20)
        Me.CB_AC.TabIndex = 2
        '
        'BT_OK
        '
        Me.BT_OK.Location = New System.Drawing.Point(478, 52)
        Me.BT_OK.Name = "BT_OK"
        Me.BT_OK.Size = New System.Drawing.Size(75, 23)
        Me.BT_OK.TabIndex = 3
        Me.BT_OK.Text = "OK"
        Me.BT_OK.UseVisualStyleBackColor = True
        '
        'BT_AC
        '
        Me.BT_AC.Location = New System.Drawing.Point(560, 12)
        Me.BT_AC.Name = "BT_AC"
        Me.BT_AC.Size = New System.Drawing.Size(72, 23)
        Me.BT_AC.TabIndex = 4
        Me.BT_AC.Text = "入力設定"
        Me.BT_AC.UseVisualStyleBackColor = True
        '
        'BT_OP
        '
        Me.BT_OP.Location = New System.Drawing.Point(560, 41)
        Me.BT_OP.Name = "BT_OP"
        Me.BT_OP.Size = New System.Drawing.Size(72, 23)
        Me.BT_OP.TabIndex = 5
        Me.BT_OP.Text = "履歴"
        Me.BT_OP.UseVisualStyleBackColor = True
        '
        'BT_HELP
        '
        Me.BT_HELP.Location = New System.Drawing.Point(560, 70)
        Me.BT_HELP.Name = "BT_HELP"
        Me.BT_HELP.Size = New System.Drawing.Size(72, 23)
        Me.BT_HELP.TabIndex = 6
        Me.BT_HELP.Text = "Help"
        Me.BT_HELP.UseVisualStyleBackColor = True
        '
        'BT_CSV
        '
        Me.BT_CSV.Location = New System.Drawing.Point(560, 99)
        Me.BT_CSV.Name = "BT_CSV"
        Me.BT_CSV.Size = New System.Drawing.Size(72, 23)
        Me.BT_CSV.TabIndex = 9
        Me.BT_CSV.Text = "CSV"
        Me.BT_CSV.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton1)
        Me.GroupBox3.Controls.Add(Me.RadioButton2)
        Me.GroupBox3.Controls.Add(Me.TB_select)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(222, 96)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(330, 160)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "SQL"
        Me.GroupBox3.Visible = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(8, 18)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "SQL入力"
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton1.Visible = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(110, 18)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(83, 16)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "メニューSQL"
        Me.RadioButton2.UseVisualStyleBackColor = True
        Me.RadioButton2.Visible = False
        '
        'TB_select
        '
        Me.TB_select.Location = New System.Drawing.Point(8, 40)
        Me.TB_select.Multiline = True
        Me.TB_select.Name = "TB_select"
        Me.TB_select.Size = New System.Drawing.Size(314, 60)
        Me.TB_select.TabIndex = 2
        Me.TB_select.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 106)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(314, 48)
        Me.Label2.TabIndex = 3
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 264)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(620, 200)
        Me.DataGridView1.TabIndex = 8
        '
        'Fm_main
        '
        Me.AcceptButton = Me.BT_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(644, 476)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CB_AC)
        Me.Controls.Add(Me.BT_OK)
        Me.Controls.Add(Me.BT_AC)
        Me.Controls.Add(Me.BT_OP)
        Me.Controls.Add(Me.BT_HELP)
        Me.Controls.Add(Me.BT_CSV)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Fm_main"
        Me.Text = "Quick-SQL"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CB_AC As System.Windows.Forms.ComboBox
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents BT_AC As System.Windows.Forms.Button
    Friend WithEvents BT_OP As System.Windows.Forms.Button
    Friend WithEvents BT_HELP As System.Windows.Forms.Button
    Friend WithEvents BT_CSV As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents TB_select As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
End Class
