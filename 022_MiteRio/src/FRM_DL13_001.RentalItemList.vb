' This partial form class builds a pickup slip for rental goods that are still out on loan. It
' looks up the site for the chosen customer and fills the site labels and the person-in-charge
' field. On request it queries shipments minus returns up to the pickup date and loads the
' outstanding quantities into spd1_Sheet1. Later it copies the ticked grid rows and the header
' text boxes into the shared gusrHikHd structure. The grid is shared state: any change of site
' empties it, and SetSpdDefine must run before SetToSpread_fromBd because it creates the columns
' and registers the named styles that method assigns.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class FRM_DL13_001
    Inherits FRM_COM01_001

#Region "定数定義"

    ''' <summary> ｽﾌﾟﾚｯﾄﾞの列定義 </summary>
    Public Enum enmCol As Integer
        ''' <summary>
        ''' Values run from 0 to 8 in declaration order. SetSpdDefine creates ListEnd (8) columns
        ''' and hides indexes ColCnt (6) and 7. Everything declared after ColCnt, including the slot
        ''' ColCnt itself, is therefore a hidden column, so a new visible column must be added
        ''' before ColCnt.
        ''' </summary>
        PrintCheck = 0
        HinCd
        HinNm1
        Sur
        Bikou
        SirskRm
        ColCnt
        '非表示
        SirskCd
        ''' <summary>
        ''' ListEnd must stay last because its value is used directly as the sheet's column count.
        ''' </summary>
        ListEnd
    End Enum
#End Region

#Region "変数定義"
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
    End Enum

#End Region

#Region "コントロール定義"

#End Region

#Region " 現場情報 "

    ''' <summary>
    ''' F4 or Space opens the site search. The third argument True is passed only here, where the
    ''' search is limited to SiyoOn. Enter instead normalizes the typed code, runs the same lookup
    ''' as Validating and moves the focus on.
    ''' </summary>
    Private Sub txtGenbaCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGenbaCd.KeyDown
        Dim rtn As Integer
        Dim ErrMsg As String = ""
        Try
            Select Case e.KeyCode
                Case Keys.F4, Keys.Space
                    ' Marking the key handled keeps the Space keystroke from being typed into the
                    ' code box.
                    e.Handled = True

                    ' Sites are searched under the customer code, so without one the search cannot
                    ' run.
                    If txtTokskCd.Text.Trim = "" Then
                        MessageBox.Show("得意先を指定してください", "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    ' A return of 0 means a site was chosen, and its data is read back from
                    ' FK02.gusrFK02_Genba. Any other result leaves the form unchanged.
                    rtn = FK02.FK02_Search_Genba(txtTokskCd.Text, txtGenbaCd.Text, True, FK02.FK02Siyokbn.SiyoOn)
                    If rtn = 0 Then
                        With FK02.gusrFK02_Genba
                            txtGenbaCd.Text = .GENBA_CD
                            lblGenbaRm.Text = .GENBA_RM
                            lblGenbaNm1_2.Text = .GENBA_NM1.Trim
                            lblGenbaPostNo.Text = .POST_NO.Trim
                            lblGenbaAdr1_2.Text = .ADR1.Trim
                            lblGenbaTel.Text = .TELNO.Trim

                            txtGotantou.Text = .GOTANTOU.Trim   '20210210 追加

                            ' Rows loaded for the previous site no longer apply, so the detail
                            ' grid is emptied.
                            spd1_Sheet1.RowCount = 0
                        End With
                    End If

                Case Keys.Return
                    e.Handled = True

                    ' A numeric code is left-padded to six digits, so "123" becomes "000123".
                    ' Non-numeric text is left as typed.
                    If IsNumeric(txtGenbaCd.Text) = True Then
                        txtGenbaCd.Text = txtGenbaCd.Text.PadLeft(6, "0"c)
                    End If

                    ' Passing Nothing works because the Validating handler never reads its event
                    ' argument.
                    txtGenbaCd_Validating(sender, Nothing)
                    e.Handled = True
                    ' Not e.Shift picks the direction, so Shift+Enter moves the focus back and
                    ' plain Enter moves it forward.
                    SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 is the current method, so the message names this class and handler. The
            ' dialog is shown in Finally so that a single path reports every error.
            ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The handler acts only when the user has edited the code. A hit fills the labels. A miss or
    ''' blank text clears them and resets the person in charge to the customer's value. In every
    ''' edited case the grid is emptied.
    ''' </summary>
    Private Sub txtGenbaCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtGenbaCd.Validating
        Dim rtn As Integer
        Dim ErrMsg As String = ""
        Try
            If txtGenbaCd.Modified = True Then
                If IsNumeric(txtGenbaCd.Text) = True Then
                    txtGenbaCd.Text = txtGenbaCd.Text.PadLeft(6, "0"c)
                End If
                If txtGenbaCd.Text <> "" Then
                    ' Unlike the key handler, this lookup passes False and SiyoAll, matching the
                    ' typed code against sites of any usage class.
                    rtn = FK02.FK02_Search_Genba(txtTokskCd.Text, txtGenbaCd.Text, False, FK02.FK02Siyokbn.SiyoAll)
                    If rtn = 0 Then
                        With FK02.gusrFK02_Genba
                            txtGenbaCd.Text = .GENBA_CD
                            lblGenbaRm.Text = .GENBA_RM
                            lblGenbaNm1_2.Text = .GENBA_NM1.Trim
                            lblGenbaPostNo.Text = .POST_NO.Trim
                            lblGenbaAdr1_2.Text = .ADR1.Trim
                            lblGenbaTel.Text = .TELNO.Trim

                            txtGotantou.Text = .GOTANTOU.Trim   '20210220 追加
                        End With
                    Else
                        txtGenbaCd.Text = ""
                        lblGenbaRm.Text = ""
                        lblGenbaNm1_2.Text = ""
                        lblGenbaPostNo.Text = ""
                        lblGenbaAdr1_2.Text = ""
                        lblGenbaTel.Text = ""

                        ' With no site, the person in charge falls back to the value held in
                        ' m_usrToksk for the current customer.
                        txtGotantou.Text = m_usrToksk.GOTANTOU  '20210220 追加
                    End If
                Else
                    txtGenbaCd.Text = ""
                    lblGenbaRm.Text = ""
                    lblGenbaNm1_2.Text = ""
                    lblGenbaPostNo.Text = ""
                    lblGenbaAdr1_2.Text = ""
                    lblGenbaTel.Text = ""

                    txtGotantou.Text = m_usrToksk.GOTANTOU  '20210210 追加
                End If
                ' The grid is cleared even when the user re-enters the same code, because only the
                ' Modified flag is checked.
                spd1_Sheet1.RowCount = 0
            End If

            ' Resetting the flag stops later focus changes from querying again and wiping the grid
            ' a second time.
            txtGenbaCd.Modified = False

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' ｻｲﾄﾞﾎﾞﾀﾝを持つ子コントロールのドロップダウンにドロップを許可します
    ''' </summary>
    ''' <param name="PI_Container">処理対象コントロール</param>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        ' Controls are walked recursively through Panels and GroupBoxes, including types derived
        ' from Panel, because the Select Case takes the first TypeOf match. Only Ctl_GcColorText
        ' boxes whose first side button is shown get drops enabled on their drop-down. Other
        ' control types are skipped.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        ' The count check guards the SideButtons(0) access for boxes that have no
                        ' side buttons.
                        If CType(ctl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If CType(ctl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                CType(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    Case TypeOf ctl Is System.Windows.Forms.Panel
                        If ctl.HasChildren Then
                            InitChildCtrlAllowDrop(ctl)
                        End If

                    Case TypeOf ctl Is System.Windows.Forms.GroupBox
                        If ctl.HasChildren Then
                            InitChildCtrlAllowDrop(ctl)
                        End If

                    Case Else
                        '未対応

                End Select
            Next
        Next

    End Sub

#Region " 貸出中商品読み込み "
    ''' <summary>
    ''' Each validation failure sets ErrMsg and exits, and the Finally block then shows the message.
    ''' When the grid has rows, the user must confirm before it is replaced.
    ''' </summary>
    Private Sub btnReadKasi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadKasi.Click
        Dim ErrMsg As String = ""
        Dim ds As New DataSet
        Dim HikHd As gtypHikHd
        Dim HikBd As gtypHikBd
        Try
            If txtTokskCd.Text.Trim = "" Then
                ErrMsg = "得意先を指定してください"
                ' The focus is moved to the field that still needs input.
                Me.ActiveControl = txtTokskCd
                Exit Sub
            End If

            If txtHiktoriYmd.Text.Trim = "" Then
                ErrMsg = "引取日を指定してください"
                Me.ActiveControl = txtHiktoriYmd
                Exit Sub
            End If

            If spd1_Sheet1.RowCount > 0 Then
                If MessageBox.Show("貸出中の商品を取得すると表示中の引取明細はクリアされますがよろしいですか？", "引取書", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            FK01.FK01_WriteOpeLog("貸出中取得", "得意先コード: " & txtTokskCd.Text & ", 現場コード: " & txtGenbaCd.Text & ", 引取日: " & txtHiktoriYmd.Text)

            ' The checkbox asks for one row per supplier, and txtSirskCd limits the rows to one
            ' supplier. On failure ReadKasiHin has already filled ErrMsg for the Finally block to
            ' show.
            If ReadKasiHin(chkSirskBetu.Checked, txtSirskCd.Text, ds, ErrMsg) < 0 Then
                Exit Sub
            End If

            ' An empty result leaves the current grid as it was and shows an information message
            ' instead of an error.
            If ds.Tables(0).Rows.Count = 0 Then
                MessageBox.Show("貸出中の商品はありません", "引取書", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            '明細広げる
            HikHd = New gtypHikHd
            ' A local header is used only to carry the rows to the grid; the shared gusrHikHd is
            ' not touched here.
            HikHd.Initialize()

            For Each Row As DataRow In ds.Tables(0).Rows
                HikBd = New gtypHikBd
                HikBd.Initialize()

                ' The quantity below is what is still out: for example, 10 shipped and 3 returned
                ' gives 7.
                HikBd.HIN_CD = CType(Row("HIN_CD"), String).Trim
                HikBd.HIN_NM1 = CType(Row("HIN_NM1"), String).Trim
                HikBd.KIKAKU = CType(Row("KIKAKU"), String).Trim

                '数量
                HikBd.SUR = CType(Row("SYUKKA_SUR"), Decimal) - CType(Row("HENK_SUR"), Decimal)

                HikBd.BIKOU = ""

                ' Without per-supplier grouping the query returns empty strings here, so these
                ' fields stay blank.
                HikBd.SIRSK_CD = CType(Row("SIRSK_CD"), String).Trim
                HikBd.SIRSK_RM = CType(Row("SIRSK_RM"), String).Trim

                HikHd.Bd.Add(HikBd)
            Next

            'ｽﾌﾟﾚｯﾄﾞにセット
            SetToSpread_fromBd(HikHd, ErrMsg)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 with PO_ds filled, or -255 with PO_ErrMsg set. Shipments for the customer and site
    ''' delivered on or before the pickup date are joined to their returns summed per shipment
    ''' number. Only shipments with an outstanding quantity, an item type class at or above Rental
    ''' and the item master flag equal to eisei are kept, then summed per item.
    ''' </summary>
    Private Function ReadKasiHin(ByVal PI_sirskBetu As Boolean, ByVal PI_SirskCd As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SQL As New System.Text.StringBuilder
        Dim rtn As Integer = -255
        Try
            '初期処理
            PO_ErrMsg = ""

            'SQL文
            SQL.Length = 0

            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" D08.HIN_CD ")
            SQL.AppendLine(" , D08.KIKAKU ")
            SQL.AppendLine(" , D08.HIN_NM1 AS HIN_NM1 ")
            If PI_sirskBetu Then
                SQL.AppendLine("  , D08.SIRSK_CD ")
                ' A missing supplier yields an empty name instead of NULL. The caller casts the
                ' column to String, which would fail on DBNull.
                SQL.AppendLine("  , IsNull(M42.SIRSK_RM, '') AS SIRSK_RM ")
            Else
                ' Constant empty columns keep the result shape the same in both modes, so the
                ' caller reads the same column names either way.
                SQL.AppendLine("  , '' AS SIRSK_CD ")
                SQL.AppendLine("  , '' AS SIRSK_RM ")
            End If
            SQL.AppendLine(" , SUM(D08.SYUKKA_SUR) AS SYUKKA_SUR ")
            ' A shipment with no returns gets NULL from the left join, and it is counted as 0
            ' returned.
            SQL.AppendLine(" , SUM(IsNull(HEN.HENK_SUR, 0)) AS HENK_SUR ")
            SQL.AppendLine("")
            SQL.AppendLine("FROM ")
            SQL.AppendLine("--------　出荷データ")
            SQL.AppendLine("D08_SYUKKA AS D08 ")
            SQL.AppendLine("--------　返却データSUM　")
            SQL.AppendLine("LEFT JOIN ")
            SQL.AppendLine(" (SELECT ")
            SQL.AppendLine("   D13.SYUKKA_DATA_NO, ")
            SQL.AppendLine("   SUM(D13.HENK_SUR) AS HENK_SUR ")
            SQL.AppendLine("  FROM ")
            SQL.AppendLine("   D13_HENKYAK AS D13 ")
            SQL.AppendLine("  WHERE ")
            ' Only returns dated on or before the pickup date are subtracted. Single quotes in the
            ' entered text are doubled inside the literal.
            SQL.AppendLine("   D13.HENK_YMD <= '" & txtHiktoriYmd.Text.Replace("'", "''") & "' AND ")
            SQL.AppendLine("   D13.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQL.AppendLine("  GROUP BY D13.SYUKKA_DATA_NO ")
            SQL.AppendLine("  ) AS HEN ON ")
            SQL.AppendLine(" HEN.SYUKKA_DATA_NO = D08.SYUKKA_DATA_NO ")
            SQL.AppendLine("--------　商品マスタ")
            SQL.AppendLine("LEFT JOIN M52_HIN AS M52 ON ")
            SQL.AppendLine(" M52.HIN_CD = D08.HIN_CD AND ")
            SQL.AppendLine(" M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQL.AppendLine("--------　商品種別マスタ")
            SQL.AppendLine("LEFT JOIN M62_HIN_SYU AS M62 ON ")
            SQL.AppendLine(" M62.HIN_SYU_CD = D08.HIN_SYU_CD AND ")
            SQL.AppendLine(" M62.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' The supplier master is joined when per-supplier output is requested, since its name
            ' is selected then, or when a supplier filter is given.
            If PI_sirskBetu OrElse PI_SirskCd.Trim <> "" Then
                SQL.AppendLine("--------　仕入先マスタ")
                SQL.AppendLine("LEFT JOIN M42_SIRSK AS M42 ON ")
                SQL.AppendLine(" M42.SIRSK_CD = D08.SIRSK_CD AND ")
                SQL.AppendLine(" M42.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End If
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" D08.TOKSK_CD = '" & txtTokskCd.Text.Replace("'", "''") & "' AND ")
            SQL.AppendLine(" D08.GENBA_CD = '" & txtGenbaCd.Text.Replace("'", "''") & "' AND ")
            If PI_SirskCd.Trim <> "" Then
                SQL.AppendLine(" D08.SIRSK_CD = '" & PI_SirskCd.Trim.Replace("'", "''") & "' AND ")
            End If
            SQL.AppendLine(" D08.HAIT_YMD <= '" & txtHiktoriYmd.Text.Replace("'", "''") & "' AND ")
            ' This filter applies per shipment row before grouping, so fully returned shipments
            ' add nothing to the sums.
            SQL.AppendLine(" (D08.SYUKKA_SUR - IsNull(HEN.HENK_SUR, 0)) > 0 AND ")
            '商品種別
            SQL.AppendLine(" M62.HIN_SYU_BNR >= " & FKDef.genmHinSyuBnr.Rental & " AND ")
            '納品時の引き取る商品
            SQL.AppendLine(" M52.NOUHIN_PRIN_FL = " & FKDef.genmNohinPrintFL.eisei & " AND ")
            SQL.AppendLine(" D08.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' SIRSK_RM is grouped as well as selected, because in per-supplier mode it is a
            ' non-aggregated column.
            SQL.AppendLine(" GROUP BY ")
            SQL.AppendLine("  D08.HIN_CD, ")
            SQL.AppendLine("  D08.KIKAKU, ")
            SQL.AppendLine("  D08.HIN_NM1 ")
            If PI_sirskBetu Then
                SQL.AppendLine(" ,  D08.SIRSK_CD ")
                SQL.AppendLine(" ,  M42.SIRSK_RM ")
            End If
            SQL.AppendLine(" ORDER BY ")
            ' Ordering by supplier first keeps each supplier's items together in the grid.
            If PI_sirskBetu Then
                SQL.AppendLine("  D08.SIRSK_CD ASC, ")
            End If
            SQL.AppendLine("  D08.HIN_CD ASC ")

            '取得実行
            If FK01.gcnnMain.ExecuteAdapter(SQL.ToString, PO_ds, "") < 0 Then
                ' A negative result from ExecuteAdapter counts as failure. Exit Try skips the
                ' success assignment, so -255 is returned.
                PO_ErrMsg = "貸出中商品の取得に失敗しました"
                Exit Try
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

        Return rtn
    End Function
#End Region

#Region " 画面 → 構造体 "
    ''' <summary>
    ''' gusrHikHd is rebuilt from scratch on each call. The header comes from the text boxes, and
    ''' only ticked rows become detail lines. HIK_MEI_SEQ is the grid row index plus 1, so unticked
    ''' rows leave gaps: ticking rows 0 and 2 gives sequences 1 and 3.
    ''' </summary>
    Private Function SetToStruct(ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        Try
            PO_ErrMsg = ""

            gusrHikHd = New gtypHikHd
            gusrHikHd.Initialize()

            '画面→ﾍｯﾀﾞｰ
            gusrHikHd.TOKSK_CD = txtTokskCd.Text.Trim
            gusrHikHd.TOKSK_NM1 = txtTokskNm1.Text.Trim
            gusrHikHd.TOKSK_NM2 = txtTokskNm2.Text.Trim
            gusrHikHd.GENBA_CD = txtGenbaCd.Text.Trim
            gusrHikHd.HIK_YMD = txtHiktoriYmd.Text.Trim
            ' A bare ":" with no digits counts as no time, and KIBOU_TIME keeps its initialized
            ' value.
            If txtKibouTime.Text.Trim <> ":" Then
                gusrHikHd.KIBOU_TIME = txtKibouTime.Text.Trim
            End If
            gusrHikHd.GOTANTOU = txtGotantou.Text.Trim
            gusrHikHd.TAN_CD = txtTanCd.Text.Trim
            gusrHikHd.MEMO_1 = txtMemo1.Text.Trim
            gusrHikHd.MEMO_2 = txtMemo2.Text.Trim
            gusrHikHd.MEMO_3 = txtMemo3.Text.Trim
            gusrHikHd.MEMO_4 = txtMemo4.Text.Trim

            'ｽﾌﾟﾚｯﾄﾞ→ﾃﾞｰﾀｾｯﾄ
            For iRow As Integer = 0 To spd1_Sheet1.RowCount - 1

                ' An empty check cell converts to False, so that row is left out.
                If CType(spd1_Sheet1.Cells(iRow, enmCol.PrintCheck).Value, Boolean) = True Then

                    Dim HikBd As New gtypHikBd
                    HikBd.Initialize()

                    '行番号
                    HikBd.HIK_MEI_SEQ = iRow + 1

                    '商品コード
                    HikBd.HIN_CD = spd1_Sheet1.Cells(iRow, enmCol.HinCd).Text
                    '品名1
                    HikBd.HIN_NM1 = spd1_Sheet1.Cells(iRow, enmCol.HinNm1).Text
                    '数量
                    HikBd.SUR = CType(spd1_Sheet1.Cells(iRow, enmCol.Sur).Value, Decimal)

                    '備考
                    HikBd.BIKOU = spd1_Sheet1.Cells(iRow, enmCol.Bikou).Text

                    '仕入先名
                    HikBd.SIRSK_RM = spd1_Sheet1.Cells(iRow, enmCol.SirskRm).Text
                    '仕入先CD
                    HikBd.SIRSK_CD = spd1_Sheet1.Cells(iRow, enmCol.SirskCd).Text

                    gusrHikHd.Bd.Add(HikBd)
                End If
            Next

            rtn = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
        Return rtn

    End Function

#End Region

#Region " 構造体 → 画面 "

    ''' <summary>
    ''' 引数で受け取った構造体データを画面にセットする（読み込み時)
    ''' </summary>
    ''' <param name="PI_HikHd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetToSpread_fromBd(ByRef PI_HikHd As gtypHikHd, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0, or -255 with PO_ErrMsg set. The sheet is resized to exactly the number of
        ' detail lines, every row starts ticked, item and supplier columns become read-only and
        ' skipped, and quantity and remarks stay editable.
        Dim rtn As Integer = -255
        Try
            PO_ErrMsg = ""
            With PI_HikHd

                '行数
                spd1_Sheet1.RowCount = PI_HikHd.Bd.Count
                ' These style names exist only after SetSpdDefine has registered them.
                spd1_Sheet1.Columns(enmCol.PrintCheck).StyleName = C_STYLENAME_DELCHK
                spd1_Sheet1.Columns(enmCol.HinCd).StyleName = C_STYLENAME_TEXT
                spd1_Sheet1.Columns(enmCol.HinNm1).StyleName = C_STYLENAME_TEXT
                spd1_Sheet1.Columns(enmCol.Bikou).StyleName = C_STYLENAME_TEXT
                spd1_Sheet1.Columns(enmCol.SirskRm).StyleName = C_STYLENAME_TEXT
                spd1_Sheet1.Columns(enmCol.SirskCd).StyleName = C_STYLENAME_TEXT

                spd1_Sheet1.Columns(enmCol.Sur).StyleName = C_STYLENAME_SUR
                ' With no lines the sheet stays empty, and the cell-state and active-cell steps
                ' are skipped because they address row 0.
                If PI_HikHd.Bd.Count > 0 Then

                    For iRow As Integer = 0 To PI_HikHd.Bd.Count - 1

                        ' Rows start ticked, so SetToStruct takes every loaded row unless the user
                        ' unticks it.
                        spd1_Sheet1.Cells(iRow, enmCol.PrintCheck).Value = True

                        Dim HikBd As New gtypHikBd
                        HikBd = PI_HikHd.Bd(iRow)

                        spd1_Sheet1.Cells(iRow, enmCol.HinCd).Text = HikBd.HIN_CD
                        spd1_Sheet1.Cells(iRow, enmCol.HinNm1).Text = HikBd.HIN_NM1
                        spd1_Sheet1.Cells(iRow, enmCol.Sur).Value = HikBd.SUR
                        spd1_Sheet1.Cells(iRow, enmCol.Bikou).Text = HikBd.BIKOU
                        spd1_Sheet1.Cells(iRow, enmCol.SirskRm).Text = HikBd.SIRSK_RM
                        spd1_Sheet1.Cells(iRow, enmCol.SirskCd).Text = HikBd.SIRSK_CD

                    Next

                    ' Each call covers one column from row 0 to the last row. The hidden supplier
                    ' code column gets no state because users cannot reach it.
                    SpdComm.SetCellState(spd1_Sheet1, 0, enmCol.HinCd, spd1_Sheet1.RowCount - 1, enmCol.HinCd, SpdComm.genmCellState.UnEditable_Skip)
                    SpdComm.SetCellState(spd1_Sheet1, 0, enmCol.HinNm1, spd1_Sheet1.RowCount - 1, enmCol.HinNm1, SpdComm.genmCellState.UnEditable_Skip)
                    SpdComm.SetCellState(spd1_Sheet1, 0, enmCol.SirskRm, spd1_Sheet1.RowCount - 1, enmCol.SirskRm, SpdComm.genmCellState.UnEditable_Skip)
                    SpdComm.SetCellState(spd1_Sheet1, 0, enmCol.Sur, spd1_Sheet1.RowCount - 1, enmCol.Sur, SpdComm.genmCellState.Editable_NoSkip)
                    SpdComm.SetCellState(spd1_Sheet1, 0, enmCol.Bikou, spd1_Sheet1.RowCount - 1, enmCol.Bikou, SpdComm.genmCellState.Editable_NoSkip)

                    '先頭行に移動
                    spd1.ActiveSheet.SetActiveCell(0, enmCol.Sur)    '20210519 修正

                    ' The first activate-and-scroll places the view at the top-left. Reactivating
                    ' the check column with Nearest then leaves the cursor on row 0's tick box
                    ' without scrolling away.
                    spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                    spd1.ActiveSheet.SetActiveCell(0, enmCol.PrintCheck)
                    spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                End If

            End With

            rtn = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
        Return rtn
    End Function

#End Region

#Region " スプレッドの初期設定 "
    ''' <summary>
    ''' Returns 0 on success or -255 after showing its own error dialog. It sets single-cell
    ''' selection and registers the check box, text, integer and quantity styles. A nonzero result
    ''' from any registration exits with SpdComm's message. It then sizes the sheet and hides the
    ''' columns that follow the visible ones.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim ErrMsg As String = ""
        Dim FunctionReturn As Integer = -255
        Try

            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)
            ' Block selection is turned off and selection is limited to one cell, so keyboard and
            ' mouse act on a single cell at a time.
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            spd1.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
            With spd1.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            spd1.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_DELCHK, ErrMsg, False, _
                FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, ErrMsg, 255, True, _
                FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Currency(spd1, _
                C_STYLENAME_INTEGER, 0, -99999999999.0#, 99999999999.0#, True, ErrMsg, True, True, True, _
                FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) _
                    <> 0 Then
                Exit Try
            End If
            ' Quantity cells show the number of decimal places held in FK01.gKetaSUR_SYOSU_DISP,
            ' within plus or minus 9999999.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, _
                                              FK01.gKetaSUR_SYOSU_DISP, -9999999.0#, 9999999.0#, True, ErrMsg, True, True, True, _
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) _
                    <> 0 Then
                Exit Try
            End If

            With spd1.ActiveSheet
                ' ListEnd (8) columns are created, and rows start at zero until data is loaded.
                .ColumnCount = enmCol.ListEnd
                .RowCount = 0

                ' The loop runs from index 7 down to 6, hiding the supplier code column and the
                ' ColCnt slot.
                For i As Integer = enmCol.ListEnd - 1 To enmCol.ColCnt Step -1
                    .Columns(i).Visible = False
                Next
            End With

            FunctionReturn = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return FunctionReturn

    End Function
#End Region

End Class
