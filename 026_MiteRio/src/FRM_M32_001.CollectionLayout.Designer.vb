Partial Class FRM_M32_001
    Inherits MiteRio.FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim NumberSignDisplayField1 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField()
        Dim NumberIntegerPartDisplayField1 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        Dim ListItem16 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem19 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem17 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem20 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem18 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem21 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem19 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem22 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem20 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem23 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem21 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem24 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem22 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem25 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem23 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem26 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem24 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem27 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem25 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem28 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem26 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem29 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem27 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem30 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem28 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem31 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim NumberSignDisplayField2 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField()
        Dim NumberIntegerPartDisplayField2 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        Dim ListItem29 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem32 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem30 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem33 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem31 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem34 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem32 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem35 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem33 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem36 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem34 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem37 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem35 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem38 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem36 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem39 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem37 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem40 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem38 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem41 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem39 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem42 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem40 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem43 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem41 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem44 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem42 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem45 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem43 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem46 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem44 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem47 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem45 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem48 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem46 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem49 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem47 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem50 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem48 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem51 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem49 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem52 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem50 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem53 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem51 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem54 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem52 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem55 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem53 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem56 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem54 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem57 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem55 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem58 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem56 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem59 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem57 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem60 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem58 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem61 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem59 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem62 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem60 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem63 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem61 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem64 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem62 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem65 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem63 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem66 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem64 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem67 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem65 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem68 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem66 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem69 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem67 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem70 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem68 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem71 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem69 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem72 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem70 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem73 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem71 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem74 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem72 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem75 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem73 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem76 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem74 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem77 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem75 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem78 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem76 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem79 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem77 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem80 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem78 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem81 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem79 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem82 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem80 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem83 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem81 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem84 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem82 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem85 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem83 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem86 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem84 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem87 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem85 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem88 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem86 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem89 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem87 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem90 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem88 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem91 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem89 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem92 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem90 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem93 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem91 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem94 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem92 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem95 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem93 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem96 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem94 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem97 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem95 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem98 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem96 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem99 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem97 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem100 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem98 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem101 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem99 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem102 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        chkOyaFl.Location = New System.Drawing.Point(111, 23)
        chkOyaFl.Name = "chkOyaFl"
        chkOyaFl.Size = New System.Drawing.Size(166, 17)
        chkOyaFl.TabIndex = 33
        chkOyaFl.Text = "請求先として使用する"
        chkOyaFl.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Label58.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label58.Location = New System.Drawing.Point(395, 88)
        Label58.Name = "Label58"
        Label58.Size = New System.Drawing.Size(2, 60)
        Label58.TabIndex = 228
        '
        'pnlSime
        '
        pnlSime.Controls.Add(Me.radSimeTuki)
        pnlSime.Controls.Add(Me.radSimeTudo)
        pnlSime.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        pnlSime.Location = New System.Drawing.Point(104, 63)
        pnlSime.Name = "pnlSime"
        pnlSime.Size = New System.Drawing.Size(184, 19)
        pnlSime.TabIndex = 40
        '
        'radSimeTuki
        '
        Me.radSimeTuki.AutoSize = True
        Me.radSimeTuki.BackColor = System.Drawing.Color.Transparent
        Me.radSimeTuki.Location = New System.Drawing.Point(9, 1)
        Me.radSimeTuki.Name = "radSimeTuki"
        Me.radSimeTuki.Size = New System.Drawing.Size(67, 17)
        Me.radSimeTuki.TabIndex = 0
        Me.radSimeTuki.TabStop = True
        Me.radSimeTuki.Text = "月締め"
        Me.radSimeTuki.UseVisualStyleBackColor = False
        '
        'radSimeTudo
        '
        Me.radSimeTudo.AutoSize = True
        Me.radSimeTudo.BackColor = System.Drawing.Color.Transparent
        Me.radSimeTudo.Location = New System.Drawing.Point(90, 1)
        Me.radSimeTudo.Name = "radSimeTudo"
        Me.radSimeTudo.Size = New System.Drawing.Size(81, 17)
        Me.radSimeTudo.TabIndex = 2
        Me.radSimeTudo.TabStop = True
        Me.radSimeTudo.Text = "都度請求"
        Me.radSimeTudo.UseVisualStyleBackColor = False
        '
        'Label75
        '
        Label75.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Label75.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Label75.ForeColor = System.Drawing.Color.Blue
        Label75.Location = New System.Drawing.Point(611, 21)
        Label75.Name = "Label75"
        Label75.Size = New System.Drawing.Size(95, 19)
        Label75.TabIndex = 120
        Label75.Text = "入金ｸﾞﾙｰﾌﾟ"
        Label75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label45
        '
        Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Label45.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Label45.ForeColor = System.Drawing.Color.Blue
        Label45.Location = New System.Drawing.Point(9, 63)
        Label45.Name = "Label45"
        Label45.Size = New System.Drawing.Size(95, 19)
        Label45.TabIndex = 120
        Label45.Text = "締切"
        Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label56
        '
        Label56.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Label56.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Label56.ForeColor = System.Drawing.Color.Blue
        Label56.Location = New System.Drawing.Point(416, 128)
        Label56.Name = "Label56"
        Label56.Size = New System.Drawing.Size(95, 19)
        Label56.TabIndex = 226
        Label56.Text = "臨時"
        Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSimeYmd1
        '
        Me.cboSimeYmd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        CType(Me.cboSimeYmd1, GrapeCity.Win.Editors.EditBase).ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.cboSimeYmd1.DropDown, GrapeCity.Win.Editors.DropDown).AllowResize = False
        Me.cboSimeYmd1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        CType(Me.cboSimeYmd1, GrapeCity.Win.Editors.EditBase).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CType(Me.cboSimeYmd1, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSimeYmd1.ListHeaderPane.Visible = False
        Me.cboSimeYmd1.Location = New System.Drawing.Point(104, 84)
        Me.cboSimeYmd1.Name = "cboSimeYmd1"
        CType(Me.cboSimeYmd1, GrapeCity.Win.Editors.EditBase).Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSimeYmd1.Size = New System.Drawing.Size(61, 19)
        Me.cboSimeYmd1.TabIndex = 41
        '
        'Label55
        '
        Label55.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Label55.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Label55.ForeColor = System.Drawing.Color.Blue
        Label55.Location = New System.Drawing.Point(416, 108)
        Label55.Name = "Label55"
        Label55.Size = New System.Drawing.Size(95, 19)
        Label55.TabIndex = 225
        Label55.Text = "常備"
        Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtYsn_r_day
        '
        Me.txtYsn_r_day.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        CType(Me.txtYsn_r_day, GrapeCity.Win.Editors.EditBase).ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtYsn_r_day.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtYsn_r_day.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        CType(Me.txtYsn_r_day, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYsn_r_day.Location = New System.Drawing.Point(512, 127)
        Me.txtYsn_r_day.Name = "txtYsn_r_day"
        Me.txtYsn_r_day.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtYsn_r_day.orgMaxValue = "9999/12/31"
        Me.txtYsn_r_day.orgMinValue = "0001/01/01"
        Me.txtYsn_r_day.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtYsn_r_day.Size = New System.Drawing.Size(99, 19)
        CType(Me.txtYsn_r_day.Spin, GrapeCity.Win.Editors.Spin).AllowSpin = False
        Me.txtYsn_r_day.TabIndex = 48
        Me.txtYsn_r_day.Value = Nothing
        '
        'txtYsn_t_day
        '
        Me.txtYsn_t_day.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        CType(Me.txtYsn_t_day, GrapeCity.Win.Editors.EditBase).ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtYsn_t_day.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtYsn_t_day.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        CType(Me.txtYsn_t_day, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYsn_t_day.Location = New System.Drawing.Point(512, 108)
        Me.txtYsn_t_day.Name = "txtYsn_t_day"
        Me.txtYsn_t_day.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtYsn_t_day.orgMaxValue = "9999/12/31"
        Me.txtYsn_t_day.orgMinValue = "0001/01/01"
        Me.txtYsn_t_day.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtYsn_t_day.Size = New System.Drawing.Size(99, 19)
        CType(Me.txtYsn_t_day.Spin, GrapeCity.Win.Editors.Spin).AllowSpin = False
        Me.txtYsn_t_day.TabIndex = 46
        Me.txtYsn_t_day.Value = Nothing
        '
        'Label29
        '
        Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label29.Location = New System.Drawing.Point(5, 151)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(745, 2)
        Label29.TabIndex = 188
        '
        'Label31
        '
        Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Label31.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Label31.ForeColor = System.Drawing.Color.Blue
        Label31.Location = New System.Drawing.Point(512, 89)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(98, 19)
        Label31.TabIndex = 222
        Label31.Text = "与信終了日"
        Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Label32.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Label32.ForeColor = System.Drawing.Color.Blue
        Label32.Location = New System.Drawing.Point(611, 89)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(135, 19)
        Label32.TabIndex = 196
        Label32.Text = "与信限度額"
        Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtYsn_t_gak
        '
        Me.txtYsn_t_gak.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtYsn_t_gak.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        NumberIntegerPartDisplayField1.GroupSizes = New Integer() {3, 3, 3, 0}
        Me.txtYsn_t_gak.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField1, NumberIntegerPartDisplayField1})
        Me.txtYsn_t_gak.Fields.DecimalPart.MaxDigits = 0
        Me.txtYsn_t_gak.Fields.IntegerPart.GroupSizes = New Integer(0) {}
        Me.txtYsn_t_gak.Fields.IntegerPart.MaxDigits = 12
        Me.txtYsn_t_gak.Fields.IntegerPart.MinDigits = 1
        Me.txtYsn_t_gak.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtYsn_t_gak.HighlightText = True
        CType(Me.txtYsn_t_gak, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYsn_t_gak.Location = New System.Drawing.Point(611, 108)
        Me.txtYsn_t_gak.Name = "txtYsn_t_gak"
        Me.txtYsn_t_gak.orgDisableArrowKeys = False
        Me.txtYsn_t_gak.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtYsn_t_gak.orgMaxValue = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.txtYsn_t_gak.orgMinValue = New Decimal(New Integer() {-727379969, 232, 0, -2147483648})
        Me.txtYsn_t_gak.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton7})
        Me.txtYsn_t_gak.Size = New System.Drawing.Size(135, 19)
        Me.txtYsn_t_gak.TabIndex = 47
        Me.txtYsn_t_gak.Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        '
        'DropDownButton7
        '
        Me.DropDownButton7.Name = "DropDownButton7"
        '
        'cboChuketM
        '
        Me.cboChuketM.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        CType(Me.cboChuketM, GrapeCity.Win.Editors.EditBase).ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.cboChuketM.DropDown, GrapeCity.Win.Editors.DropDown).AllowResize = False
        Me.cboChuketM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChuketM.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        CType(Me.cboChuketM, GrapeCity.Win.Editors.EditBase).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CType(Me.cboChuketM, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem19.Value = ""
        ListItem16.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem19})
        SubItem20.Value = "01"
        ListItem17.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem20})
        SubItem21.Value = "02"
        ListItem18.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem21})
        SubItem22.Value = "03"
        ListItem19.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem22})
        SubItem23.Value = "04"
        ListItem20.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem23})
        SubItem24.Value = "05"
        ListItem21.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem24})
        SubItem25.Value = "06"
        ListItem22.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem25})
        SubItem26.Value = "07"
        ListItem23.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem26})
        SubItem27.Value = "08"
        ListItem24.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem27})
        SubItem28.Value = "09"
        ListItem25.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem28})
        SubItem29.Value = "10"
        ListItem26.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem29})
        SubItem30.Value = "11"
        ListItem27.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem30})
        SubItem31.Value = "12"
        ListItem28.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem31})
        Me.cboChuketM.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem16, ListItem17, ListItem18, ListItem19, ListItem20, ListItem21, ListItem22, ListItem23, ListItem24, ListItem25, ListItem26, ListItem27, ListItem28})
        Me.cboChuketM.ListHeaderPane.Visible = False
        Me.cboChuketM.Location = New System.Drawing.Point(104, 105)
        Me.cboChuketM.Name = "cboChuketM"
        CType(Me.cboChuketM, GrapeCity.Win.Editors.EditBase).Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboChuketM.Size = New System.Drawing.Size(45, 19)
        Me.cboChuketM.TabIndex = 42
        '
        'txtYsn_r_gak
        '
        Me.txtYsn_r_gak.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtYsn_r_gak.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        NumberIntegerPartDisplayField2.GroupSizes = New Integer() {3, 3, 3, 0}
        Me.txtYsn_r_gak.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField2, NumberIntegerPartDisplayField2})
        Me.txtYsn_r_gak.Fields.DecimalPart.MaxDigits = 0
        Me.txtYsn_r_gak.Fields.IntegerPart.GroupSizes = New Integer(0) {}
        Me.txtYsn_r_gak.Fields.IntegerPart.MaxDigits = 12
        Me.txtYsn_r_gak.Fields.IntegerPart.MinDigits = 1
        Me.txtYsn_r_gak.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtYsn_r_gak.HighlightText = True
        CType(Me.txtYsn_r_gak, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYsn_r_gak.Location = New System.Drawing.Point(611, 127)
        Me.txtYsn_r_gak.Name = "txtYsn_r_gak"
        Me.txtYsn_r_gak.orgDisableArrowKeys = False
        Me.txtYsn_r_gak.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtYsn_r_gak.orgMaxValue = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.txtYsn_r_gak.orgMinValue = New Decimal(New Integer() {-727379969, 232, 0, -2147483648})
        Me.txtYsn_r_gak.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton8})
        Me.txtYsn_r_gak.Size = New System.Drawing.Size(135, 19)
        Me.txtYsn_r_gak.TabIndex = 49
        Me.txtYsn_r_gak.Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        '
        'DropDownButton8
        '
        Me.DropDownButton8.Name = "DropDownButton8"
        '
        'Label37
        '
        Label37.AutoSize = True
        Label37.Location = New System.Drawing.Point(150, 108)
        Label37.Name = "Label37"
        Label37.Size = New System.Drawing.Size(21, 13)
        Label37.TabIndex = 199
        Label37.Text = "月"
        '
        'btnYoteiKakunin
        '
        btnYoteiKakunin.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        btnYoteiKakunin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        btnYoteiKakunin.ForeColor = System.Drawing.Color.White
        btnYoteiKakunin.Location = New System.Drawing.Point(611, 62)
        btnYoteiKakunin.Name = "btnYoteiKakunin"
        btnYoteiKakunin.Size = New System.Drawing.Size(132, 25)
        btnYoteiKakunin.TabIndex = 219
        btnYoteiKakunin.TabStop = False
        btnYoteiKakunin.Text = "回収予定確認(&Y)"
        btnYoteiKakunin.UseVisualStyleBackColor = False
        '
        'Label35
        '
        Label35.AutoSize = True
        Label35.Location = New System.Drawing.Point(216, 108)
        Label35.Name = "Label35"
        Label35.Size = New System.Drawing.Size(21, 13)
        Label35.TabIndex = 200
        Label35.Text = "日"
        '
        'cboChuketD
        '
        Me.cboChuketD.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        CType(Me.cboChuketD, GrapeCity.Win.Editors.EditBase).ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.cboChuketD.DropDown, GrapeCity.Win.Editors.DropDown).AllowResize = False
        Me.cboChuketD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChuketD.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        CType(Me.cboChuketD, GrapeCity.Win.Editors.EditBase).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CType(Me.cboChuketD, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem32.Value = ""
        ListItem29.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem32})
        SubItem33.Value = "01"
        ListItem30.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem33})
        SubItem34.Value = "02"
        ListItem31.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem34})
        SubItem35.Value = "03"
        ListItem32.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem35})
        SubItem36.Value = "04"
        ListItem33.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem36})
        SubItem37.Value = "05"
        ListItem34.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem37})
        SubItem38.Value = "06"
        ListItem35.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem38})
        SubItem39.Value = "07"
        ListItem36.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem39})
        SubItem40.Value = "08"
        ListItem37.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem40})
        SubItem41.Value = "09"
        ListItem38.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem41})
        SubItem42.Value = "10"
        ListItem39.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem42})
        SubItem43.Value = "11"
        ListItem40.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem43})
        SubItem44.Value = "12"
        ListItem41.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem44})
        SubItem45.Value = "13"
        ListItem42.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem45})
        SubItem46.Value = "14"
        ListItem43.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem46})
        SubItem47.Value = "15"
        ListItem44.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem47})
        SubItem48.Value = "16"
        ListItem45.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem48})
        SubItem49.Value = "17"
        ListItem46.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem49})
        SubItem50.Value = "18"
        ListItem47.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem50})
        SubItem51.Value = "19"
        ListItem48.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem51})
        SubItem52.Value = "20"
        ListItem49.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem52})
        SubItem53.Value = "21"
        ListItem50.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem53})
        SubItem54.Value = "22"
        ListItem51.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem54})
        SubItem55.Value = "23"
        ListItem52.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem55})
        SubItem56.Value = "24"
        ListItem53.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem56})
        SubItem57.Value = "25"
        ListItem54.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem57})
        SubItem58.Value = "26"
        ListItem55.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem58})
        SubItem59.Value = "27"
        ListItem56.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem59})
        SubItem60.Value = "99"
        ListItem57.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem60})
        Me.cboChuketD.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem29, ListItem30, ListItem31, ListItem32, ListItem33, ListItem34, ListItem35, ListItem36, ListItem37, ListItem38, ListItem39, ListItem40, ListItem41, ListItem42, ListItem43, ListItem44, ListItem45, ListItem46, ListItem47, ListItem48, ListItem49, ListItem50, ListItem51, ListItem52, ListItem53, ListItem54, ListItem55, ListItem56, ListItem57})
        Me.cboChuketD.ListHeaderPane.Visible = False
        Me.cboChuketD.Location = New System.Drawing.Point(171, 105)
        Me.cboChuketD.Name = "cboChuketD"
        CType(Me.cboChuketD, GrapeCity.Win.Editors.EditBase).Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboChuketD.Size = New System.Drawing.Size(45, 19)
        Me.cboChuketD.TabIndex = 43
        '
        'cboHonketM
        '
        Me.cboHonketM.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        CType(Me.cboHonketM, GrapeCity.Win.Editors.EditBase).ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.cboHonketM.DropDown, GrapeCity.Win.Editors.DropDown).AllowResize = False
        Me.cboHonketM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHonketM.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        CType(Me.cboHonketM, GrapeCity.Win.Editors.EditBase).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CType(Me.cboHonketM, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem61.Value = ""
        ListItem58.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem61})
        SubItem62.Value = "01"
        ListItem59.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem62})
        SubItem63.Value = "02"
        ListItem60.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem63})
        SubItem64.Value = "03"
        ListItem61.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem64})
        SubItem65.Value = "04"
        ListItem62.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem65})
        SubItem66.Value = "05"
        ListItem63.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem66})
        SubItem67.Value = "06"
        ListItem64.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem67})
        SubItem68.Value = "07"
        ListItem65.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem68})
        SubItem69.Value = "08"
        ListItem66.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem69})
        SubItem70.Value = "09"
        ListItem67.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem70})
        SubItem71.Value = "10"
        ListItem68.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem71})
        SubItem72.Value = "11"
        ListItem69.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem72})
        SubItem73.Value = "12"
        ListItem70.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem73})
        Me.cboHonketM.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem58, ListItem59, ListItem60, ListItem61, ListItem62, ListItem63, ListItem64, ListItem65, ListItem66, ListItem67, ListItem68, ListItem69, ListItem70})
        Me.cboHonketM.ListHeaderPane.Visible = False
        Me.cboHonketM.Location = New System.Drawing.Point(104, 125)
        Me.cboHonketM.Name = "cboHonketM"
        CType(Me.cboHonketM, GrapeCity.Win.Editors.EditBase).Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHonketM.Size = New System.Drawing.Size(45, 19)
        Me.cboHonketM.TabIndex = 44
        '
        'txtHonketKaisyuCd
        '
        Me.txtHonketKaisyuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHonketKaisyuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        CType(Me.txtHonketKaisyuCd, GrapeCity.Win.Editors.EditBase).ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHonketKaisyuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHonketKaisyuCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHonketKaisyuCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHonketKaisyuCd.Format = "Aa9#"
        Me.txtHonketKaisyuCd.HighlightText = True
        CType(Me.txtHonketKaisyuCd, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHonketKaisyuCd.Location = New System.Drawing.Point(541, 42)
        Me.txtHonketKaisyuCd.MaxLength = 4
        Me.txtHonketKaisyuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHonketKaisyuCd.Name = "txtHonketKaisyuCd"
        Me.txtHonketKaisyuCd.orgGenbaCdText = Nothing
        Me.txtHonketKaisyuCd.orgGetSoukoZaikoNotNeed = True
        Me.txtHonketKaisyuCd.orgHinBnrCd1Text = Nothing
        Me.txtHonketKaisyuCd.orgHinBnrCd2Text = Nothing
        Me.txtHonketKaisyuCd.orgHinBnrCd3Text = Nothing
        Me.txtHonketKaisyuCd.orgInvalidCdClear = True
        Me.txtHonketKaisyuCd.orgLabelNm1 = Nothing
        Me.txtHonketKaisyuCd.orgLabelNm2 = Nothing
        Me.txtHonketKaisyuCd.orgLabelRm = Nothing
        Me.txtHonketKaisyuCd.orgNeedHinSyokeihiFl = -1
        Me.txtHonketKaisyuCd.orgNeedKeyDownSansyo = True
        Me.txtHonketKaisyuCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHonketKaisyuCd.orgNeedValidCheck = True
        Me.txtHonketKaisyuCd.orgNeedZaikoYou = False
        Me.txtHonketKaisyuCd.orgNotNeedZaikoYou = False
        Me.txtHonketKaisyuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHonketKaisyuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtHonketKaisyuCd.orgTokskCdText = Nothing
        Me.txtHonketKaisyuCd.Size = New System.Drawing.Size(60, 19)
        Me.txtHonketKaisyuCd.TabIndex = 39
        Me.txtHonketKaisyuCd.Text = "1234"
        '
        'Label78
        '
        Label78.AutoSize = True
        Label78.Location = New System.Drawing.Point(150, 128)
        Label78.Name = "Label78"
        Label78.Size = New System.Drawing.Size(21, 13)
        Label78.TabIndex = 203
        Label78.Text = "月"
        '
        'Label77
        '
        Label77.AutoSize = True
        Label77.Location = New System.Drawing.Point(216, 128)
        Label77.Name = "Label77"
        Label77.Size = New System.Drawing.Size(21, 13)
        Label77.TabIndex = 204
        Label77.Text = "日"
        '
        'cboHonketD
        '
        Me.cboHonketD.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        CType(Me.cboHonketD, GrapeCity.Win.Editors.EditBase).ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.cboHonketD.DropDown, GrapeCity.Win.Editors.DropDown).AllowResize = False
        Me.cboHonketD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHonketD.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        CType(Me.cboHonketD, GrapeCity.Win.Editors.EditBase).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CType(Me.cboHonketD, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem74.Value = ""
        ListItem71.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem74})
        SubItem75.Value = "01"
        ListItem72.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem75})
        SubItem76.Value = "02"
        ListItem73.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem76})
        SubItem77.Value = "03"
        ListItem74.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem77})
        SubItem78.Value = "04"
        ListItem75.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem78})
        SubItem79.Value = "05"
        ListItem76.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem79})
        SubItem80.Value = "06"
        ListItem77.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem80})
        SubItem81.Value = "07"
        ListItem78.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem81})
        SubItem82.Value = "08"
        ListItem79.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem82})
        SubItem83.Value = "09"
        ListItem80.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem83})
        SubItem84.Value = "10"
        ListItem81.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem84})
        SubItem85.Value = "11"
        ListItem82.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem85})
        SubItem86.Value = "12"
        ListItem83.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem86})
        SubItem87.Value = "13"
        ListItem84.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem87})
        SubItem88.Value = "14"
        ListItem85.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem88})
        SubItem89.Value = "15"
        ListItem86.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem89})
        SubItem90.Value = "16"
        ListItem87.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem90})
        SubItem91.Value = "17"
        ListItem88.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem91})
        SubItem92.Value = "18"
        ListItem89.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem92})
        SubItem93.Value = "19"
        ListItem90.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem93})
        SubItem94.Value = "20"
        ListItem91.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem94})
        SubItem95.Value = "21"
        ListItem92.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem95})
        SubItem96.Value = "22"
        ListItem93.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem96})
        SubItem97.Value = "23"
        ListItem94.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem97})
        SubItem98.Value = "24"
        ListItem95.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem98})
        SubItem99.Value = "25"
        ListItem96.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem99})
        SubItem100.Value = "26"
        ListItem97.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem100})
        SubItem101.Value = "27"
        ListItem98.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem101})
        SubItem102.Value = "99"
        ListItem99.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem102})
        Me.cboHonketD.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem71, ListItem72, ListItem73, ListItem74, ListItem75, ListItem76, ListItem77, ListItem78, ListItem79, ListItem80, ListItem81, ListItem82, ListItem83, ListItem84, ListItem85, ListItem86, ListItem87, ListItem88, ListItem89, ListItem90, ListItem91, ListItem92, ListItem93, ListItem94, ListItem95, ListItem96, ListItem97, ListItem98, ListItem99})
        Me.cboHonketD.ListHeaderPane.Visible = False
        Me.cboHonketD.Location = New System.Drawing.Point(171, 125)
        Me.cboHonketD.Name = "cboHonketD"
        CType(Me.cboHonketD, GrapeCity.Win.Editors.EditBase).Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHonketD.Size = New System.Drawing.Size(45, 19)
        Me.cboHonketD.TabIndex = 45
        '
        'Label46
        '
        Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Label46.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Label46.ForeColor = System.Drawing.Color.Blue
        Label46.Location = New System.Drawing.Point(9, 84)
        Label46.Name = "Label46"
        Label46.Size = New System.Drawing.Size(95, 19)
        Label46.TabIndex = 213
        Label46.Text = "締日"
        Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKaisyuCd1
        '
        Me.txtKaisyuCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKaisyuCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        CType(Me.txtKaisyuCd1, GrapeCity.Win.Editors.EditBase).ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCd1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKaisyuCd1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCd1.Format = "Aa9#"
        Me.txtKaisyuCd1.HighlightText = True
        CType(Me.txtKaisyuCd1, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCd1.Location = New System.Drawing.Point(141, 42)
        Me.txtKaisyuCd1.MaxLength = 4
        Me.txtKaisyuCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtKaisyuCd1.Name = "txtKaisyuCd1"
        Me.txtKaisyuCd1.orgGenbaCdText = Nothing
        Me.txtKaisyuCd1.orgGetSoukoZaikoNotNeed = True
        Me.txtKaisyuCd1.orgHinBnrCd1Text = Nothing
        Me.txtKaisyuCd1.orgHinBnrCd2Text = Nothing
        Me.txtKaisyuCd1.orgHinBnrCd3Text = Nothing
        Me.txtKaisyuCd1.orgInvalidCdClear = True
        Me.txtKaisyuCd1.orgLabelNm1 = Nothing
        Me.txtKaisyuCd1.orgLabelNm2 = Nothing
        Me.txtKaisyuCd1.orgLabelRm = Nothing
        Me.txtKaisyuCd1.orgNeedHinSyokeihiFl = -1
        Me.txtKaisyuCd1.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCd1.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtKaisyuCd1.orgNeedValidCheck = True
        Me.txtKaisyuCd1.orgNeedZaikoYou = False
        Me.txtKaisyuCd1.orgNotNeedZaikoYou = False
        Me.txtKaisyuCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd1.orgTokskCdText = Nothing
        Me.txtKaisyuCd1.Size = New System.Drawing.Size(60, 19)
        Me.txtKaisyuCd1.TabIndex = 36
        Me.txtKaisyuCd1.Text = "1234"
        '
        'Panel6
        '
        Panel6.Controls.Add(Me.txtBikou3)
        Panel6.Controls.Add(Me.Label81)
        Panel6.Controls.Add(Me.txtBikou2)
        Panel6.Controls.Add(Me.Label76)
        Panel6.Controls.Add(Me.Label2)
        Panel6.Controls.Add(Me.lblTanRm)
        Panel6.Controls.Add(Me.cboSiyoKbn)
        Panel6.Controls.Add(Me.cboKeisyoNm)
        Panel6.Controls.Add(Me.txtTelno)
        Panel6.Controls.Add(Me.Label14)
        Panel6.Controls.Add(Me.txtEigTntCd)
        Panel6.Controls.Add(Me.Label60)
        Panel6.Controls.Add(Me.txtFaxno)
        Panel6.Controls.Add(Me.txtGotantou)
        Panel6.Controls.Add(Me.txtAdr2)
        Panel6.Controls.Add(Me.txtAdr1)
        Panel6.Controls.Add(Me.txtKm)
        Panel6.Controls.Add(Me.txtMail)
        Panel6.Controls.Add(Me.txtUrl)
        Panel6.Controls.Add(Me.txtRm)
        Panel6.Controls.Add(Me.Label11)
        Panel6.Controls.Add(Me.cboJigyou)
        Panel6.Controls.Add(Me.txtNm1)
        Panel6.Controls.Add(Me.txtNm2)
        Panel6.Controls.Add(Me.txtPostNo)
        Panel6.Controls.Add(Me.btnMail)
        Panel6.Controls.Add(Me.btnUrl)
        Panel6.Controls.Add(Me.txtBikou)
        Panel6.Controls.Add(Me.Label43)
        Panel6.Controls.Add(Me.Label4)
        Panel6.Controls.Add(Me.Label42)
        Panel6.Controls.Add(Me.Label5)
        Panel6.Controls.Add(Me.Label6)
        Panel6.Controls.Add(Me.Label7)
        Panel6.Controls.Add(Me.Label9)
        Panel6.Controls.Add(Me.Label10)
        Panel6.Controls.Add(Me.Label22)
        Panel6.Controls.Add(Me.Label23)
        Panel6.Controls.Add(Me.Label27)
        Panel6.Controls.Add(Me.txtKeisyoNm)
        Panel6.Controls.Add(Me.Label15)
        Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Panel6.Location = New System.Drawing.Point(0, 0)
        Panel6.Name = "Panel6"
        Panel6.Size = New System.Drawing.Size(788, 287)
        Panel6.TabIndex = 0
        '
        'txtBikou3
        '
        Me.txtBikou3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBikou3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        CType(Me.txtBikou3, GrapeCity.Win.Editors.EditBase).ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou3.DropDown.AllowDrop = False
        Me.txtBikou3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou3.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtBikou3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBikou3.HighlightText = True
        CType(Me.txtBikou3, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou3.Location = New System.Drawing.Point(103, 224)
        Me.txtBikou3.MaxLength = 40
        Me.txtBikou3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtBikou3.Name = "txtBikou3"
        Me.txtBikou3.Size = New System.Drawing.Size(297, 19)
        Me.txtBikou3.TabIndex = 18
        Me.txtBikou3.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtBikou2
        '
        Me.txtBikou2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBikou2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        CType(Me.txtBikou2, GrapeCity.Win.Editors.EditBase).ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou2.DropDown.AllowDrop = False
        Me.txtBikou2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtBikou2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBikou2.HighlightText = True
        CType(Me.txtBikou2, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou2.Location = New System.Drawing.Point(104, 201)
        Me.txtBikou2.MaxLength = 40
        Me.txtBikou2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtBikou2.Name = "txtBikou2"
        Me.txtBikou2.Size = New System.Drawing.Size(297, 19)
        Me.txtBikou2.TabIndex = 17
        Me.txtBikou2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label76
        '
        Label76.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    End Sub

End Class
