<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_D41_002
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D41_002))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnSansyo = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblKoumokuList = New System.Windows.Forms.Label()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.lblSyuSoukoRm = New System.Windows.Forms.Label()
        Me.lblSyuSouko_Title = New System.Windows.Forms.Label()
        Me.txtSyuSoukoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTanaYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.chkFrom2 = New MiteRio.Ctl_ColorCheck()
        Me.txtFilePath = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.txtSyuSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanaYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilePath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(518, 219)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(125, 26)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(387, 219)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(125, 26)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "取込実行(F5)"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnSansyo
        '
        Me.btnSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSansyo.ForeColor = System.Drawing.Color.White
        Me.btnSansyo.Location = New System.Drawing.Point(538, 32)
        Me.btnSansyo.Name = "btnSansyo"
        Me.btnSansyo.Size = New System.Drawing.Size(75, 23)
        Me.btnSansyo.TabIndex = 1
        Me.btnSansyo.TabStop = False
        Me.btnSansyo.Text = "参照"
        Me.btnSansyo.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(315, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "インポートする棚卸ファイルを指定してください"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(343, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "・タブ区切りのテキストファイルを指定してください"
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 137)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(371, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "・ファイルには以下の項目を設定してください（３項目）"
        '
        'lblKoumokuList
        '
        Me.lblKoumokuList.AutoSize = True
        Me.lblKoumokuList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKoumokuList.Location = New System.Drawing.Point(50, 189)
        Me.lblKoumokuList.Name = "lblKoumokuList"
        Me.lblKoumokuList.Padding = New System.Windows.Forms.Padding(3)
        Me.lblKoumokuList.Size = New System.Drawing.Size(323, 21)
        Me.lblKoumokuList.TabIndex = 10
        Me.lblKoumokuList.Text = "　商品コード　|　単品管理番号　|　棚卸数量  "
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(12, 34)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(70, 19)
        Me.lblDenNo_Title.TabIndex = 11
        Me.lblDenNo_Title.Text = "ファイル"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(12, 78)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(70, 19)
        Me.lblDenYmd_Title.TabIndex = 12
        Me.lblDenYmd_Title.Text = "棚卸日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSyuSoukoRm
        '
        Me.lblSyuSoukoRm.BackColor = System.Drawing.Color.Transparent
        Me.lblSyuSoukoRm.ForeColor = System.Drawing.Color.Black
        Me.lblSyuSoukoRm.Location = New System.Drawing.Point(350, 78)
        Me.lblSyuSoukoRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSyuSoukoRm.Name = "lblSyuSoukoRm"
        Me.lblSyuSoukoRm.Size = New System.Drawing.Size(80, 19)
        Me.lblSyuSoukoRm.TabIndex = 16
        Me.lblSyuSoukoRm.Text = "ＫＫＫＫＱ"
        Me.lblSyuSoukoRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyuSouko_Title
        '
        Me.lblSyuSouko_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSyuSouko_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyuSouko_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSyuSouko_Title.Location = New System.Drawing.Point(211, 78)
        Me.lblSyuSouko_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSyuSouko_Title.Name = "lblSyuSouko_Title"
        Me.lblSyuSouko_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblSyuSouko_Title.TabIndex = 15
        Me.lblSyuSouko_Title.Text = "棚卸倉庫"
        Me.lblSyuSouko_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSyuSoukoCd
        '
        Me.txtSyuSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSyuSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSyuSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSyuSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSyuSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSyuSoukoCd.Format = "Aa9#"
        Me.txtSyuSoukoCd.HighlightText = True
        Me.txtSyuSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSyuSoukoCd.Location = New System.Drawing.Point(292, 78)
        Me.txtSyuSoukoCd.MaxLength = 4
        Me.txtSyuSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSyuSoukoCd.Name = "txtSyuSoukoCd"
        Me.txtSyuSoukoCd.orgGenbaCdText = Nothing
        Me.txtSyuSoukoCd.orgHinBnrCd1Text = Nothing
        Me.txtSyuSoukoCd.orgHinBnrCd2Text = Nothing
        Me.txtSyuSoukoCd.orgHinBnrCd3Text = Nothing
        Me.txtSyuSoukoCd.orgInvalidCdClear = True
        Me.txtSyuSoukoCd.orgLabelNm1 = Nothing
        Me.txtSyuSoukoCd.orgLabelNm2 = Nothing
        Me.txtSyuSoukoCd.orgLabelRm = Me.lblSyuSoukoRm
        Me.txtSyuSoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSyuSoukoCd.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtSyuSoukoCd.orgNeedValidCheck = True
        Me.txtSyuSoukoCd.orgNeedZaikoYou = False
        Me.txtSyuSoukoCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtSyuSoukoCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSyuSoukoCd.orgTokskCdText = Nothing
        Me.txtSyuSoukoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSyuSoukoCd.TabIndex = 4
        Me.txtSyuSoukoCd.Text = "1234"
        '
        'txtTanaYmd
        '
        Me.txtTanaYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanaYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanaYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanaYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanaYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanaYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtTanaYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanaYmd.Location = New System.Drawing.Point(83, 78)
        Me.txtTanaYmd.Name = "txtTanaYmd"
        Me.txtTanaYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.StaticValue
        Me.txtTanaYmd.orgMaxValue = "9999/12/31"
        Me.txtTanaYmd.orgMinValue = "0001/01/01"
        Me.txtTanaYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTanaYmd.Size = New System.Drawing.Size(101, 19)
        Me.txtTanaYmd.TabIndex = 3
        Me.txtTanaYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'chkFrom2
        '
        Me.chkFrom2.AutoSize = True
        Me.chkFrom2.Location = New System.Drawing.Point(32, 57)
        Me.chkFrom2.Name = "chkFrom2"
        Me.chkFrom2.Size = New System.Drawing.Size(152, 17)
        Me.chkFrom2.TabIndex = 2
        Me.chkFrom2.Text = "２行目から読み込む"
        Me.chkFrom2.UseVisualStyleBackColor = True
        '
        'txtFilePath
        '
        Me.txtFilePath.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFilePath.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtFilePath.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFilePath.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFilePath.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFilePath.HighlightText = True
        Me.txtFilePath.Location = New System.Drawing.Point(83, 34)
        Me.txtFilePath.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(449, 19)
        Me.txtFilePath.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(399, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "・営業在庫数と棚卸数量に差異がある場合のみ、登録されます"
        '
        'FRM_D41_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(654, 258)
        Me.Controls.Add(Me.txtSyuSoukoCd)
        Me.Controls.Add(Me.lblSyuSoukoRm)
        Me.Controls.Add(Me.lblSyuSouko_Title)
        Me.Controls.Add(Me.txtTanaYmd)
        Me.Controls.Add(Me.lblDenYmd_Title)
        Me.Controls.Add(Me.lblDenNo_Title)
        Me.Controls.Add(Me.lblKoumokuList)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkFrom2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSansyo)
        Me.Controls.Add(Me.txtFilePath)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_D41_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "棚卸インポート"
        CType(Me.txtSyuSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanaYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilePath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtFilePath As MiteRio.Ctl_GcColorText
    Friend WithEvents btnSansyo As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkFrom2 As MiteRio.Ctl_ColorCheck
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblKoumokuList As System.Windows.Forms.Label
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtTanaYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblSyuSoukoRm As System.Windows.Forms.Label
    Friend WithEvents lblSyuSouko_Title As System.Windows.Forms.Label
    Friend WithEvents txtSyuSoukoCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
