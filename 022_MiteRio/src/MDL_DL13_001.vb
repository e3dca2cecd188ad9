' Builds the two pickup documents for one pickup header and its detail rows by filling an Excel
' template through a VBReport CellReport, then previews or prints each result. PrintJikko_DL13
' drives the run. It resolves the template name and asks CheckZenkaiPritner which documents are
' enabled and on which printer. For each enabled document it calls PrintData_fromHikHd, which
' walks the detail rows and calls MakeNewPage_fromHikHd at every page or supplier break. Module
' fields carry state between these steps (current document title, template name, progress form,
' staff record), so the calls must run in that order. The ini and operation-setting helpers load
' and save the print check boxes and the quantity decimal-zero setting.
Imports System.Text
Imports System.Windows.Forms
Imports MiteRio.com
Imports FK01.FK01.Com01Def
Imports FK02.FK02.Com02Def

Imports AdvanceSoftware.VBReport

''' <summary>
''' 引取書
''' </summary>
Module MDL_DL13_001

    '------------------------------------------------------------------------------------
    'ini から情報を取得する
    '------------------------------------------------------------------------------------
    Private Const INI_SECTION As String = "FRM_DL13_001"

    ''' <summary>
    ''' The two titles also serve as VBReport document names and as the keys MakeNewPage_fromHikHd
    ''' uses to pick the template sheet, so renaming one changes which sheet is selected.
    ''' </summary>
    Public Const C_DOCUMENT_TITLE_HIKI_SEI As String = "引取確認書"
    Public Const C_DOCUMENT_TITLE_HIKI_HIKAE As String = "引取伝票 兼 検収確認書"

    ''' <summary>
    ''' Name of the sheet for the first document; it is also the caption of every message box in
    ''' this module.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "引取書"

    '引取伝票 兼 検収確認書
    Private Const C_XLS_SHEET_NM_KENSYU As String = "引取伝票 兼 検収確認書"

    ''' <summary>
    ''' Both sheets use this row count for Page.Repeat. The detail break uses C_DSN_MEISAI_CNT: with
    ''' 26, rows 1 to 26 go on page 1 and the 27th starts page 2.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 53      'デザイン用の１ページ行数。
    Private Const C_DSN_MEISAI_CNT As Integer = 26    'デザイン用の明細数

    ''' <summary>
    ''' One report object is shared by every document in a run, and its Error event is routed to
    ''' XlsxReport1_Error. Each document's Report.End must therefore run before the next document
    ''' starts.
    ''' </summary>
    Public WithEvents m_XlsxReport1 As New CellReport

    ''' <summary>
    ''' Set by PrintJikko_DL13 before any output; PrintData_fromHikHd opens it as the template.
    ''' </summary>
    Private m_ExcelTemplateNm As String
    ''' <summary>
    ''' 画面Joken構造体
    ''' </summary>
    Public m_Joken As New Joken

    Public m_JokenSql As New StringBuilder
    ''' <summary>
    ''' Progress form for the document being output. PrintData_fromHikHd sets its bar maximum
    ''' without a null check, so it must be created before that call.
    ''' </summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public m_ds As DataSet

    '前回選択プリンタ関連
    Public m_iniKeyInsatuOn() As String = {"ZenkaiOn_HikDen", "ZenkaiOn_HikDenKenSyu"}
    ''' <summary>
    ''' Index 0 belongs to the first title and index 1 to the second, matching wkPrintTitle and
    ''' m_chkInsatuOn; every loop here runs 0 to 1 over these pairs.
    ''' </summary>
    Public m_iniKeyPrinterNm() As String = {"ZenkaiPrinter_HikDen", "ZenkaiPrinter_HikDenKenSyu"}

    ''' <summary>
    ''' Supplied by the owning form. ReadIni_DL13, WriteIni_DL13 and CheckZenkaiPritner read both
    ''' elements, so both must be assigned before those calls.
    ''' </summary>
    Public m_chkInsatuOn(1) As Ctl_ColorCheck

    ''' <summary>
    ''' Title of the document being built; it names the report document, selects the sheet and
    ''' titles the preview.
    ''' </summary>
    Private m_nowDocNm As String

    ''' <summary>
    ''' Copied from the staff search in PrintData_fromHikHd and read by every page header, so it
    ''' describes the staff of the header being printed.
    ''' </summary>
    Private m_tanRec As New gtypTanto_Rec

    Public gusrHikHd As gtypHikHd

    'Excel用 m_Joken.HakkoKbn 値
    Public Enum enmHakkoKbn
        All = 0             '全て
        Yet = 1             '未発行
        Already = 2         '発行済
    End Enum

    ''' <summary>
    ''' 合計欄の小数点以下0または空白
    ''' </summary>
    Public Enum enmInjiDecimalZero
        Nasi = 0        '小数点以下０無し
        Zero = 1        '小数点以下０印字
        Space = 2       '小数点以下０は空白    
    End Enum

    ''' <summary>
    ''' マーク条件
    ''' </summary>
    Public Enum enmMark
        All = 0       '全て
        MarkOn = 1    'マーク有り
        MarkOff = 2   'マーク無し
    End Enum

    ''' <summary>
    ''' 条件
    ''' </summary>
    Public Structure Joken
        Public TokskCd As String
        Public TokskNm1 As String
        Public TokskNm2 As String
        Public GenbaCd As String
        Public GenbaNm1 As String
        Public GenbaNm2 As String
        Public PostNo As String
        Public Adr1 As String
        Public Adr2 As String
        Public TelNo As String
        Public Gotantou As String
        Public HikitoriYmd As String
        Public KibouTime As String
        Public TanCd As String
        Public TanNm As String
        Public Memo1 As String
        Public Memo2 As String
        Public Memo3 As String
        Public Memo4 As String
        ''' <summary>
        ''' Initialize sets Space here and then replaces it with the stored setting when that
        ''' setting can be read.
        ''' </summary>
        Public SurInjiDecZero As enmInjiDecimalZero

        '初期化
        Public Sub Initialize()
            Me.TokskCd = ""
            Me.TokskNm1 = ""
            Me.TokskNm2 = ""
            Me.GenbaCd = ""
            Me.GenbaNm1 = ""
            Me.GenbaNm2 = ""
            Me.PostNo = ""
            Me.Adr1 = ""
            Me.Adr2 = ""
            Me.TelNo = ""
            Me.Gotantou = ""
            Me.HikitoriYmd = ""
            Me.KibouTime = ""
            Me.TanCd = ""
            Me.TanNm = ""
            Me.Memo1 = ""
            Me.Memo2 = ""
            Me.Memo3 = ""
            Me.Memo4 = ""
            Me.SurInjiDecZero = enmInjiDecimalZero.Space

            ' ReadUnyo_Kyoyu writes to the module's m_Joken, not to Me. The stored setting
            ' therefore reaches this value only when Initialize is called on m_Joken itself.
            Call ReadUnyo_Kyoyu()
        End Sub

    End Structure

    ''' <summary>
    ''' 引取明細
    ''' </summary>
    Public Structure gtypHikBd
        Public HIK_DATA_NO As Integer
        Public HIK_MEI_SEQ As Integer
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public SIRSK_CD As String
        Public SUR As Decimal
        Public BIKOU As String
        Public SIRSK_RM As String

        '初期化
        Public Sub Initialize()
            Me.HIK_DATA_NO = 0
            Me.HIK_MEI_SEQ = 0
            Me.HIN_CD = ""
            Me.HIN_NM1 = ""
            Me.KIKAKU = ""
            Me.SIRSK_CD = ""
            Me.SUR = 0D
            Me.BIKOU = ""
            Me.SIRSK_RM = ""
        End Sub

        '複製
        Public Function Clone() As gtypHikBd
            ' MemberwiseClone copies each field of the boxed structure; the fields are numbers and
            ' strings, so the copy shares nothing that can be changed.
            Dim wkObj As Object = Me.MemberwiseClone()
            If wkObj Is Nothing Then
                Return Nothing
            End If
            Return CType(wkObj, gtypHikBd)
        End Function
    End Structure

    ''' <summary>
    ''' 引取ヘッダー
    ''' </summary>
    Public Structure gtypHikHd
        Public TOKSK_CD As String
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public GENBA_CD As String
        Public HIK_YMD As String
        Public KIBOU_TIME As String
        Public GOTANTOU As String
        Public TAN_CD As String
        Public MEMO_1 As String
        Public MEMO_2 As String
        Public MEMO_3 As String
        Public MEMO_4 As String
        Public LINE_CNT As Integer
        ''' <summary>
        ''' Detail rows in print order. PrintData_fromHikHd needs at least one row, and it starts a
        ''' new page whenever SIRSK_CD changes. Rows of the same supplier must be adjacent, or each
        ''' return to a supplier starts yet another page.
        ''' </summary>
        Public Bd As List(Of gtypHikBd)
        Public TAN_RM As String
        Public JIGYOU_RM As String
        Public HIK_TAN_RM As String

        '初期化
        Public Sub Initialize()
            Me.TOKSK_CD = ""
            Me.TOKSK_NM1 = ""
            Me.TOKSK_NM2 = ""
            Me.GENBA_CD = ""
            Me.HIK_YMD = ""
            Me.KIBOU_TIME = ""
            Me.GOTANTOU = ""
            Me.TAN_CD = ""
            Me.MEMO_1 = ""
            Me.MEMO_2 = ""
            Me.MEMO_3 = ""
            Me.MEMO_4 = ""
            Me.LINE_CNT = 0
            Me.Bd = New List(Of gtypHikBd)
            Me.Bd.Clear()
            Me.TAN_RM = ""
            Me.JIGYOU_RM = ""
            Me.HIK_TAN_RM = ""
        End Sub

        '複製（明細も複製する）
        Public Function Clone() As gtypHikHd
            Dim wkObj As Object = Me.MemberwiseClone()
            ' Bd must not be Nothing here (call Initialize first), because its Count is read in
            ' the loop below.
            Dim wkClone As gtypHikHd = If(wkObj Is Nothing, Nothing, CType(wkObj, gtypHikHd))
            Dim wkBdOrg As New List(Of gtypHikBd)
            Dim wkBdNew As New List(Of gtypHikBd)

            ' Each row is cloned twice, so the original and the copy end up with separate new
            ' lists. The original's Bd is replaced as well, so a list reference taken before Clone
            ' is no longer the original's list.
            For wkCnt As Integer = 0 To Bd.Count - 1
                wkBdOrg.Add(Bd(wkCnt).Clone())
                wkBdNew.Add(Bd(wkCnt).Clone())
            Next

            Bd = wkBdOrg
            wkClone.Bd = wkBdNew

            Return wkClone
        End Function
    End Structure


    ''' <summary>
    ''' 実行可否をチェックしながら出力
    ''' </summary>
    ''' <param name="PI_OwnerForm">フォーム名</param>
    ''' <param name="PI_Preview">プレビュー値</param>
    ''' <returns>0 or 0以外</returns>
    ''' <remarks></remarks>
    Public Function PrintJikko_DL13(ByRef PI_OwnerForm As Form, ByVal PI_Preview As Boolean, ByRef PI_HikHd As gtypHikHd, ByRef PI_tokskRec As gtypToksk_Rec, ByRef PI_genbaRec As gtypGenba_Rec, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the whole run completes. Early exits (missing template, no printer,
        ' build failure or cancel) return it with PO_ErrMsg possibly set.
        Dim wkSts As Integer = -255
        Dim wkPriterNm() As String = {"", ""}
        Dim wkPrintTitle() As String = {C_DOCUMENT_TITLE_HIKI_SEI, C_DOCUMENT_TITLE_HIKI_HIKAE}

        Try

            PO_ErrMsg = ""

            '呼び元のPGを使って帳票名を出力
            Dim wkPgNm As String = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.Name
            wkPgNm = wkPgNm.Replace("MDL_", "").Replace("_001", "")
            ' If GetPgNm fails it shows its own message and returns an empty string, which gives
            ' FkHb_ListFmtDL13_.xlsx.
            m_ExcelTemplateNm = "FkHb_ListFmt" & wkPgNm & "_" & GetPgNm(wkPgNm) & ".xlsx"

            'テンプレートファイル存在チェック
            If Com05.Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' Fills wkPriterNm with one printer per checked document; an empty entry means that
            ' document is skipped in the loop below.
            If CheckZenkaiPritner(PI_Preview, wkPriterNm, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            ' Outputs document 0 and then document 1. Each gets its own progress form,
            ' default-printer switch, report build and preview or print.
            For wkCnt As Integer = 0 To 1

                If wkPriterNm(wkCnt) = "" Then Continue For

                ' Must be set before PrintData_fromHikHd, which uses it as the document name and
                ' sheet key.
                m_nowDocNm = wkPrintTitle(wkCnt)

                ' The default printer is switched to the chosen one for this build; the Finally
                ' block restores gstrDefaultPrinterNm however the run ends.
                m_frmSyori = New FRM_COM09_001(PI_OwnerForm, True, {wkPrintTitle(wkCnt) & "　出力中"})

                '/*  プリンター選択  ***************************************************

                '全てのエリアが開放される時に呼ぶ
                Call FK01_SetDefaultPrinter(wkPriterNm(wkCnt))

                ' On failure wkSts stays -255 and the build's error text is returned; the Finally
                ' block closes the progress form and restores the default printer.
                If PrintData_fromHikHd(PI_HikHd, PI_tokskRec, PI_genbaRec, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                Try
                    ' The progress form is closed before the preview so it does not cover the
                    ' dialog, and focus goes back to the owner first.
                    If m_frmSyori IsNot Nothing Then
                        Call FK01_FncToTopGamen(PI_OwnerForm.Handle)
                        m_frmSyori.Close()
                        m_frmSyori = Nothing
                    End If
                Catch ex As Exception

                End Try

                'プレビュー処理
                Dim MID_FORM As New FRM_COM01_Preview(m_nowDocNm, gstrMyTmpDirNm & "\" & m_nowDocNm, wkPriterNm(wkCnt), True)
                MID_FORM.SetDocument(m_XlsxReport1.GetDocument(m_nowDocNm))
                If PI_Preview Then
                    If PI_OwnerForm IsNot Nothing Then
                        'プレビュー表示
                        MID_FORM.ShowDialog(PI_OwnerForm)
                    Else
                        'プレビュー表示
                        MID_FORM.ShowDialog()
                    End If
                Else
                    '印刷処理
                    MID_FORM.PrintDirect()
                End If
                MID_FORM.Dispose()
                MID_FORM = Nothing

            Next

            '終了処理
            wkSts = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with this module's type name and this
            ' method's name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            '全てのエリアが開放される時に呼ぶ
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            ' Acts only when the form is still open, which happens after an early exit inside the
            ' loop; errors while closing are ignored.
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(PI_OwnerForm.Handle)
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try

        Return wkSts
    End Function

    ''' <summary>
    ''' 選択された検索条件を元にSQL文を作成
    ''' (DL13_001(引取書)からの印字）
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        ' Clears the shared builder so repeated calls do not pile up conditions.
        m_JokenSql.Length = 0

        Dim wkSts As Integer = -255

        With m_Joken

            '------------------------------------------------------------------------------------------------
            '引取書（伝票、確認書）印字フラグが０以外
            m_JokenSql.AppendLine(" TK.HIKITORI_PRN_FL <> " & FKDef.genmHikitoriPrnFl.None & " AND ")

            '納品書印字フラグ（引取書印字時）
            m_JokenSql.AppendLine(" HN.NOUHIN_PRIN_FL = " & FKDef.genmNohinPrintFL.eisei & " AND ")

            '------------------------------------------------------------------------------------------------

            If .TokskCd <> "" Then
                ' Single quotes are doubled so the code stays inside the SQL literal. Each
                ' fragment, this one included, ends with AND, so the caller must add a further
                ' condition after the text. The aliases TK, HN and H belong to the caller's query.
                m_JokenSql.AppendLine(" H.TOKSK_CD = '" & .TokskCd.Replace("'", "''") & "' AND ")
            End If
        End With

        ' Nothing in this method sets any other status, so it returns 0 whenever it completes.
        wkSts = 0

        Return wkSts
    End Function

    ''' <summary>
    ''' Loads the shared operation setting for printing quantity decimal zeros into
    ''' m_Joken.SurInjiDecZero.
    ''' </summary>
    Sub ReadUnyo_Kyoyu()

        Dim wkErrMsg As String = ""

        Try

            Dim wkChouhyo_SUR_INJI_DEC_ZERO As String = ""

            FK01_GetUnyoInfoOne("DL13", "", "SUR_INJI_DEC_ZERO",
                                     wkChouhyo_SUR_INJI_DEC_ZERO, wkErrMsg)


            Try
                ' CType from a string parses a number, so 0, 1 and 2 map to the enum. An empty or
                ' non-numeric value throws, the error is swallowed and the previous value stays. A
                ' number outside 0 to 2 is stored as is and falls into Case Else when quantities
                ' are formatted.
                m_Joken.SurInjiDecZero = CType(wkChouhyo_SUR_INJI_DEC_ZERO, enmInjiDecimalZero)
            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Saves the setting as its integer text (Space becomes 2) so ReadUnyo_Kyoyu can parse it back;
    ''' failures are swallowed.
    ''' </summary>
    Sub WriteUnyo_Kyoyu()

        Dim wkErrMsg As String = ""

        Try

            FK01_WriteUnyoInfo("DL13", "", "SUR_INJI_DEC_ZERO", CType(m_Joken.SurInjiDecZero, Integer).ToString, wkErrMsg)

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' 引取ヘッダー・明細に保持している情報を元にデータを出力する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintData_fromHikHd(ByRef PI_HikHd As gtypHikHd, ByRef PI_tokskRec As gtypToksk_Rec, ByRef PI_genbaRec As gtypGenba_Rec, ByRef PO_ErrMsg As String) As Integer
        Dim wkSts As Integer = -255

        Try

            PO_ErrMsg = ""

            '担当者マスタの検索
            Call FK02_Search_Tanto(PI_HikHd.TAN_CD, False, FK02Siyokbn.SiyoAll, "", "")
            ' The staff search fills the global gusrFK02_Tanto, which is copied here. Every page
            ' header reads m_tanRec, so this must happen before the first page.
            m_tanRec.Initialize()
            m_tanRec = gusrFK02_Tanto

            With m_XlsxReport1

                ' Report.Start names the output after m_nowDocNm, which is how PrintJikko_DL13
                ' later fetches it for the preview.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                'レポート処理の開始
                .Report.Start(ReportMode.Speed, m_nowDocNm)

                'ファイル処理の開始
                .Report.File()

                '進捗度の最大値をセット
                '*****************************************************************
                'カウント対象値変更
                m_frmSyori.SetBarValue(PI_HikHd.Bd.Count - 1)
                '*****************************************************************

                '初期化
                Dim wkPageCnt As Integer = 1
                ' wkPagePosCnt is the row inside the repeated block of the current page and resets
                ' to 0 at each break; wkPageCnt is the number printed in the header.
                Dim wkPagePosCnt As Integer = 0

                '何ページ目か
                Call MakeNewPage_fromHikHd(wkPageCnt, PI_HikHd, PI_HikHd.Bd(0).SIRSK_CD, PI_tokskRec, PI_genbaRec)
                ' wkMeisaiCnt counts rows from the first one and is not reset at supplier breaks.
                ' Because of the Bd(0) read above, an empty Bd raises an exception, which the
                ' Catch turns into a message and -255.
                Dim wkMeisaiCnt As Integer = 1

                For wkHikRecCnt As Integer = 0 To PI_HikHd.Bd.Count - 1

                    Dim wkHikBd As gtypHikBd = PI_HikHd.Bd(wkHikRecCnt)

                    If wkHikRecCnt <> 0 Then
                        Dim wkBfSirskCd As String = PI_HikHd.Bd(wkHikRecCnt - 1).SIRSK_CD

                        ' Row index 26 sees wkMeisaiCnt 27, and 27 Mod 26 is 1, so it starts page
                        ' 2. The counter runs from the first row, so after a supplier break the
                        ' forced breaks still fall at rows 52, 78 and so on. When both conditions
                        ' hold, only one page is made.
                        If wkMeisaiCnt Mod C_DSN_MEISAI_CNT = 1 Then
                            wkPageCnt += 1
                            Call MakeNewPage_fromHikHd(wkPageCnt, PI_HikHd, wkHikBd.SIRSK_CD, PI_tokskRec, PI_genbaRec)
                            wkPagePosCnt = 0
                        Else
                            '仕入先が変わったら改ページ
                            If wkHikBd.SIRSK_CD <> wkBfSirskCd Then
                                ' The new page's header shows the new supplier, because the
                                ' current row's SIRSK_CD is passed in.
                                wkPageCnt += 1
                                Call MakeNewPage_fromHikHd(wkPageCnt, PI_HikHd, wkHikBd.SIRSK_CD, PI_tokskRec, PI_genbaRec)
                                wkPagePosCnt = 0
                            End If
                        End If
                    End If

                    '帳票がページブレイク等で交錯するためマージン指定しない。
                    .Cell("**商品コード", 0, wkPagePosCnt).Value = wkHikBd.HIN_CD.Trim
                    ' Cell offsets are relative to the repeated block, so wkPagePosCnt selects the
                    ' row on the page.
                    .Cell("**品名１＋単品管理番号", 0, wkPagePosCnt).Value = wkHikBd.HIN_NM1 & " " & wkHikBd.KIKAKU

                    ' A zero quantity leaves the cell empty.
                    If wkHikBd.SUR <> 0 Then
                        Dim wkSUR As String = wkHikBd.SUR.ToString

                        ' Zero and Space use the two formatting helpers as they are. Nasi and any
                        ' other value keep the zero-filled form when no decimals are shown.
                        ' Otherwise trailing zeros and then a bare point are removed, so text such
                        ' as 12.500 prints as 12.5 and 12.000 as 12.
                        Select Case m_Joken.SurInjiDecZero

                            Case enmInjiDecimalZero.Zero
                                .Cell("**数量", 0, wkPagePosCnt).Value = ToCurrency(ToEffectiveDigit_Zero(wkSUR, gKetaSUR_SYOSU_DISP))

                            Case enmInjiDecimalZero.Space
                                .Cell("**数量", 0, wkPagePosCnt).Value = ToCurrency(ToEffectiveDigit(wkSUR, gKetaSUR_SYOSU_DISP))
                            Case Else
                                If gKetaSUR_SYOSU_DISP = 0 Then
                                    .Cell("**数量", 0, wkPagePosCnt).Value = ToCurrency(ToEffectiveDigit_Zero(wkSUR, gKetaSUR_SYOSU_DISP))
                                Else
                                    .Cell("**数量", 0, wkPagePosCnt).Value = ToCurrency(ToEffectiveDigit_Zero(wkSUR, gKetaSUR_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                End If
                        End Select

                    End If

                    .Cell("**備考", 0, wkPagePosCnt).Value = wkHikBd.BIKOU

                    wkPagePosCnt += 1
                    wkMeisaiCnt += 1

                    ' DoEvents lets the progress form handle a click on its cancel button. On
                    ' cancel the method returns -255 with a message, and the Finally block still
                    ' closes the page and the report.
                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp()
                        '処理中止ﾎﾞﾀﾝが押下されたらﾙｰﾌﾟを抜ける
                        System.Windows.Forms.Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If

                Next

                'ページ処理の終了
                .Page.End()

                'ファイル処理の終了
                .Report.End()

            End With

            wkSts = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                ' These repeat the end calls so the report is closed after an exception or cancel;
                ' in the normal path they run a second time and any error is ignored.
                m_XlsxReport1.Page.End()
            Catch ex As Exception

            End Try

            Try
                m_XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

        End Try

        Return wkSts

    End Function

    ''' <summary>
    ''' ページを作成する(GtypHikHdのデータから印字）
    ''' </summary>
    ''' <param name="PI_PageNo">ページ番号</param>
    ''' <param name="PI_HikHd">引取書実績ヘッダー</param>
    ''' <param name="PI_SirskCd">仕入先コード</param>
    ''' <param name="PI_tokskRec">得意先情報</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeNewPage_fromHikHd(PI_PageNo As Integer, ByRef PI_HikHd As gtypHikHd, PI_SirskCd As String, ByRef PI_tokskRec As gtypToksk_Rec, ByRef PI_genbaRec As gtypGenba_Rec) As Boolean

        Dim wkMakeNewPage As Boolean = False '区分付新規ﾍﾟｰｼﾞ作成

        Dim wkSheetNm As String = ""
        Dim wkDsnPageRow As Integer = 0

        With m_XlsxReport1

            ' Each page after the first closes the previous page before starting;
            ' PrintData_fromHikHd closes the last page.
            If PI_PageNo <> 1 Then
                .Page.End()
            End If

            '出力帳票を区分（シート名、デザイン用のページ行数を変える）
            Select Case m_nowDocNm

                ' Both documents use the same page row count but different sheets; a title outside
                ' these two cases leaves the sheet name empty.
                Case C_DOCUMENT_TITLE_HIKI_SEI
                    wkSheetNm = C_XLS_SHEET_NM
                    wkDsnPageRow = C_DSN_PAGEROW

                Case C_DOCUMENT_TITLE_HIKI_HIKAE
                    wkSheetNm = C_XLS_SHEET_NM_KENSYU
                    wkDsnPageRow = C_DSN_PAGEROW

            End Select

            'ﾍﾟｰｼﾞ処理の開始
            .Page.Start(wkSheetNm, "1")
            'マージン指定が必要な場合の位置合わせ行
            .Page.Repeat(1, wkDsnPageRow)

            'ページNo
            .Cell("**Page", 0, 0).Value = PI_PageNo

            '会社
            .Cell("**自社名", 0, 0).Value = gstrKaiMei

            '事業所
            .Cell("**事業所名", 0, 0).Value = m_tanRec.JIGYOU_NM.Trim

            ' The office search fills the global gusrFK02_Jigyou from the staff's office code, and
            ' its three print texts are copied into every page header.
            Call FK02_Search_Jigyou(m_tanRec.JIGYOU_CD, False)
            .Cell("**印字文字１", 0, 0).Value = gusrFK02_Jigyou.PRINT_MOJI1.Trim
            .Cell("**印字文字２", 0, 0).Value = gusrFK02_Jigyou.PRINT_MOJI2.Trim
            .Cell("**印字文字３", 0, 0).Value = gusrFK02_Jigyou.PRINT_MOJI3.Trim


            'ヘッダー部
            '得意先コード
            .Cell("**得意先_コード", 0, 0).Value = "(" & PI_HikHd.TOKSK_CD & ")"
            '得意先名称1＋2＋敬称
            .Cell("**得意先_名称１＋２＋敬称", 0, 0).Value = PI_HikHd.TOKSK_NM1 & " " & PI_HikHd.TOKSK_NM2 & " " & PI_tokskRec.KEISYO_NM.Trim

            '現場（現場マスタより)
            If PI_genbaRec.ADR2 = "" Then
                ' A single-line address goes into the second address cell and leaves the first
                ' empty; the site names below follow the same rule.
                .Cell("**現場_住所２", 0, 0).Value = PI_genbaRec.ADR1
            Else
                .Cell("**現場_住所１", 0, 0).Value = PI_genbaRec.ADR1
                .Cell("**現場_住所２", 0, 0).Value = PI_genbaRec.ADR2
            End If

            If PI_genbaRec.GENBA_NM2 = "" Then
                .Cell("**現場_名称２", 0, 0).Value = PI_genbaRec.GENBA_NM1
            Else
                .Cell("**現場_名称１", 0, 0).Value = PI_genbaRec.GENBA_NM1
                .Cell("**現場_名称２", 0, 0).Value = PI_genbaRec.GENBA_NM2
            End If

            '現場コード
            If PI_HikHd.GENBA_CD <> "" Then
                ' The code is wrapped in parentheses only when present, so an empty code leaves
                ' the cell blank.
                .Cell("**現場_コード", 0, 0).Value = "(" & PI_HikHd.GENBA_CD & ")"
            End If

            '電話番号
            .Cell("**現場TEL", 0, 0).Value = PI_genbaRec.TELNO

            '引取日
            .Cell("**引取日", 0, 0).Value = Com06.Com06_DayFmt(PI_HikHd.HIK_YMD)


            '希望時間
            .Cell("**希望時間", 0, 0).Value = PI_HikHd.KIBOU_TIME

            '担当者名
            .Cell("**担当者名", 0, 0).Value = m_tanRec.TAN_NM
            '指定担当者名（引取確認書）
            If PI_HikHd.GOTANTOU.Trim <> "" Then
                ' The honorific is added only when a contact name is present, so a blank contact
                ' prints nothing.
                .Cell("**ご担当者名", 0, 0).Value = PI_HikHd.GOTANTOU.Trim & " 様"
            End If

            '引取メモ
            .Cell("**引取メモ", 0, 0).Value = PI_HikHd.MEMO_1 &
                                                        If(PI_HikHd.MEMO_2 <> "", vbCrLf & PI_HikHd.MEMO_2, "") &
                                                        If(PI_HikHd.MEMO_3 <> "", vbCrLf & PI_HikHd.MEMO_3, "") &
                                                        If(PI_HikHd.MEMO_4 <> "", vbCrLf & PI_HikHd.MEMO_4, "")


            '仕入先ヘッダーセット
            If PI_SirskCd.Trim = "" Then
            Else
                ' A blank supplier code skips the lookup and leaves the supplier cell empty;
                ' otherwise the search fills the global gusrFK02_Sirsk, which is read here.
                Call FK02_Search_Sirsk(PI_SirskCd, False, FK02Siyokbn.SiyoAll)
                .Cell("**仕入先名１＋２", 0, 0).Value = gusrFK02_Sirsk.SIRSK_NM1 & " " & gusrFK02_Sirsk.SIRSK_NM2

            End If

        End With

        Return wkMakeNewPage

    End Function

    '******************************************************************************************
    'エラー処理
    '******************************************************************************************
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles m_XlsxReport1.Error
        ' Every report error is passed, together with the report object, to the shared judging
        ' routine.
        Call Com02_JudgeVBReportError(m_XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' 前回印刷プリンタ名の取得
    ''' </summary>
    ''' <param name="PI_Preview">プレビュー状態</param>
    ''' <param name="PO_PrinterNm">前回のワーク・コントロール設定値</param>
    ''' <returns>0 or -1</returns>
    ''' <remarks></remarks>
    Private Function CheckZenkaiPritner(ByVal PI_Preview As Boolean,
                                        ByRef PO_PrinterNm() As String,
                                        ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when every checked document has a printer, or preview is on. Returns -255 when
        ' printing has no usable printer or an exception occurs.
        Dim wkSts As Integer = -255

        Try

            For wkCnt As Integer = 0 To 1

                ' Cleared first so an unchecked document comes back empty and the caller skips it.
                PO_PrinterNm(wkCnt) = ""

                Dim wkSelPrint As String = ""

                Dim wkPrinterNm As String = ""

                If m_chkInsatuOn(wkCnt).Checked Then
                    '印刷チェックがおかれていた時の処理
                    Dim wkWanPrint As Boolean = False
                    ' Reads the last printer used for this document from the ini key at the same
                    ' index.
                    Call Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyPrinterNm(wkCnt), wkPrinterNm)

                    Dim wkUsePrint As String = ""
                    '使えるプリンタかどうかチェック
                    wkUsePrint = Com02_CheckWanPrinter(wkPrinterNm, wkSelPrint, wkWanPrint)
                    ' When the check returns empty, the name it placed in wkSelPrint is used
                    ' instead.
                    If wkUsePrint = "" Then
                        wkUsePrint = wkSelPrint
                        ' In preview mode an empty name is accepted, but the caller then skips
                        ' this document. When printing, the message is shown and the method
                        ' returns -255 with PO_ErrMsg left empty.
                        If Not (PI_Preview) And wkUsePrint = "" Then
                            'プレビューでなく結果プリンタが無いときはエラー
                            MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                             "プリンタを設定してください",
                                              C_XLS_SHEET_NM,
                                              MessageBoxButtons.OK)
                            Exit Try
                        End If
                    End If
                    PO_PrinterNm(wkCnt) = wkUsePrint
                End If

            Next

            wkSts = 0

        Catch ex As Exception

            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return wkSts

    End Function

    ''' <summary>
    ''' DL13を読込む
    ''' </summary>
    ''' <returns></returns>
    Public Function ReadIni_DL13() As Integer

        Dim wkErrMsg As String = ""
        Dim wkChk As String = ""

        Dim wkSts As Integer = -255

        Try

            For wkCnt As Integer = 0 To 1

                ''********************************************
                'ini取得 確認モード
                ''********************************************
                Com05_IniGet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn(wkCnt), wkChk)
                ' The values 0 and 1 set the box directly. Any other or missing value turns the
                ' first document on and the second off.
                If wkChk.Trim = "0" Then
                    '印刷を行わない
                    m_chkInsatuOn(wkCnt).Checked = False

                ElseIf wkChk.Trim = "1" Then
                    '印刷を行う
                    m_chkInsatuOn(wkCnt).Checked = True
                Else
                    If wkCnt = 0 Then
                        m_chkInsatuOn(wkCnt).Checked = True
                    Else
                        m_chkInsatuOn(wkCnt).Checked = False
                    End If

                End If

            Next

            wkSts = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            wkErrMsg = ex.Message & vbCrLf & vbCrLf &
                                sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Errors are shown here rather than returned, so callers see only the -255 status.
            If wkErrMsg <> "" Then
                Call MessageBox.Show(wkErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wkSts

    End Function

    ''' <summary>
    ''' DL13を書込む
    ''' </summary>
    ''' <returns></returns>
    Public Function WriteIni_DL13() As Integer

        Dim wkErrMsg As String = ""
        Dim wkSts As Integer = -255

        Try

            For wkCnt As Integer = 0 To 1

                ''***************************************************************************************************************
                '確認モード
                ''***************************************************************************************************************
                If m_chkInsatuOn(wkCnt).Checked Then
                    '印刷を行う
                    Call Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn(wkCnt), "1")
                Else
                    ' Each box is saved as 1 or 0, the two values ReadIni_DL13 recognises.
                    Call Com05_IniSet(gstrMyPgIniFullPath, INI_SECTION, m_iniKeyInsatuOn(wkCnt), "0")
                End If

            Next

            wkSts = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            wkErrMsg = ex.Message & vbCrLf & vbCrLf &
                                sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If wkErrMsg <> "" Then
                Call MessageBox.Show(wkErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return wkSts

    End Function

    ''' <summary>
    ''' Looks up the program name for an id and the current company. On any failure it shows a
    ''' message and returns an empty string instead of throwing.
    ''' </summary>
    Private Function GetPgNm(PI_PgId As String) As String
        Dim wkSql As New StringBuilder
        Dim wkStatus As Com01Def.Com01Err
        Dim wkPgNm As String = ""
        Dim wkErrMsg As String = ""

        Try

            wkSql.Length = 0
            wkSql.AppendLine("SELECT PG_NM FROM C12_PROGRAM WHERE PG_ID = '" & PI_PgId.Trim & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            Dim wkDs As DataSet = New DataSet

            wkStatus = gcnnMain.ExecuteAdapter(wkSql.ToString, wkDs)

            ' A lock error, a not-found status and other failures each get their own message
            ' naming the id.
            If wkStatus = Com01Def.Com01Err.LockErr Then
                wkErrMsg = "他の端末または他の処理で処理中のためプログラム名の取得に失敗しました。（" & "プログラムテーブル　プログラムID= " & PI_PgId & "）"

            ElseIf wkStatus <> Com01Def.Com01Err.None Then

                If wkStatus = Com01Def.Com01Err.Inv Then
                    wkErrMsg = "プログラム名の取得に失敗しました。データがありません。（" & "プログラムテーブル　プログラムID= " & PI_PgId & "）"
                Else
                    wkErrMsg = "プログラム名の取得に失敗しました。（" & "プログラムテーブル　プログラムID= " & PI_PgId & "）"
                End If

            Else
                ' Only the first row is used. The name is trimmed and CR and LF are removed so it
                ' can be part of the template file name.
                wkPgNm = CStr(wkDs.Tables(0).Rows(0)("PG_NM")).Trim.Replace(vbCr, "").Replace(vbLf, "")

                wkDs.Dispose()
                wkDs = Nothing

            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            wkErrMsg = ex.Message & vbCrLf & vbCrLf &
                                sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            If wkErrMsg <> "" Then
                Call MessageBox.Show(wkErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return wkPgNm


    End Function

End Module
