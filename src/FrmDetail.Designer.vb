<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDetail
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
        Me.components = New System.ComponentModel.Container()
        Me.btnReturn = New System.Windows.Forms.Button()
        Me.lblRecDateTime = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lvList = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnLeft = New System.Windows.Forms.Button()
        Me.btnRight = New System.Windows.Forms.Button()
        Me.lvFakeBottom = New System.Windows.Forms.ListView()
        Me.lvFakeTop = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'btnReturn
        '
        Me.btnReturn.BackColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.btnReturn.Font = New System.Drawing.Font("MS UI Gothic", 16.75!, System.Drawing.FontStyle.Bold)
        Me.btnReturn.ForeColor = System.Drawing.Color.White
        Me.btnReturn.Location = New System.Drawing.Point(1004, 662)
        Me.btnReturn.MaximumSize = New System.Drawing.Size(95, 47)
        Me.btnReturn.MinimumSize = New System.Drawing.Size(95, 47)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Size = New System.Drawing.Size(95, 47)
        Me.btnReturn.TabIndex = 6
        Me.btnReturn.Text = "戻る"
        Me.btnReturn.UseVisualStyleBackColor = False
        '
        'lblRecDateTime
        '
        Me.lblRecDateTime.Font = New System.Drawing.Font("BIZ UDPゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRecDateTime.ForeColor = System.Drawing.Color.Black
        Me.lblRecDateTime.Location = New System.Drawing.Point(20, 58)
        Me.lblRecDateTime.Name = "lblRecDateTime"
        Me.lblRecDateTime.Size = New System.Drawing.Size(168, 35)
        Me.lblRecDateTime.TabIndex = 3
        Me.lblRecDateTime.Text = "2021/10/15"
        Me.lblRecDateTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 18.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(-1, 0)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(1125, 57)
        Me.lblTitle.TabIndex = 4
        Me.lblTitle.Text = "サムネイル詳細"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lvList
        '
        Me.lvList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lvList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvList.Font = New System.Drawing.Font("BIZ UDPゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lvList.Location = New System.Drawing.Point(24, 104)
        Me.lvList.MultiSelect = False
        Me.lvList.Name = "lvList"
        Me.lvList.Size = New System.Drawing.Size(1075, 532)
        Me.lvList.TabIndex = 5
        Me.lvList.UseCompatibleStateImageBehavior = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnLeft
        '
        Me.btnLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.btnLeft.Font = New System.Drawing.Font("MS UI Gothic", 16.75!, System.Drawing.FontStyle.Bold)
        Me.btnLeft.ForeColor = System.Drawing.Color.White
        Me.btnLeft.Location = New System.Drawing.Point(458, 662)
        Me.btnLeft.MaximumSize = New System.Drawing.Size(95, 47)
        Me.btnLeft.MinimumSize = New System.Drawing.Size(95, 47)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(95, 47)
        Me.btnLeft.TabIndex = 26
        Me.btnLeft.Text = "＜"
        Me.btnLeft.UseVisualStyleBackColor = False
        '
        'btnRight
        '
        Me.btnRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.btnRight.Font = New System.Drawing.Font("MS UI Gothic", 16.75!, System.Drawing.FontStyle.Bold)
        Me.btnRight.ForeColor = System.Drawing.Color.White
        Me.btnRight.Location = New System.Drawing.Point(572, 662)
        Me.btnRight.MaximumSize = New System.Drawing.Size(95, 47)
        Me.btnRight.MinimumSize = New System.Drawing.Size(95, 47)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(95, 47)
        Me.btnRight.TabIndex = 27
        Me.btnRight.Text = "＞"
        Me.btnRight.UseVisualStyleBackColor = False
        '
        'lvFakeBottom
        '
        Me.lvFakeBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lvFakeBottom.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvFakeBottom.Location = New System.Drawing.Point(24, 636)
        Me.lvFakeBottom.Name = "lvFakeBottom"
        Me.lvFakeBottom.Size = New System.Drawing.Size(1075, 15)
        Me.lvFakeBottom.TabIndex = 31
        Me.lvFakeBottom.UseCompatibleStateImageBehavior = False
        '
        'lvFakeTop
        '
        Me.lvFakeTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lvFakeTop.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvFakeTop.Location = New System.Drawing.Point(24, 94)
        Me.lvFakeTop.Name = "lvFakeTop"
        Me.lvFakeTop.Size = New System.Drawing.Size(1075, 10)
        Me.lvFakeTop.TabIndex = 30
        Me.lvFakeTop.UseCompatibleStateImageBehavior = False
        '
        'FrmDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1124, 721)
        Me.Controls.Add(Me.lvFakeBottom)
        Me.Controls.Add(Me.lvFakeTop)
        Me.Controls.Add(Me.btnRight)
        Me.Controls.Add(Me.btnLeft)
        Me.Controls.Add(Me.btnReturn)
        Me.Controls.Add(Me.lblRecDateTime)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lvList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDetail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "サムネイル詳細"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnReturn As Button
    Friend WithEvents lblRecDateTime As Label
    Friend WithEvents lblTitle As Label
    Friend WithEvents lvList As ListView
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnLeft As Button
    Friend WithEvents btnRight As Button
    Friend WithEvents lvFakeBottom As ListView
    Friend WithEvents lvFakeTop As ListView
End Class
