<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaskAlpha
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaskAlpha))
        Me.btnMask2Alpha = New System.Windows.Forms.Button()
        Me.picSrc = New System.Windows.Forms.PictureBox()
        Me.picMask = New System.Windows.Forms.PictureBox()
        Me.picDist = New System.Windows.Forms.PictureBox()
        Me.btnAlpha2Mask = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btnSaveSrc = New System.Windows.Forms.Button()
        Me.btnSaveMask = New System.Windows.Forms.Button()
        Me.btnSaveDist = New System.Windows.Forms.Button()
        Me.btnLoadDist = New System.Windows.Forms.Button()
        Me.btnLoadMask = New System.Windows.Forms.Button()
        Me.btnLoadSrc = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnMakeMask = New System.Windows.Forms.Button()
        Me.lblS2MBackColorReset = New System.Windows.Forms.Label()
        Me.lblS2MBackColor = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.chkA2MBackColor = New System.Windows.Forms.CheckBox()
        Me.chkA2MLineColor = New System.Windows.Forms.CheckBox()
        Me.lblA2MBackColor = New System.Windows.Forms.Label()
        Me.lblA2MLineColor = New System.Windows.Forms.Label()
        Me.pnlA2M = New System.Windows.Forms.Panel()
        Me.statusbar = New System.Windows.Forms.StatusStrip()
        Me.lblMsg = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlM2A = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nupS2MBackColorRange = New System.Windows.Forms.NumericUpDown()
        Me.btnExpMask = New System.Windows.Forms.Button()
        Me.btnAAmask = New System.Windows.Forms.Button()
        Me.DeleteMask = New System.Windows.Forms.Button()
        Me.btnCutMask = New System.Windows.Forms.Button()
        Me.btnBackImage = New System.Windows.Forms.Button()
        Me.btnPasteDist = New System.Windows.Forms.Button()
        Me.btnPasteMask = New System.Windows.Forms.Button()
        Me.btnPasteSrc = New System.Windows.Forms.Button()
        Me.btnCopyDist = New System.Windows.Forms.Button()
        Me.btnCopyMask = New System.Windows.Forms.Button()
        Me.btnCopySrc = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkBorder = New System.Windows.Forms.CheckBox()
        CType(Me.picSrc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMask, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlA2M.SuspendLayout()
        Me.statusbar.SuspendLayout()
        Me.pnlM2A.SuspendLayout()
        CType(Me.nupS2MBackColorRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnMask2Alpha
        '
        Me.btnMask2Alpha.Location = New System.Drawing.Point(211, 60)
        Me.btnMask2Alpha.Name = "btnMask2Alpha"
        Me.btnMask2Alpha.Size = New System.Drawing.Size(279, 28)
        Me.btnMask2Alpha.TabIndex = 0
        Me.btnMask2Alpha.Text = "ベース画像・マスク画像から透過画像を合成"
        Me.btnMask2Alpha.UseVisualStyleBackColor = True
        '
        'picSrc
        '
        Me.picSrc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picSrc.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.picSrc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picSrc.Location = New System.Drawing.Point(9, 59)
        Me.picSrc.Name = "picSrc"
        Me.picSrc.Size = New System.Drawing.Size(244, 364)
        Me.picSrc.TabIndex = 1
        Me.picSrc.TabStop = False
        '
        'picMask
        '
        Me.picMask.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.picMask.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.picMask.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picMask.Location = New System.Drawing.Point(261, 59)
        Me.picMask.Name = "picMask"
        Me.picMask.Size = New System.Drawing.Size(244, 364)
        Me.picMask.TabIndex = 2
        Me.picMask.TabStop = False
        '
        'picDist
        '
        Me.picDist.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picDist.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.picDist.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picDist.Location = New System.Drawing.Point(524, 59)
        Me.picDist.Name = "picDist"
        Me.picDist.Size = New System.Drawing.Size(244, 364)
        Me.picDist.TabIndex = 3
        Me.picDist.TabStop = False
        '
        'btnAlpha2Mask
        '
        Me.btnAlpha2Mask.Location = New System.Drawing.Point(4, 7)
        Me.btnAlpha2Mask.Name = "btnAlpha2Mask"
        Me.btnAlpha2Mask.Size = New System.Drawing.Size(233, 28)
        Me.btnAlpha2Mask.TabIndex = 4
        Me.btnAlpha2Mask.Text = "透過画像をベースとマスクに分離"
        Me.btnAlpha2Mask.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnSaveSrc
        '
        Me.btnSaveSrc.Location = New System.Drawing.Point(176, 4)
        Me.btnSaveSrc.Name = "btnSaveSrc"
        Me.btnSaveSrc.Size = New System.Drawing.Size(73, 24)
        Me.btnSaveSrc.TabIndex = 6
        Me.btnSaveSrc.Text = "Save"
        Me.btnSaveSrc.UseVisualStyleBackColor = True
        '
        'btnSaveMask
        '
        Me.btnSaveMask.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnSaveMask.Location = New System.Drawing.Point(428, 4)
        Me.btnSaveMask.Name = "btnSaveMask"
        Me.btnSaveMask.Size = New System.Drawing.Size(73, 24)
        Me.btnSaveMask.TabIndex = 7
        Me.btnSaveMask.Text = "Save"
        Me.btnSaveMask.UseVisualStyleBackColor = True
        '
        'btnSaveDist
        '
        Me.btnSaveDist.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveDist.Location = New System.Drawing.Point(689, 4)
        Me.btnSaveDist.Name = "btnSaveDist"
        Me.btnSaveDist.Size = New System.Drawing.Size(73, 24)
        Me.btnSaveDist.TabIndex = 8
        Me.btnSaveDist.Text = "Save"
        Me.btnSaveDist.UseVisualStyleBackColor = True
        '
        'btnLoadDist
        '
        Me.btnLoadDist.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoadDist.Location = New System.Drawing.Point(610, 4)
        Me.btnLoadDist.Name = "btnLoadDist"
        Me.btnLoadDist.Size = New System.Drawing.Size(73, 24)
        Me.btnLoadDist.TabIndex = 11
        Me.btnLoadDist.Text = "Load"
        Me.btnLoadDist.UseVisualStyleBackColor = True
        '
        'btnLoadMask
        '
        Me.btnLoadMask.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnLoadMask.Location = New System.Drawing.Point(349, 4)
        Me.btnLoadMask.Name = "btnLoadMask"
        Me.btnLoadMask.Size = New System.Drawing.Size(73, 24)
        Me.btnLoadMask.TabIndex = 10
        Me.btnLoadMask.Text = "Load"
        Me.btnLoadMask.UseVisualStyleBackColor = True
        '
        'btnLoadSrc
        '
        Me.btnLoadSrc.Location = New System.Drawing.Point(97, 4)
        Me.btnLoadSrc.Name = "btnLoadSrc"
        Me.btnLoadSrc.Size = New System.Drawing.Size(73, 24)
        Me.btnLoadSrc.TabIndex = 9
        Me.btnLoadSrc.Text = "Load"
        Me.btnLoadSrc.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 15)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "ベース画像"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(258, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 15)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "マスク画像"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(521, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 15)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "透過画像"
        '
        'btnMakeMask
        '
        Me.btnMakeMask.Location = New System.Drawing.Point(7, 7)
        Me.btnMakeMask.Name = "btnMakeMask"
        Me.btnMakeMask.Size = New System.Drawing.Size(185, 28)
        Me.btnMakeMask.TabIndex = 15
        Me.btnMakeMask.Text = "ベース画像からマスクを生成"
        Me.btnMakeMask.UseVisualStyleBackColor = True
        '
        'lblS2MBackColorReset
        '
        Me.lblS2MBackColorReset.AutoSize = True
        Me.lblS2MBackColorReset.Location = New System.Drawing.Point(29, 37)
        Me.lblS2MBackColorReset.Name = "lblS2MBackColorReset"
        Me.lblS2MBackColorReset.Size = New System.Drawing.Size(41, 12)
        Me.lblS2MBackColorReset.TabIndex = 16
        Me.lblS2MBackColorReset.Text = "背景色"
        '
        'lblS2MBackColor
        '
        Me.lblS2MBackColor.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblS2MBackColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblS2MBackColor.Location = New System.Drawing.Point(76, 37)
        Me.lblS2MBackColor.Name = "lblS2MBackColor"
        Me.lblS2MBackColor.Size = New System.Drawing.Size(37, 18)
        Me.lblS2MBackColor.TabIndex = 17
        Me.lblS2MBackColor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkA2MBackColor
        '
        Me.chkA2MBackColor.AutoSize = True
        Me.chkA2MBackColor.Checked = True
        Me.chkA2MBackColor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkA2MBackColor.Location = New System.Drawing.Point(68, 44)
        Me.chkA2MBackColor.Name = "chkA2MBackColor"
        Me.chkA2MBackColor.Size = New System.Drawing.Size(125, 16)
        Me.chkA2MBackColor.TabIndex = 18
        Me.chkA2MBackColor.Text = "透明部分を変換　→"
        Me.chkA2MBackColor.UseVisualStyleBackColor = True
        '
        'chkA2MLineColor
        '
        Me.chkA2MLineColor.AutoSize = True
        Me.chkA2MLineColor.Location = New System.Drawing.Point(68, 66)
        Me.chkA2MLineColor.Name = "chkA2MLineColor"
        Me.chkA2MLineColor.Size = New System.Drawing.Size(129, 16)
        Me.chkA2MLineColor.TabIndex = 19
        Me.chkA2MLineColor.Text = "半透明部分を変換→"
        Me.chkA2MLineColor.UseVisualStyleBackColor = True
        '
        'lblA2MBackColor
        '
        Me.lblA2MBackColor.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblA2MBackColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblA2MBackColor.Location = New System.Drawing.Point(203, 44)
        Me.lblA2MBackColor.Name = "lblA2MBackColor"
        Me.lblA2MBackColor.Size = New System.Drawing.Size(24, 16)
        Me.lblA2MBackColor.TabIndex = 20
        Me.lblA2MBackColor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblA2MLineColor
        '
        Me.lblA2MLineColor.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblA2MLineColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblA2MLineColor.Location = New System.Drawing.Point(203, 65)
        Me.lblA2MLineColor.Name = "lblA2MLineColor"
        Me.lblA2MLineColor.Size = New System.Drawing.Size(24, 16)
        Me.lblA2MLineColor.TabIndex = 21
        Me.lblA2MLineColor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlA2M
        '
        Me.pnlA2M.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlA2M.BackColor = System.Drawing.SystemColors.Control
        Me.pnlA2M.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlA2M.Controls.Add(Me.chkA2MLineColor)
        Me.pnlA2M.Controls.Add(Me.lblA2MLineColor)
        Me.pnlA2M.Controls.Add(Me.chkA2MBackColor)
        Me.pnlA2M.Controls.Add(Me.lblA2MBackColor)
        Me.pnlA2M.Controls.Add(Me.btnAlpha2Mask)
        Me.pnlA2M.Location = New System.Drawing.Point(524, 426)
        Me.pnlA2M.Name = "pnlA2M"
        Me.pnlA2M.Size = New System.Drawing.Size(244, 98)
        Me.pnlA2M.TabIndex = 22
        '
        'statusbar
        '
        Me.statusbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMsg})
        Me.statusbar.Location = New System.Drawing.Point(0, 529)
        Me.statusbar.Name = "statusbar"
        Me.statusbar.Size = New System.Drawing.Size(774, 22)
        Me.statusbar.TabIndex = 23
        Me.statusbar.Text = "StatusStrip1"
        '
        'lblMsg
        '
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(117, 17)
        Me.lblMsg.Text = "ToolStripStatusLabel1"
        '
        'pnlM2A
        '
        Me.pnlM2A.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlM2A.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlM2A.Controls.Add(Me.chkBorder)
        Me.pnlM2A.Controls.Add(Me.Label4)
        Me.pnlM2A.Controls.Add(Me.Label5)
        Me.pnlM2A.Controls.Add(Me.nupS2MBackColorRange)
        Me.pnlM2A.Controls.Add(Me.btnExpMask)
        Me.pnlM2A.Controls.Add(Me.btnAAmask)
        Me.pnlM2A.Controls.Add(Me.DeleteMask)
        Me.pnlM2A.Controls.Add(Me.btnCutMask)
        Me.pnlM2A.Controls.Add(Me.btnMakeMask)
        Me.pnlM2A.Controls.Add(Me.btnMask2Alpha)
        Me.pnlM2A.Controls.Add(Me.lblS2MBackColorReset)
        Me.pnlM2A.Controls.Add(Me.lblS2MBackColor)
        Me.pnlM2A.Location = New System.Drawing.Point(8, 426)
        Me.pnlM2A.Name = "pnlM2A"
        Me.pnlM2A.Size = New System.Drawing.Size(497, 98)
        Me.pnlM2A.TabIndex = 25
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(119, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "閾値"
        '
        'nupS2MBackColorRange
        '
        Me.nupS2MBackColorRange.Location = New System.Drawing.Point(154, 37)
        Me.nupS2MBackColorRange.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nupS2MBackColorRange.Name = "nupS2MBackColorRange"
        Me.nupS2MBackColorRange.Size = New System.Drawing.Size(37, 19)
        Me.nupS2MBackColorRange.TabIndex = 22
        Me.nupS2MBackColorRange.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'btnExpMask
        '
        Me.btnExpMask.Location = New System.Drawing.Point(212, 7)
        Me.btnExpMask.Name = "btnExpMask"
        Me.btnExpMask.Size = New System.Drawing.Size(86, 28)
        Me.btnExpMask.TabIndex = 21
        Me.btnExpMask.Text = "マスクを盛る"
        Me.btnExpMask.UseVisualStyleBackColor = True
        '
        'btnAAmask
        '
        Me.btnAAmask.Location = New System.Drawing.Point(396, 7)
        Me.btnAAmask.Name = "btnAAmask"
        Me.btnAAmask.Size = New System.Drawing.Size(94, 28)
        Me.btnAAmask.TabIndex = 20
        Me.btnAAmask.Text = "マスクをぼかす"
        Me.btnAAmask.UseVisualStyleBackColor = True
        '
        'DeleteMask
        '
        Me.DeleteMask.Location = New System.Drawing.Point(7, 61)
        Me.DeleteMask.Name = "DeleteMask"
        Me.DeleteMask.Size = New System.Drawing.Size(185, 28)
        Me.DeleteMask.TabIndex = 19
        Me.DeleteMask.Text = "マスクを初期化"
        Me.DeleteMask.UseVisualStyleBackColor = True
        '
        'btnCutMask
        '
        Me.btnCutMask.Location = New System.Drawing.Point(304, 7)
        Me.btnCutMask.Name = "btnCutMask"
        Me.btnCutMask.Size = New System.Drawing.Size(86, 28)
        Me.btnCutMask.TabIndex = 18
        Me.btnCutMask.Text = "マスクを削る"
        Me.btnCutMask.UseVisualStyleBackColor = True
        '
        'btnBackImage
        '
        Me.btnBackImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBackImage.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnBackImage.Location = New System.Drawing.Point(524, 37)
        Me.btnBackImage.Name = "btnBackImage"
        Me.btnBackImage.Size = New System.Drawing.Size(18, 18)
        Me.btnBackImage.TabIndex = 26
        Me.btnBackImage.Text = "0"
        Me.btnBackImage.UseVisualStyleBackColor = True
        '
        'btnPasteDist
        '
        Me.btnPasteDist.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPasteDist.Location = New System.Drawing.Point(610, 31)
        Me.btnPasteDist.Name = "btnPasteDist"
        Me.btnPasteDist.Size = New System.Drawing.Size(73, 24)
        Me.btnPasteDist.TabIndex = 32
        Me.btnPasteDist.Text = "Paste"
        Me.btnPasteDist.UseVisualStyleBackColor = True
        '
        'btnPasteMask
        '
        Me.btnPasteMask.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnPasteMask.Location = New System.Drawing.Point(349, 31)
        Me.btnPasteMask.Name = "btnPasteMask"
        Me.btnPasteMask.Size = New System.Drawing.Size(73, 24)
        Me.btnPasteMask.TabIndex = 31
        Me.btnPasteMask.Text = "Paste"
        Me.btnPasteMask.UseVisualStyleBackColor = True
        '
        'btnPasteSrc
        '
        Me.btnPasteSrc.Location = New System.Drawing.Point(97, 31)
        Me.btnPasteSrc.Name = "btnPasteSrc"
        Me.btnPasteSrc.Size = New System.Drawing.Size(73, 24)
        Me.btnPasteSrc.TabIndex = 30
        Me.btnPasteSrc.Text = "Paste"
        Me.btnPasteSrc.UseVisualStyleBackColor = True
        '
        'btnCopyDist
        '
        Me.btnCopyDist.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopyDist.Location = New System.Drawing.Point(689, 31)
        Me.btnCopyDist.Name = "btnCopyDist"
        Me.btnCopyDist.Size = New System.Drawing.Size(73, 24)
        Me.btnCopyDist.TabIndex = 29
        Me.btnCopyDist.Text = "Copy"
        Me.btnCopyDist.UseVisualStyleBackColor = True
        '
        'btnCopyMask
        '
        Me.btnCopyMask.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCopyMask.Location = New System.Drawing.Point(428, 31)
        Me.btnCopyMask.Name = "btnCopyMask"
        Me.btnCopyMask.Size = New System.Drawing.Size(73, 24)
        Me.btnCopyMask.TabIndex = 28
        Me.btnCopyMask.Text = "Copy"
        Me.btnCopyMask.UseVisualStyleBackColor = True
        '
        'btnCopySrc
        '
        Me.btnCopySrc.Location = New System.Drawing.Point(176, 31)
        Me.btnCopySrc.Name = "btnCopySrc"
        Me.btnCopySrc.Size = New System.Drawing.Size(73, 24)
        Me.btnCopySrc.TabIndex = 27
        Me.btnCopySrc.Text = "Copy"
        Me.btnCopySrc.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label4.Location = New System.Drawing.Point(201, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(2, 84)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Label4"
        '
        'chkBorder
        '
        Me.chkBorder.AutoSize = True
        Me.chkBorder.Checked = True
        Me.chkBorder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBorder.Location = New System.Drawing.Point(352, 36)
        Me.chkBorder.Name = "chkBorder"
        Me.chkBorder.Size = New System.Drawing.Size(128, 16)
        Me.chkBorder.TabIndex = 25
        Me.chkBorder.Text = "画像の端はぼかさない"
        Me.chkBorder.UseVisualStyleBackColor = True
        '
        'frmMaskAlpha
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 551)
        Me.Controls.Add(Me.btnPasteDist)
        Me.Controls.Add(Me.btnPasteMask)
        Me.Controls.Add(Me.btnPasteSrc)
        Me.Controls.Add(Me.btnCopyDist)
        Me.Controls.Add(Me.btnCopyMask)
        Me.Controls.Add(Me.btnCopySrc)
        Me.Controls.Add(Me.btnBackImage)
        Me.Controls.Add(Me.pnlM2A)
        Me.Controls.Add(Me.statusbar)
        Me.Controls.Add(Me.pnlA2M)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnLoadDist)
        Me.Controls.Add(Me.btnLoadMask)
        Me.Controls.Add(Me.btnLoadSrc)
        Me.Controls.Add(Me.btnSaveDist)
        Me.Controls.Add(Me.btnSaveMask)
        Me.Controls.Add(Me.btnSaveSrc)
        Me.Controls.Add(Me.picDist)
        Me.Controls.Add(Me.picMask)
        Me.Controls.Add(Me.picSrc)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(782, 568)
        Me.Name = "frmMaskAlpha"
        Me.Text = "マスク画像←→アルファ画像"
        CType(Me.picSrc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMask, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlA2M.ResumeLayout(False)
        Me.pnlA2M.PerformLayout()
        Me.statusbar.ResumeLayout(False)
        Me.statusbar.PerformLayout()
        Me.pnlM2A.ResumeLayout(False)
        Me.pnlM2A.PerformLayout()
        CType(Me.nupS2MBackColorRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnMask2Alpha As System.Windows.Forms.Button
    Friend WithEvents picSrc As System.Windows.Forms.PictureBox
    Friend WithEvents picMask As System.Windows.Forms.PictureBox
    Friend WithEvents picDist As System.Windows.Forms.PictureBox
    Friend WithEvents btnAlpha2Mask As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnSaveSrc As System.Windows.Forms.Button
    Friend WithEvents btnSaveMask As System.Windows.Forms.Button
    Friend WithEvents btnSaveDist As System.Windows.Forms.Button
    Friend WithEvents btnLoadDist As System.Windows.Forms.Button
    Friend WithEvents btnLoadMask As System.Windows.Forms.Button
    Friend WithEvents btnLoadSrc As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnMakeMask As System.Windows.Forms.Button
    Friend WithEvents lblS2MBackColorReset As System.Windows.Forms.Label
    Friend WithEvents lblS2MBackColor As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents chkA2MBackColor As System.Windows.Forms.CheckBox
    Friend WithEvents chkA2MLineColor As System.Windows.Forms.CheckBox
    Friend WithEvents lblA2MBackColor As System.Windows.Forms.Label
    Friend WithEvents lblA2MLineColor As System.Windows.Forms.Label
    Friend WithEvents pnlA2M As System.Windows.Forms.Panel
    Friend WithEvents statusbar As System.Windows.Forms.StatusStrip
    Friend WithEvents lblMsg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlM2A As System.Windows.Forms.Panel
    Friend WithEvents btnCutMask As System.Windows.Forms.Button
    Friend WithEvents DeleteMask As System.Windows.Forms.Button
    Friend WithEvents btnBackImage As System.Windows.Forms.Button
    Friend WithEvents btnAAmask As System.Windows.Forms.Button
    Friend WithEvents btnExpMask As System.Windows.Forms.Button
    Friend WithEvents btnPasteDist As System.Windows.Forms.Button
    Friend WithEvents btnPasteMask As System.Windows.Forms.Button
    Friend WithEvents btnPasteSrc As System.Windows.Forms.Button
    Friend WithEvents btnCopyDist As System.Windows.Forms.Button
    Friend WithEvents btnCopyMask As System.Windows.Forms.Button
    Friend WithEvents btnCopySrc As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nupS2MBackColorRange As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkBorder As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
