<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents _B_BackCol As System.Windows.Forms.Button
    Friend WithEvents _B_End As System.Windows.Forms.Button
    Friend WithEvents _B_Go As System.Windows.Forms.Button
    Friend WithEvents _CB_256 As System.Windows.Forms.CheckBox
    Friend WithEvents _CB_BackTrans As System.Windows.Forms.CheckBox
    Friend WithEvents _CB_Dist As System.Windows.Forms.CheckBox
    Friend WithEvents _CB_NoGrow As System.Windows.Forms.CheckBox
    Friend WithEvents _CB_OvrWrt As System.Windows.Forms.CheckBox
    Friend WithEvents _CB_Space As System.Windows.Forms.CheckBox
    Friend WithEvents _CB_Trim As System.Windows.Forms.CheckBox
    Friend WithEvents _ColDlg As System.Windows.Forms.ColorDialog
    Friend WithEvents _GrpFmt As System.Windows.Forms.GroupBox
    Friend WithEvents _GrpOutFmt As System.Windows.Forms.GroupBox
    Friend WithEvents _GrpTrim As System.Windows.Forms.GroupBox
    Friend WithEvents _L01 As System.Windows.Forms.Label
    Friend WithEvents _L02 As System.Windows.Forms.Label
    Friend WithEvents _L03 As System.Windows.Forms.Label
    Friend WithEvents _L04 As System.Windows.Forms.Label
    Friend WithEvents _L05 As System.Windows.Forms.Label
    Friend WithEvents _L06 As System.Windows.Forms.Label
    Friend WithEvents _L07 As System.Windows.Forms.Label
    Friend WithEvents _L08 As System.Windows.Forms.Label
    Friend WithEvents _RB_BMP As System.Windows.Forms.RadioButton
    Friend WithEvents _RB_Gif As System.Windows.Forms.RadioButton
    Friend WithEvents _RB_Jpg As System.Windows.Forms.RadioButton
    Friend WithEvents _RB_Pct As System.Windows.Forms.RadioButton
    Friend WithEvents _RB_Pixel As System.Windows.Forms.RadioButton
    Friend WithEvents _RB_PNG As System.Windows.Forms.RadioButton
    Friend WithEvents _Sts As System.Windows.Forms.StatusStrip
    Friend WithEvents _StsMsg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _TT As System.Windows.Forms.ToolTip
    Friend WithEvents _TV As OzDirTV.OzDirTreeView
    Friend WithEvents _T_OutH As System.Windows.Forms.TextBox
    Friend WithEvents _T_OutW As System.Windows.Forms.TextBox
    Friend WithEvents _T_WndH As System.Windows.Forms.TextBox
    Friend WithEvents _T_WndW As System.Windows.Forms.TextBox
    Friend WithEvents _T_WndX As System.Windows.Forms.TextBox
    Friend WithEvents _T_WndY As System.Windows.Forms.TextBox
    Friend WithEvents _CB_Del As System.Windows.Forms.CheckBox
    Friend WithEvents _T_WrtQty As System.Windows.Forms.TextBox

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me._B_BackCol = New System.Windows.Forms.Button()
        Me._B_End = New System.Windows.Forms.Button()
        Me._B_Go = New System.Windows.Forms.Button()
        Me._CB_256 = New System.Windows.Forms.CheckBox()
        Me._CB_BackTrans = New System.Windows.Forms.CheckBox()
        Me._CB_Dist = New System.Windows.Forms.CheckBox()
        Me._CB_NoGrow = New System.Windows.Forms.CheckBox()
        Me._CB_OvrWrt = New System.Windows.Forms.CheckBox()
        Me._CB_Space = New System.Windows.Forms.CheckBox()
        Me._CB_Trim = New System.Windows.Forms.CheckBox()
        Me._ColDlg = New System.Windows.Forms.ColorDialog()
        Me._GrpFmt = New System.Windows.Forms.GroupBox()
        Me._RB_Pct = New System.Windows.Forms.RadioButton()
        Me._RB_Pixel = New System.Windows.Forms.RadioButton()
        Me._GrpOutFmt = New System.Windows.Forms.GroupBox()
        Me._RB_PNG = New System.Windows.Forms.RadioButton()
        Me._RB_Gif = New System.Windows.Forms.RadioButton()
        Me._RB_BMP = New System.Windows.Forms.RadioButton()
        Me._RB_Jpg = New System.Windows.Forms.RadioButton()
        Me._GrpTrim = New System.Windows.Forms.GroupBox()
        Me._T_WndX = New System.Windows.Forms.TextBox()
        Me._T_WndY = New System.Windows.Forms.TextBox()
        Me._T_WndH = New System.Windows.Forms.TextBox()
        Me._T_WndW = New System.Windows.Forms.TextBox()
        Me._L03 = New System.Windows.Forms.Label()
        Me._L05 = New System.Windows.Forms.Label()
        Me._L04 = New System.Windows.Forms.Label()
        Me._L06 = New System.Windows.Forms.Label()
        Me._L08 = New System.Windows.Forms.Label()
        Me._L01 = New System.Windows.Forms.Label()
        Me._L02 = New System.Windows.Forms.Label()
        Me._L07 = New System.Windows.Forms.Label()
        Me._Sts = New System.Windows.Forms.StatusStrip()
        Me._StsMsg = New System.Windows.Forms.ToolStripStatusLabel()
        Me._TT = New System.Windows.Forms.ToolTip(Me.components)
        Me._T_WrtQty = New System.Windows.Forms.TextBox()
        Me._TV = New OzDirTV.OzDirTreeView()
        Me._T_OutH = New System.Windows.Forms.TextBox()
        Me._T_OutW = New System.Windows.Forms.TextBox()
        Me._CB_Del = New System.Windows.Forms.CheckBox()
        Me._GrpFmt.SuspendLayout()
        Me._GrpOutFmt.SuspendLayout()
        Me._GrpTrim.SuspendLayout()
        Me._Sts.SuspendLayout()
        Me.SuspendLayout()
        '
        '_B_BackCol
        '
        Me._B_BackCol.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_BackCol.BackColor = System.Drawing.Color.Black
        Me._B_BackCol.Enabled = False
        Me._B_BackCol.ForeColor = System.Drawing.Color.White
        Me._B_BackCol.Location = New System.Drawing.Point(332, 4)
        Me._B_BackCol.Margin = New System.Windows.Forms.Padding(0)
        Me._B_BackCol.Name = "_B_BackCol"
        Me._B_BackCol.Size = New System.Drawing.Size(50, 24)
        Me._B_BackCol.TabIndex = 40
        Me._B_BackCol.Text = "背景色"
        Me._B_BackCol.UseVisualStyleBackColor = False
        '
        '_B_End
        '
        Me._B_End.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_End.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._B_End.Location = New System.Drawing.Point(339, 245)
        Me._B_End.Margin = New System.Windows.Forms.Padding(0)
        Me._B_End.Name = "_B_End"
        Me._B_End.Size = New System.Drawing.Size(71, 26)
        Me._B_End.TabIndex = 71
        Me._B_End.Text = "終了"
        '
        '_B_Go
        '
        Me._B_Go.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Go.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Go.Location = New System.Drawing.Point(339, 207)
        Me._B_Go.Margin = New System.Windows.Forms.Padding(0)
        Me._B_Go.Name = "_B_Go"
        Me._B_Go.Size = New System.Drawing.Size(71, 36)
        Me._B_Go.TabIndex = 70
        Me._B_Go.Text = "開始"
        '
        '_CB_256
        '
        Me._CB_256.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._CB_256.AutoSize = True
        Me._CB_256.Enabled = False
        Me._CB_256.Location = New System.Drawing.Point(333, 158)
        Me._CB_256.Margin = New System.Windows.Forms.Padding(0)
        Me._CB_256.Name = "_CB_256"
        Me._CB_256.Size = New System.Drawing.Size(54, 16)
        Me._CB_256.TabIndex = 61
        Me._CB_256.Text = "256色"
        Me._CB_256.UseVisualStyleBackColor = True
        '
        '_CB_BackTrans
        '
        Me._CB_BackTrans.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._CB_BackTrans.AutoSize = True
        Me._CB_BackTrans.Enabled = False
        Me._CB_BackTrans.Location = New System.Drawing.Point(334, 31)
        Me._CB_BackTrans.Margin = New System.Windows.Forms.Padding(0)
        Me._CB_BackTrans.Name = "_CB_BackTrans"
        Me._CB_BackTrans.Size = New System.Drawing.Size(72, 16)
        Me._CB_BackTrans.TabIndex = 41
        Me._CB_BackTrans.Text = "背景透明"
        Me._CB_BackTrans.UseVisualStyleBackColor = True
        '
        '_CB_Dist
        '
        Me._CB_Dist.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._CB_Dist.AutoSize = True
        Me._CB_Dist.Checked = True
        Me._CB_Dist.CheckState = System.Windows.Forms.CheckState.Checked
        Me._CB_Dist.Enabled = False
        Me._CB_Dist.Location = New System.Drawing.Point(222, 56)
        Me._CB_Dist.Margin = New System.Windows.Forms.Padding(0)
        Me._CB_Dist.Name = "_CB_Dist"
        Me._CB_Dist.Size = New System.Drawing.Size(82, 16)
        Me._CB_Dist.TabIndex = 7
        Me._CB_Dist.Text = "余白振分け"
        Me._CB_Dist.UseVisualStyleBackColor = True
        '
        '_CB_NoGrow
        '
        Me._CB_NoGrow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._CB_NoGrow.AutoSize = True
        Me._CB_NoGrow.Checked = True
        Me._CB_NoGrow.CheckState = System.Windows.Forms.CheckState.Checked
        Me._CB_NoGrow.Location = New System.Drawing.Point(222, 72)
        Me._CB_NoGrow.Margin = New System.Windows.Forms.Padding(0)
        Me._CB_NoGrow.Name = "_CB_NoGrow"
        Me._CB_NoGrow.Size = New System.Drawing.Size(77, 16)
        Me._CB_NoGrow.TabIndex = 8
        Me._CB_NoGrow.Text = "拡大しない"
        Me._CB_NoGrow.UseVisualStyleBackColor = True
        '
        '_CB_OvrWrt
        '
        Me._CB_OvrWrt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._CB_OvrWrt.AutoSize = True
        Me._CB_OvrWrt.Checked = True
        Me._CB_OvrWrt.CheckState = System.Windows.Forms.CheckState.Checked
        Me._CB_OvrWrt.Location = New System.Drawing.Point(222, 24)
        Me._CB_OvrWrt.Margin = New System.Windows.Forms.Padding(0)
        Me._CB_OvrWrt.Name = "_CB_OvrWrt"
        Me._CB_OvrWrt.Size = New System.Drawing.Size(86, 16)
        Me._CB_OvrWrt.TabIndex = 5
        Me._CB_OvrWrt.Text = "上書きしない"
        '
        '_CB_Space
        '
        Me._CB_Space.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._CB_Space.AutoSize = True
        Me._CB_Space.Location = New System.Drawing.Point(222, 40)
        Me._CB_Space.Margin = New System.Windows.Forms.Padding(0)
        Me._CB_Space.Name = "_CB_Space"
        Me._CB_Space.Size = New System.Drawing.Size(72, 16)
        Me._CB_Space.TabIndex = 6
        Me._CB_Space.Text = "余白付加"
        Me._CB_Space.UseVisualStyleBackColor = True
        '
        '_CB_Trim
        '
        Me._CB_Trim.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._CB_Trim.AutoSize = True
        Me._CB_Trim.Location = New System.Drawing.Point(30, 12)
        Me._CB_Trim.Margin = New System.Windows.Forms.Padding(0)
        Me._CB_Trim.Name = "_CB_Trim"
        Me._CB_Trim.Size = New System.Drawing.Size(57, 16)
        Me._CB_Trim.TabIndex = 20
        Me._CB_Trim.Text = "ﾄﾘﾐﾝｸﾞ"
        Me._CB_Trim.UseVisualStyleBackColor = True
        '
        '_GrpFmt
        '
        Me._GrpFmt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._GrpFmt.Controls.Add(Me._RB_Pct)
        Me._GrpFmt.Controls.Add(Me._RB_Pixel)
        Me._GrpFmt.Enabled = False
        Me._GrpFmt.Location = New System.Drawing.Point(27, 73)
        Me._GrpFmt.Margin = New System.Windows.Forms.Padding(0)
        Me._GrpFmt.Name = "_GrpFmt"
        Me._GrpFmt.Padding = New System.Windows.Forms.Padding(0)
        Me._GrpFmt.Size = New System.Drawing.Size(71, 50)
        Me._GrpFmt.TabIndex = 25
        Me._GrpFmt.TabStop = False
        Me._TT.SetToolTip(Me._GrpFmt, "単位")
        '
        '_RB_Pct
        '
        Me._RB_Pct.AutoSize = True
        Me._RB_Pct.Checked = True
        Me._RB_Pct.Location = New System.Drawing.Point(8, 28)
        Me._RB_Pct.Margin = New System.Windows.Forms.Padding(0)
        Me._RB_Pct.Name = "_RB_Pct"
        Me._RB_Pct.Size = New System.Drawing.Size(29, 16)
        Me._RB_Pct.TabIndex = 31
        Me._RB_Pct.TabStop = True
        Me._RB_Pct.Text = "%"
        Me._RB_Pct.UseVisualStyleBackColor = True
        '
        '_RB_Pixel
        '
        Me._RB_Pixel.AutoSize = True
        Me._RB_Pixel.Location = New System.Drawing.Point(8, 10)
        Me._RB_Pixel.Margin = New System.Windows.Forms.Padding(0)
        Me._RB_Pixel.Name = "_RB_Pixel"
        Me._RB_Pixel.Size = New System.Drawing.Size(54, 16)
        Me._RB_Pixel.TabIndex = 30
        Me._RB_Pixel.Text = "ﾋﾟｸｾﾙ"
        Me._RB_Pixel.UseVisualStyleBackColor = True
        '
        '_GrpOutFmt
        '
        Me._GrpOutFmt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._GrpOutFmt.Controls.Add(Me._RB_PNG)
        Me._GrpOutFmt.Controls.Add(Me._RB_Gif)
        Me._GrpOutFmt.Controls.Add(Me._RB_BMP)
        Me._GrpOutFmt.Controls.Add(Me._RB_Jpg)
        Me._GrpOutFmt.Location = New System.Drawing.Point(332, 49)
        Me._GrpOutFmt.Margin = New System.Windows.Forms.Padding(0)
        Me._GrpOutFmt.Name = "_GrpOutFmt"
        Me._GrpOutFmt.Padding = New System.Windows.Forms.Padding(0)
        Me._GrpOutFmt.Size = New System.Drawing.Size(78, 83)
        Me._GrpOutFmt.TabIndex = 42
        Me._GrpOutFmt.TabStop = False
        Me._GrpOutFmt.Text = "出力形式"
        '
        '_RB_PNG
        '
        Me._RB_PNG.AutoSize = True
        Me._RB_PNG.Location = New System.Drawing.Point(10, 61)
        Me._RB_PNG.Margin = New System.Windows.Forms.Padding(0)
        Me._RB_PNG.Name = "_RB_PNG"
        Me._RB_PNG.Size = New System.Drawing.Size(41, 16)
        Me._RB_PNG.TabIndex = 53
        Me._RB_PNG.Text = "png"
        Me._RB_PNG.UseVisualStyleBackColor = True
        '
        '_RB_Gif
        '
        Me._RB_Gif.AutoSize = True
        Me._RB_Gif.Location = New System.Drawing.Point(10, 45)
        Me._RB_Gif.Margin = New System.Windows.Forms.Padding(0)
        Me._RB_Gif.Name = "_RB_Gif"
        Me._RB_Gif.Size = New System.Drawing.Size(36, 16)
        Me._RB_Gif.TabIndex = 52
        Me._RB_Gif.Text = "gif"
        Me._RB_Gif.UseVisualStyleBackColor = True
        '
        '_RB_BMP
        '
        Me._RB_BMP.AutoSize = True
        Me._RB_BMP.Location = New System.Drawing.Point(10, 29)
        Me._RB_BMP.Margin = New System.Windows.Forms.Padding(0)
        Me._RB_BMP.Name = "_RB_BMP"
        Me._RB_BMP.Size = New System.Drawing.Size(44, 16)
        Me._RB_BMP.TabIndex = 51
        Me._RB_BMP.Text = "bmp"
        Me._RB_BMP.UseVisualStyleBackColor = True
        '
        '_RB_Jpg
        '
        Me._RB_Jpg.AutoSize = True
        Me._RB_Jpg.Checked = True
        Me._RB_Jpg.Location = New System.Drawing.Point(10, 13)
        Me._RB_Jpg.Margin = New System.Windows.Forms.Padding(0)
        Me._RB_Jpg.Name = "_RB_Jpg"
        Me._RB_Jpg.Size = New System.Drawing.Size(44, 16)
        Me._RB_Jpg.TabIndex = 50
        Me._RB_Jpg.TabStop = True
        Me._RB_Jpg.Text = "jpeg"
        Me._RB_Jpg.UseVisualStyleBackColor = True
        '
        '_GrpTrim
        '
        Me._GrpTrim.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._GrpTrim.Controls.Add(Me._T_WndX)
        Me._GrpTrim.Controls.Add(Me._T_WndY)
        Me._GrpTrim.Controls.Add(Me._T_WndH)
        Me._GrpTrim.Controls.Add(Me._T_WndW)
        Me._GrpTrim.Controls.Add(Me._GrpFmt)
        Me._GrpTrim.Controls.Add(Me._L03)
        Me._GrpTrim.Controls.Add(Me._L05)
        Me._GrpTrim.Controls.Add(Me._L04)
        Me._GrpTrim.Controls.Add(Me._L06)
        Me._GrpTrim.Controls.Add(Me._L08)
        Me._GrpTrim.Controls.Add(Me._CB_Trim)
        Me._GrpTrim.Location = New System.Drawing.Point(212, 116)
        Me._GrpTrim.Margin = New System.Windows.Forms.Padding(0)
        Me._GrpTrim.Name = "_GrpTrim"
        Me._GrpTrim.Padding = New System.Windows.Forms.Padding(0)
        Me._GrpTrim.Size = New System.Drawing.Size(116, 157)
        Me._GrpTrim.TabIndex = 10
        Me._GrpTrim.TabStop = False
        Me._GrpTrim.Text = "ﾄﾘﾐﾝｸﾞ"
        '
        '_T_WndX
        '
        Me._T_WndX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._T_WndX.Enabled = False
        Me._T_WndX.Location = New System.Drawing.Point(27, 55)
        Me._T_WndX.Margin = New System.Windows.Forms.Padding(0)
        Me._T_WndX.Name = "_T_WndX"
        Me._T_WndX.Size = New System.Drawing.Size(28, 19)
        Me._T_WndX.TabIndex = 23
        Me._T_WndX.Text = "0"
        Me._T_WndX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._TT.SetToolTip(Me._T_WndX, "切出し位置横(ｾﾝﾀｰで)")
        '
        '_T_WndY
        '
        Me._T_WndY.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._T_WndY.Enabled = False
        Me._T_WndY.Location = New System.Drawing.Point(80, 55)
        Me._T_WndY.Margin = New System.Windows.Forms.Padding(0)
        Me._T_WndY.Name = "_T_WndY"
        Me._T_WndY.Size = New System.Drawing.Size(28, 19)
        Me._T_WndY.TabIndex = 24
        Me._T_WndY.Text = "0"
        Me._T_WndY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._TT.SetToolTip(Me._T_WndY, "切出し位置縦(ｾﾝﾀｰで)")
        '
        '_T_WndH
        '
        Me._T_WndH.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._T_WndH.Enabled = False
        Me._T_WndH.Location = New System.Drawing.Point(80, 30)
        Me._T_WndH.Margin = New System.Windows.Forms.Padding(0)
        Me._T_WndH.Name = "_T_WndH"
        Me._T_WndH.Size = New System.Drawing.Size(28, 19)
        Me._T_WndH.TabIndex = 22
        Me._T_WndH.Text = "100"
        Me._T_WndH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._TT.SetToolTip(Me._T_WndH, "切出し高さ")
        '
        '_T_WndW
        '
        Me._T_WndW.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._T_WndW.Enabled = False
        Me._T_WndW.Location = New System.Drawing.Point(27, 30)
        Me._T_WndW.Margin = New System.Windows.Forms.Padding(0)
        Me._T_WndW.Name = "_T_WndW"
        Me._T_WndW.Size = New System.Drawing.Size(28, 19)
        Me._T_WndW.TabIndex = 21
        Me._T_WndW.Tag = ""
        Me._T_WndW.Text = "100"
        Me._T_WndW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._TT.SetToolTip(Me._T_WndW, "切出し幅")
        '
        '_L03
        '
        Me._L03.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._L03.AutoSize = True
        Me._L03.Location = New System.Drawing.Point(9, 34)
        Me._L03.Margin = New System.Windows.Forms.Padding(0)
        Me._L03.Name = "_L03"
        Me._L03.Size = New System.Drawing.Size(17, 12)
        Me._L03.TabIndex = 17
        Me._L03.Text = "幅"
        '
        '_L05
        '
        Me._L05.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._L05.AutoSize = True
        Me._L05.Location = New System.Drawing.Point(9, 59)
        Me._L05.Margin = New System.Windows.Forms.Padding(0)
        Me._L05.Name = "_L05"
        Me._L05.Size = New System.Drawing.Size(17, 12)
        Me._L05.TabIndex = 21
        Me._L05.Text = "横"
        '
        '_L04
        '
        Me._L04.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._L04.AutoSize = True
        Me._L04.Location = New System.Drawing.Point(56, 33)
        Me._L04.Margin = New System.Windows.Forms.Padding(0)
        Me._L04.Name = "_L04"
        Me._L04.Size = New System.Drawing.Size(25, 12)
        Me._L04.TabIndex = 16
        Me._L04.Text = "高さ"
        '
        '_L06
        '
        Me._L06.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._L06.AutoSize = True
        Me._L06.Location = New System.Drawing.Point(62, 58)
        Me._L06.Margin = New System.Windows.Forms.Padding(0)
        Me._L06.Name = "_L06"
        Me._L06.Size = New System.Drawing.Size(17, 12)
        Me._L06.TabIndex = 20
        Me._L06.Text = "縦"
        '
        '_L08
        '
        Me._L08.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._L08.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L08.Location = New System.Drawing.Point(9, 126)
        Me._L08.Margin = New System.Windows.Forms.Padding(0)
        Me._L08.Name = "_L08"
        Me._L08.Size = New System.Drawing.Size(99, 24)
        Me._L08.TabIndex = 22
        Me._L08.Text = "元画像をﾄﾘﾐﾝｸﾞしてからｻﾑﾈｲﾙにします"
        '
        '_L01
        '
        Me._L01.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._L01.AutoSize = True
        Me._L01.Location = New System.Drawing.Point(260, 5)
        Me._L01.Margin = New System.Windows.Forms.Padding(0)
        Me._L01.Name = "_L01"
        Me._L01.Size = New System.Drawing.Size(25, 12)
        Me._L01.TabIndex = 7
        Me._L01.Text = "高さ"
        '
        '_L02
        '
        Me._L02.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._L02.AutoSize = True
        Me._L02.Location = New System.Drawing.Point(206, 6)
        Me._L02.Margin = New System.Windows.Forms.Padding(0)
        Me._L02.Name = "_L02"
        Me._L02.Size = New System.Drawing.Size(17, 12)
        Me._L02.TabIndex = 8
        Me._L02.Text = "幅"
        '
        '_L07
        '
        Me._L07.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._L07.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L07.Location = New System.Drawing.Point(331, 135)
        Me._L07.Margin = New System.Windows.Forms.Padding(0)
        Me._L07.Name = "_L07"
        Me._L07.Size = New System.Drawing.Size(14, 29)
        Me._L07.TabIndex = 24
        Me._L07.Text = "品質"
        '
        '_Sts
        '
        Me._Sts.AutoSize = False
        Me._Sts.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Sts.GripMargin = New System.Windows.Forms.Padding(0)
        Me._Sts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StsMsg})
        Me._Sts.Location = New System.Drawing.Point(0, 280)
        Me._Sts.Name = "_Sts"
        Me._Sts.Size = New System.Drawing.Size(415, 28)
        Me._Sts.TabIndex = 11
        '
        '_StsMsg
        '
        Me._StsMsg.AutoSize = False
        Me._StsMsg.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StsMsg.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me._StsMsg.Margin = New System.Windows.Forms.Padding(0)
        Me._StsMsg.Name = "_StsMsg"
        Me._StsMsg.Size = New System.Drawing.Size(400, 28)
        Me._StsMsg.Spring = True
        Me._StsMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_T_WrtQty
        '
        Me._T_WrtQty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._T_WrtQty.Location = New System.Drawing.Point(345, 135)
        Me._T_WrtQty.Margin = New System.Windows.Forms.Padding(0)
        Me._T_WrtQty.Name = "_T_WrtQty"
        Me._T_WrtQty.Size = New System.Drawing.Size(28, 19)
        Me._T_WrtQty.TabIndex = 60
        Me._T_WrtQty.Tag = ""
        Me._T_WrtQty.Text = "90"
        Me._T_WrtQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._TT.SetToolTip(Me._T_WrtQty, "Jpeg書き出し品質")
        '
        '_TV
        '
        Me._TV.AllowDrop = True
        Me._TV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._TV.CheckBoxes = False
        Me._TV.FullRowSelect = False
        Me._TV.HideSelection = False
        Me._TV.ImageIndex = 0
        Me._TV.ImageKey = ""
        Me._TV.Indent = 19
        Me._TV.ItemHeight = 16
        Me._TV.LabelEdit = False
        Me._TV.LineColor = System.Drawing.Color.Black
        Me._TV.Location = New System.Drawing.Point(1, 4)
        Me._TV.Margin = New System.Windows.Forms.Padding(0)
        Me._TV.Name = "_TV"
        Me._TV.OzEnableHover = False
        Me._TV.OzEnableZip = False
        Me._TV.OzSelectedDirectory = Nothing
        Me._TV.OzSelectedDrive = Nothing
        Me._TV.PathSeparator = "\"
        Me._TV.Scrollable = True
        Me._TV.SelectedImageIndex = 0
        Me._TV.SelectedImageKey = ""
        Me._TV.SelectedNode = Nothing
        Me._TV.ShowLines = True
        Me._TV.ShowNodeToolTips = True
        Me._TV.ShowPlusMinus = True
        Me._TV.ShowRootLines = True
        Me._TV.Size = New System.Drawing.Size(204, 270)
        Me._TV.StateImageList = Nothing
        Me._TV.TabIndex = 1
        Me._TV.TreeViewNodeSorter = Nothing
        '
        '_T_OutH
        '
        Me._T_OutH.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._T_OutH.Location = New System.Drawing.Point(285, 2)
        Me._T_OutH.Margin = New System.Windows.Forms.Padding(0)
        Me._T_OutH.Name = "_T_OutH"
        Me._T_OutH.Size = New System.Drawing.Size(32, 19)
        Me._T_OutH.TabIndex = 4
        Me._T_OutH.Text = "120"
        Me._T_OutH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_T_OutW
        '
        Me._T_OutW.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._T_OutW.Location = New System.Drawing.Point(222, 2)
        Me._T_OutW.Margin = New System.Windows.Forms.Padding(0)
        Me._T_OutW.Name = "_T_OutW"
        Me._T_OutW.Size = New System.Drawing.Size(32, 19)
        Me._T_OutW.TabIndex = 3
        Me._T_OutW.Text = "120"
        Me._T_OutW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_CB_Del
        '
        Me._CB_Del.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._CB_Del.Checked = True
        Me._CB_Del.CheckState = System.Windows.Forms.CheckState.Checked
        Me._CB_Del.Location = New System.Drawing.Point(222, 88)
        Me._CB_Del.Margin = New System.Windows.Forms.Padding(0)
        Me._CB_Del.Name = "_CB_Del"
        Me._CB_Del.Size = New System.Drawing.Size(95, 28)
        Me._CB_Del.TabIndex = 9
        Me._CB_Del.Text = "元ﾌｧｲﾙが無ければ削除"
        Me._CB_Del.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CancelButton = Me._B_End
        Me.ClientSize = New System.Drawing.Size(415, 308)
        Me.Controls.Add(Me._GrpTrim)
        Me.Controls.Add(Me._T_WrtQty)
        Me.Controls.Add(Me._B_BackCol)
        Me.Controls.Add(Me._Sts)
        Me.Controls.Add(Me._GrpOutFmt)
        Me.Controls.Add(Me._T_OutW)
        Me.Controls.Add(Me._T_OutH)
        Me.Controls.Add(Me._B_End)
        Me.Controls.Add(Me._B_Go)
        Me.Controls.Add(Me._TV)
        Me.Controls.Add(Me._L02)
        Me.Controls.Add(Me._L01)
        Me.Controls.Add(Me._CB_BackTrans)
        Me.Controls.Add(Me._CB_256)
        Me.Controls.Add(Me._CB_Del)
        Me.Controls.Add(Me._CB_NoGrow)
        Me.Controls.Add(Me._CB_Dist)
        Me.Controls.Add(Me._CB_Space)
        Me.Controls.Add(Me._CB_OvrWrt)
        Me.Controls.Add(Me._L07)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OzMkTN"
        Me._GrpFmt.ResumeLayout(False)
        Me._GrpFmt.PerformLayout()
        Me._GrpOutFmt.ResumeLayout(False)
        Me._GrpOutFmt.PerformLayout()
        Me._GrpTrim.ResumeLayout(False)
        Me._GrpTrim.PerformLayout()
        Me._Sts.ResumeLayout(False)
        Me._Sts.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
