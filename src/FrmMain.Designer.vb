<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSeach = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.dtpTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblTimeTo = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.lblDateTo = New System.Windows.Forms.Label()
        Me.lblTimeFrom = New System.Windows.Forms.Label()
        Me.lblAnd = New System.Windows.Forms.Label()
        Me.lblDateFrom = New System.Windows.Forms.Label()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.lblRecDateTime = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnLeft = New System.Windows.Forms.Button()
        Me.btnRight = New System.Windows.Forms.Button()
        Me.lvFakeTop = New System.Windows.Forms.ListView()
        Me.lvFakeBottom = New System.Windows.Forms.ListView()
        Me.lvList = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("BIZ UDPゴシック", 18.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(-1, 0)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(1125, 57)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "記録画像確認"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("BIZ UDPゴシック", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(510, 125)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 47)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "～"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSeach
        '
        Me.btnSeach.BackColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.btnSeach.Font = New System.Drawing.Font("BIZ UDPゴシック", 16.75!, System.Drawing.FontStyle.Bold)
        Me.btnSeach.ForeColor = System.Drawing.Color.White
        Me.btnSeach.Location = New System.Drawing.Point(1004, 148)
        Me.btnSeach.MaximumSize = New System.Drawing.Size(95, 47)
        Me.btnSeach.MinimumSize = New System.Drawing.Size(95, 47)
        Me.btnSeach.Name = "btnSeach"
        Me.btnSeach.Size = New System.Drawing.Size(95, 47)
        Me.btnSeach.TabIndex = 20
        Me.btnSeach.Text = "検索"
        Me.btnSeach.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.btnClose.Font = New System.Drawing.Font("BIZ UDPゴシック", 16.75!, System.Drawing.FontStyle.Bold)
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(1003, 662)
        Me.btnClose.MaximumSize = New System.Drawing.Size(95, 47)
        Me.btnClose.MinimumSize = New System.Drawing.Size(95, 47)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(95, 47)
        Me.btnClose.TabIndex = 23
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'dtpTime
        '
        Me.dtpTime.CustomFormat = "HH：mm"
        Me.dtpTime.Font = New System.Drawing.Font("BIZ UDPゴシック", 17.0!)
        Me.dtpTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTime.Location = New System.Drawing.Point(399, 134)
        Me.dtpTime.Name = "dtpTime"
        Me.dtpTime.ShowUpDown = True
        Me.dtpTime.Size = New System.Drawing.Size(108, 30)
        Me.dtpTime.TabIndex = 19
        Me.dtpTime.Value = New Date(2021, 11, 24, 0, 0, 0, 0)
        '
        'dtpDate
        '
        Me.dtpDate.Font = New System.Drawing.Font("BIZ UDPゴシック", 17.0!)
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDate.Location = New System.Drawing.Point(93, 134)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(204, 30)
        Me.dtpDate.TabIndex = 18
        Me.dtpDate.Value = New Date(2021, 11, 24, 0, 0, 0, 0)
        '
        'lblDate
        '
        Me.lblDate.Font = New System.Drawing.Font("BIZ UDPゴシック", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDate.ForeColor = System.Drawing.Color.Black
        Me.lblDate.Location = New System.Drawing.Point(20, 125)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(76, 47)
        Me.lblDate.TabIndex = 11
        Me.lblDate.Text = "日付"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTime
        '
        Me.lblTime.Font = New System.Drawing.Font("BIZ UDPゴシック", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTime.ForeColor = System.Drawing.Color.Black
        Me.lblTime.Location = New System.Drawing.Point(327, 125)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(76, 47)
        Me.lblTime.TabIndex = 12
        Me.lblTime.Text = "時刻"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTimeTo
        '
        Me.lblTimeTo.Font = New System.Drawing.Font("BIZ UDPゴシック", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTimeTo.ForeColor = System.Drawing.Color.Black
        Me.lblTimeTo.Location = New System.Drawing.Point(782, 68)
        Me.lblTimeTo.Name = "lblTimeTo"
        Me.lblTimeTo.Size = New System.Drawing.Size(112, 47)
        Me.lblTimeTo.TabIndex = 8
        Me.lblTimeTo.Text = "00：00"
        Me.lblTimeTo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTo
        '
        Me.lblTo.Font = New System.Drawing.Font("BIZ UDPゴシック", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTo.ForeColor = System.Drawing.Color.Black
        Me.lblTo.Location = New System.Drawing.Point(565, 68)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(50, 47)
        Me.lblTo.TabIndex = 14
        Me.lblTo.Text = "To"
        Me.lblTo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDateTo
        '
        Me.lblDateTo.Font = New System.Drawing.Font("BIZ UDPゴシック", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDateTo.ForeColor = System.Drawing.Color.Black
        Me.lblDateTo.Location = New System.Drawing.Point(613, 68)
        Me.lblDateTo.Name = "lblDateTo"
        Me.lblDateTo.Size = New System.Drawing.Size(178, 47)
        Me.lblDateTo.TabIndex = 15
        Me.lblDateTo.Text = "2021/01/01"
        Me.lblDateTo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTimeFrom
        '
        Me.lblTimeFrom.Font = New System.Drawing.Font("BIZ UDPゴシック", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTimeFrom.ForeColor = System.Drawing.Color.Black
        Me.lblTimeFrom.Location = New System.Drawing.Point(400, 68)
        Me.lblTimeFrom.Name = "lblTimeFrom"
        Me.lblTimeFrom.Size = New System.Drawing.Size(112, 47)
        Me.lblTimeFrom.TabIndex = 16
        Me.lblTimeFrom.Text = "00：00"
        Me.lblTimeFrom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAnd
        '
        Me.lblAnd.Font = New System.Drawing.Font("BIZ UDPゴシック", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAnd.ForeColor = System.Drawing.Color.Black
        Me.lblAnd.Location = New System.Drawing.Point(510, 68)
        Me.lblAnd.Name = "lblAnd"
        Me.lblAnd.Size = New System.Drawing.Size(47, 47)
        Me.lblAnd.TabIndex = 17
        Me.lblAnd.Text = "～"
        Me.lblAnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDateFrom
        '
        Me.lblDateFrom.Font = New System.Drawing.Font("BIZ UDPゴシック", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDateFrom.ForeColor = System.Drawing.Color.Black
        Me.lblDateFrom.Location = New System.Drawing.Point(232, 68)
        Me.lblDateFrom.Name = "lblDateFrom"
        Me.lblDateFrom.Size = New System.Drawing.Size(178, 47)
        Me.lblDateFrom.TabIndex = 10
        Me.lblDateFrom.Text = "2021/01/01"
        Me.lblDateFrom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFrom
        '
        Me.lblFrom.Font = New System.Drawing.Font("BIZ UDPゴシック", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFrom.ForeColor = System.Drawing.Color.Black
        Me.lblFrom.Location = New System.Drawing.Point(157, 68)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(78, 47)
        Me.lblFrom.TabIndex = 9
        Me.lblFrom.Text = "From"
        Me.lblFrom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRecDateTime
        '
        Me.lblRecDateTime.Font = New System.Drawing.Font("BIZ UDPゴシック", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRecDateTime.ForeColor = System.Drawing.Color.Black
        Me.lblRecDateTime.Location = New System.Drawing.Point(20, 68)
        Me.lblRecDateTime.Name = "lblRecDateTime"
        Me.lblRecDateTime.Size = New System.Drawing.Size(104, 47)
        Me.lblRecDateTime.TabIndex = 13
        Me.lblRecDateTime.Text = "記録日時"
        Me.lblRecDateTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnLeft
        '
        Me.btnLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnLeft.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnLeft.Enabled = False
        Me.btnLeft.Font = New System.Drawing.Font("BIZ UDPゴシック", 16.75!, System.Drawing.FontStyle.Bold)
        Me.btnLeft.ForeColor = System.Drawing.Color.Black
        Me.btnLeft.Location = New System.Drawing.Point(458, 662)
        Me.btnLeft.MaximumSize = New System.Drawing.Size(95, 47)
        Me.btnLeft.MinimumSize = New System.Drawing.Size(95, 47)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(95, 47)
        Me.btnLeft.TabIndex = 25
        Me.btnLeft.Text = "＜"
        Me.btnLeft.UseVisualStyleBackColor = False
        '
        'btnRight
        '
        Me.btnRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnRight.Enabled = False
        Me.btnRight.Font = New System.Drawing.Font("BIZ UDPゴシック", 16.75!, System.Drawing.FontStyle.Bold)
        Me.btnRight.ForeColor = System.Drawing.Color.Black
        Me.btnRight.Location = New System.Drawing.Point(572, 662)
        Me.btnRight.MaximumSize = New System.Drawing.Size(95, 47)
        Me.btnRight.MinimumSize = New System.Drawing.Size(95, 47)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(95, 47)
        Me.btnRight.TabIndex = 26
        Me.btnRight.Text = "＞"
        Me.btnRight.UseVisualStyleBackColor = False
        '
        'lvFakeTop
        '
        Me.lvFakeTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lvFakeTop.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvFakeTop.Location = New System.Drawing.Point(24, 205)
        Me.lvFakeTop.Name = "lvFakeTop"
        Me.lvFakeTop.Size = New System.Drawing.Size(1075, 20)
        Me.lvFakeTop.TabIndex = 28
        Me.lvFakeTop.UseCompatibleStateImageBehavior = False
        '
        'lvFakeBottom
        '
        Me.lvFakeBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lvFakeBottom.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvFakeBottom.Location = New System.Drawing.Point(24, 623)
        Me.lvFakeBottom.Name = "lvFakeBottom"
        Me.lvFakeBottom.Size = New System.Drawing.Size(1075, 28)
        Me.lvFakeBottom.TabIndex = 29
        Me.lvFakeBottom.UseCompatibleStateImageBehavior = False
        '
        'lvList
        '
        Me.lvList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lvList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvList.Font = New System.Drawing.Font("BIZ UDPゴシック", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lvList.HideSelection = False
        Me.lvList.Location = New System.Drawing.Point(24, 225)
        Me.lvList.MultiSelect = False
        Me.lvList.Name = "lvList"
        Me.lvList.Size = New System.Drawing.Size(1075, 398)
        Me.lvList.TabIndex = 30
        Me.lvList.UseCompatibleStateImageBehavior = False
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1124, 721)
        Me.Controls.Add(Me.lvList)
        Me.Controls.Add(Me.lvFakeBottom)
        Me.Controls.Add(Me.lvFakeTop)
        Me.Controls.Add(Me.btnRight)
        Me.Controls.Add(Me.btnLeft)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSeach)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.dtpTime)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblTimeTo)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.lblDateTo)
        Me.Controls.Add(Me.lblTimeFrom)
        Me.Controls.Add(Me.lblAnd)
        Me.Controls.Add(Me.lblDateFrom)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.lblRecDateTime)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnSeach As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents dtpTime As DateTimePicker
    Friend WithEvents dtpDate As DateTimePicker
    Friend WithEvents lblDate As Label
    Friend WithEvents lblTime As Label
    Friend WithEvents lblTimeTo As Label
    Friend WithEvents lblTo As Label
    Friend WithEvents lblDateTo As Label
    Friend WithEvents lblTimeFrom As Label
    Friend WithEvents lblAnd As Label
    Friend WithEvents lblDateFrom As Label
    Friend WithEvents lblFrom As Label
    Friend WithEvents lblRecDateTime As Label
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnLeft As Button
    Friend WithEvents btnRight As Button
    Friend WithEvents lvFakeTop As ListView
    Friend WithEvents lvFakeBottom As ListView
    Friend WithEvents lvList As ListView
End Class
