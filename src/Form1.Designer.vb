<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 次のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ModeComboBox = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.NextLine = New System.Windows.Forms.Button()
        Me.DrawButton = New System.Windows.Forms.Button()
        Me.ColorBox = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.y2 = New System.Windows.Forms.TextBox()
        Me.x2 = New System.Windows.Forms.TextBox()
        Me.y1 = New System.Windows.Forms.TextBox()
        Me.x1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.FormatButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.ReadButton = New System.Windows.Forms.Button()
        Me.ENDButton = New System.Windows.Forms.Button()
        Me.HelpWebButton = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Location = New System.Drawing.Point(11, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "描画モード"
        '
        'ModeComboBox
        '
        Me.ModeComboBox.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ModeComboBox.ForeColor = System.Drawing.Color.Green
        Me.ModeComboBox.FormattingEnabled = True
        Me.ModeComboBox.Items.AddRange(New Object() {"　画像を消す", "　画像を作る"})
        Me.ModeComboBox.Location = New System.Drawing.Point(79, 15)
        Me.ModeComboBox.Name = "ModeComboBox"
        Me.ModeComboBox.Size = New System.Drawing.Size(136, 24)
        Me.ModeComboBox.TabIndex = 1
        Me.ModeComboBox.TabStop = False
        Me.ModeComboBox.Text = "　画像を消す"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Info
        Me.GroupBox1.Controls.Add(Me.DeleteButton)
        Me.GroupBox1.Controls.Add(Me.NextLine)
        Me.GroupBox1.Controls.Add(Me.DrawButton)
        Me.GroupBox1.Controls.Add(Me.ColorBox)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.y2)
        Me.GroupBox1.Controls.Add(Me.x2)
        Me.GroupBox1.Controls.Add(Me.y1)
        Me.GroupBox1.Controls.Add(Me.x1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(10, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(311, 193)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "画像操作卓"
        '
        'DeleteButton
        '
        Me.DeleteButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DeleteButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DeleteButton.Location = New System.Drawing.Point(193, 150)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(96, 31)
        Me.DeleteButton.TabIndex = 12
        Me.DeleteButton.TabStop = False
        Me.DeleteButton.Text = "削 除"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'NextLine
        '
        Me.NextLine.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NextLine.Location = New System.Drawing.Point(193, 102)
        Me.NextLine.Name = "NextLine"
        Me.NextLine.Size = New System.Drawing.Size(96, 79)
        Me.NextLine.TabIndex = 11
        Me.NextLine.TabStop = False
        Me.NextLine.Text = "完　了"
        Me.NextLine.UseVisualStyleBackColor = True
        '
        'DrawButton
        '
        Me.DrawButton.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DrawButton.Location = New System.Drawing.Point(25, 102)
        Me.DrawButton.Name = "DrawButton"
        Me.DrawButton.Size = New System.Drawing.Size(149, 79)
        Me.DrawButton.TabIndex = 10
        Me.DrawButton.TabStop = False
        Me.DrawButton.Text = "消　去"
        Me.DrawButton.UseVisualStyleBackColor = True
        '
        'ColorBox
        '
        Me.ColorBox.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ColorBox.FormattingEnabled = True
        Me.ColorBox.Items.AddRange(New Object() {"赤色", "黄色", "緑色", "青色", "水色", "茶色", "紫色", "橙色", "黒色", ""})
        Me.ColorBox.Location = New System.Drawing.Point(130, 72)
        Me.ColorBox.Name = "ColorBox"
        Me.ColorBox.Size = New System.Drawing.Size(57, 24)
        Me.ColorBox.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label6.Location = New System.Drawing.Point(100, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(25, 16)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "色"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label5.Location = New System.Drawing.Point(62, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "線分の"
        '
        'y2
        '
        Me.y2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.y2.Location = New System.Drawing.Point(236, 44)
        Me.y2.Name = "y2"
        Me.y2.Size = New System.Drawing.Size(53, 23)
        Me.y2.TabIndex = 6
        Me.y2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'x2
        '
        Me.x2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.x2.Location = New System.Drawing.Point(177, 45)
        Me.x2.Name = "x2"
        Me.x2.Size = New System.Drawing.Size(53, 23)
        Me.x2.TabIndex = 5
        Me.x2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'y1
        '
        Me.y1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.y1.Location = New System.Drawing.Point(84, 44)
        Me.y1.Name = "y1"
        Me.y1.Size = New System.Drawing.Size(53, 23)
        Me.y1.TabIndex = 4
        Me.y1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'x1
        '
        Me.x1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.x1.Location = New System.Drawing.Point(25, 44)
        Me.x1.Name = "x1"
        Me.x1.Size = New System.Drawing.Size(53, 23)
        Me.x1.TabIndex = 3
        Me.x1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(285, 16)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "(         ,         ) － (         ,         )"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label3.Location = New System.Drawing.Point(88, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(141, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "(始点)  －  (終点)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Location = New System.Drawing.Point(39, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "線分の"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.GroupBox2.Controls.Add(Me.FormatButton)
        Me.GroupBox2.Controls.Add(Me.SaveButton)
        Me.GroupBox2.Controls.Add(Me.ReadButton)
        Me.GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(325, 7)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(115, 185)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "データ操作卓"
        '
        'FormatButton
        '
        Me.FormatButton.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormatButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FormatButton.Location = New System.Drawing.Point(15, 149)
        Me.FormatButton.Name = "FormatButton"
        Me.FormatButton.Size = New System.Drawing.Size(89, 28)
        Me.FormatButton.TabIndex = 2
        Me.FormatButton.TabStop = False
        Me.FormatButton.Text = "画像の初期化"
        Me.FormatButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SaveButton.Location = New System.Drawing.Point(15, 83)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(88, 51)
        Me.SaveButton.TabIndex = 1
        Me.SaveButton.TabStop = False
        Me.SaveButton.Text = "保　存"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'ReadButton
        '
        Me.ReadButton.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReadButton.Location = New System.Drawing.Point(15, 20)
        Me.ReadButton.Name = "ReadButton"
        Me.ReadButton.Size = New System.Drawing.Size(88, 51)
        Me.ReadButton.TabIndex = 0
        Me.ReadButton.TabStop = False
        Me.ReadButton.Text = "読　込"
        Me.ReadButton.UseVisualStyleBackColor = True
        '
        'ENDButton
        '
        Me.ENDButton.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ENDButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ENDButton.Location = New System.Drawing.Point(339, 198)
        Me.ENDButton.Name = "ENDButton"
        Me.ENDButton.Size = New System.Drawing.Size(89, 31)
        Me.ENDButton.TabIndex = 4
        Me.ENDButton.TabStop = False
        Me.ENDButton.Text = "終　了"
        Me.ENDButton.UseVisualStyleBackColor = True
        '
        'HelpWebButton
        '
        Me.HelpWebButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HelpWebButton.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.HelpWebButton.Location = New System.Drawing.Point(237, 14)
        Me.HelpWebButton.Name = "HelpWebButton"
        Me.HelpWebButton.Size = New System.Drawing.Size(74, 28)
        Me.HelpWebButton.TabIndex = 5
        Me.HelpWebButton.TabStop = False
        Me.HelpWebButton.Text = "Help"
        Me.HelpWebButton.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(449, 246)
        Me.Controls.Add(Me.HelpWebButton)
        Me.Controls.Add(Me.ENDButton)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ModeComboBox)
        Me.Controls.Add(Me.Label1)
        Me.MaximumSize = New System.Drawing.Size(465, 284)
        Me.MinimumSize = New System.Drawing.Size(465, 284)
        Me.Name = "Form1"
        Me.Text = "　操 作 卓"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ModeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents x1 As System.Windows.Forms.TextBox
    Friend WithEvents y2 As System.Windows.Forms.TextBox
    Friend WithEvents x2 As System.Windows.Forms.TextBox
    Friend WithEvents y1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DrawButton As System.Windows.Forms.Button
    Friend WithEvents ColorBox As System.Windows.Forms.ComboBox
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents NextLine As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FormatButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents ReadButton As System.Windows.Forms.Button
    Friend WithEvents ENDButton As System.Windows.Forms.Button
    Friend WithEvents HelpWebButton As System.Windows.Forms.Button

End Class
