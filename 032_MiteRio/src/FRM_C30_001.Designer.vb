<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_C30_001
    Inherits FRM_COM01_001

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_C30_001))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.cboDelNend = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDelYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.cboDelNend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.txtDelYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 366)
        Me.pnlFoot.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.pnlFoot.Size = New System.Drawing.Size(1139, 62)
        Me.pnlFoot.TabIndex = 3
        '
        'btnF5
        '
        Me.btnF5.Text = "実行"
        '
        'btnF6
        '
        Me.btnF6.Text = "　"
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.pnlTitle.Size = New System.Drawing.Size(1139, 52)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblFrmTitle.Size = New System.Drawing.Size(581, 52)
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = "データ削除"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.Label4)
        Me.pnl1.Controls.Add(Me.txtDelYmd)
        Me.pnl1.Controls.Add(Me.Label3)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Controls.Add(Me.cboDelNend)
        Me.pnl1.Controls.Add(Me.Label2)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 52)
        Me.pnl1.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.pnl1.Size = New System.Drawing.Size(1139, 314)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(653, 5)
        Me.Ani_ProgressRev1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(114, 23)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'cboDelNend
        '
        Me.cboDelNend.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboDelNend.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboDelNend.DropDown.AllowResize = False
        Me.cboDelNend.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDelNend.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboDelNend.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboDelNend.ListHeaderPane.Height = 27
        Me.cboDelNend.ListHeaderPane.Visible = False
        Me.cboDelNend.Location = New System.Drawing.Point(174, 38)
        Me.cboDelNend.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboDelNend.Name = "cboDelNend"
        Me.cboDelNend.Padding = New System.Windows.Forms.Padding(1, 0, 1, 2)
        Me.GcShortcut1.SetShortcuts(Me.cboDelNend, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, CType((System.Windows.Forms.Keys.Return Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys)}, New Object() {Me.cboDelNend, Me.cboDelNend}, New String() {"ShortcutClear", "ApplyRecommendedValue"}))
        Me.cboDelNend.Size = New System.Drawing.Size(143, 29)
        Me.cboDelNend.Spin.AllowSpin = False
        Me.cboDelNend.TabIndex = 4
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(41, 37)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(143, 29)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "決算年月日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lblInfo)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(41, 100)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(880, 151)
        Me.Panel1.TabIndex = 5
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(19, 68)
        Me.lblInfo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(489, 20)
        Me.lblInfo.TabIndex = 1
        Me.lblInfo.Text = "※　ここの箇所は、オンプレとクラウド版で表示切替"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 31)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(369, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "※　削除したデータは元に戻せません。"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(326, 42)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(409, 20)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "選択した決算年月日以前のﾃﾞｰﾀを削除します"
        '
        'txtDelYmd
        '
        Me.txtDelYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDelYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDelYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDelYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDelYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDelYmd.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtDelYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDelYmd.Location = New System.Drawing.Point(174, 71)
        Me.txtDelYmd.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtDelYmd.Name = "txtDelYmd"
        Me.txtDelYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtDelYmd.orgMaxValue = "9999/12/31"
        Me.txtDelYmd.orgMinValue = "0001/01/01"
        Me.txtDelYmd.Padding = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.txtDelYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDelYmd.Size = New System.Drawing.Size(171, 29)
        Me.txtDelYmd.TabIndex = 7
        Me.txtDelYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        Me.txtDelYmd.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(356, 75)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(369, 20)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "テスト用－任意の日付を入れてください"
        Me.Label4.Visible = False
        '
        'FRM_C30_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 20.0!)
        Me.ClientSize = New System.Drawing.Size(1139, 428)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(558, 421)
        Me.Name = "FRM_C30_001"
        Me.Text = "データ削除"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        CType(Me.cboDelNend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtDelYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents lblInfo As Windows.Forms.Label
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents cboDelNend As Ctl_GcColorCombo
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents txtDelYmd As Ctl_GcColorDate
    Friend WithEvents Label4 As Windows.Forms.Label
End Class
