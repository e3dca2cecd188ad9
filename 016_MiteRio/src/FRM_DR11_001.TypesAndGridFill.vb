' Defines the grid column layout, background-task record, screen modes and the header/detail
' record shapes for a sales-update history viewer form, plus the routines that paint one history
' record's detail lines into the grid and step between records. Navigation changes the shared
' index m_nRirekiPos into the m_Rireki list and then calls RefreshRireki. SetSpdFromList first
' calls SpdResizeRowCount so the grid has DanSuu rows per detail of the current record, then
' writes each field at the row offset and column that m_SpdInfo.Fld gives for its fldId. The
' functions return 0 on success and -255 on any failure, passing the text back through PO_ErrMsg.
Option Explicit On

Partial Public Class FRM_DR11_001
    Inherits MiteRio.FRM_COM01_001

#Region "構造体定義 フィールドID"
    ''' <summary>
    ''' フィールドID
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum fldId As Integer
        ''' <summary>
        ''' Each value indexes m_SpdInfo.Fld, whose Dan is the row offset inside one detail's block
        ''' of rows and whose Retu is the column; the members number themselves in order from 0, so
        ''' inserting one shifts every later index.
        ''' </summary>
        DENKU_RM = 0        '伝区 ( G( 0, xx, 1) ) 
        HIN_CD              '品コード( G( 0, xx, 2) ) 
        HIN_NM1             '品名( G( 0, xx, 3) ) 
        KIKAKU              '規格( G( 0, xx, 4) ) 
        SOUKO_RM            '倉庫( G( 0, xx, 5) ) 
        SUR                 '数量( G( 0, xx, 6) ) 
        TANI_NM             '単位( G( 0, xx, 7) ) 
        HIN_SYU_RM          '品種区分( G( 0, xx, 8) ) 
        KIKAN_FROM          '期間( G( 0, xx, 9) ) 
        ''' <summary>
        ''' Kikan_Between takes its own index (9), although SetSpdFromList writes no value to it.
        ''' </summary>
        Kikan_Between       '～
        KIKAN_TO            '( G( 0, xx, 9) ) 
        HAIT_KBN_NM         '配区( G( 0, xx, 10) ) 
        TUKISU              '月数( G( 0, xx, 11) ) 
        NISSU               '日数( G( 0, xx, 12) ) 
        GENTANKA            '原単価(未使用) ( G( 0, xx, 13) ) 
        GENKA               '原価(未使用) ( G( 0, xx, 14) )
        TANKA               '単価 ( G( 0, xx, 15) ) 
        KIN                 '金額 ( G( 0, xx, 16) ) 
        KIHON_GENTANKA      '(基本行の)原単価 ( G( 0, xx, 17) ) 
        KIHON_GENKA         '(基本行の)原価 ( G( 0, xx, 18) ) 
        KIHON_TANKA         '(基本行の)単価 ( G( 0, xx, 19) ) 
        KIHON_KIN           '(基本行の)金額 ( G( 0, xx, 20) ) 
        SIRSK_RM            '仕入先
        BIKOU               '備考
        IDLE_NISSU          'アイドル日
        KensyuHinCd         '検収用品コード
        KensyuHinNm         '検収用品名称
        CHECK_MK            'チェック
        KAZEI_RM            '課税区分
        ''' <summary>
        ''' Counting from DENKU_RM = 0, Count_Dsp comes out as 29, the number of members declared
        ''' before it.
        ''' </summary>
        Count_Dsp           '表示列数   ※スプレッド上で非表示
        ''' <summary>
        ''' Dummy is given the same value as Count_Dsp, and Count_All continues numbering from
        ''' Dummy, so Count_All is Count_Dsp + 1 (30).
        ''' </summary>
        Dummy = Count_Dsp   'ダミー(この列までは列移動するが、これ以降はしない)
        Count_All           '全列数
    End Enum
#End Region


#Region "キック種別"
    ''' <summary>
    ''' Empty is the only kind declared, and it is the value typBgKickInfo.Initialize resets
    ''' TaskType to.
    ''' </summary>
    Private Enum bgKickType As Integer
        Empty
    End Enum
#End Region

#Region "キック実行の結果"
    Private Enum bgKickResult As Integer
        Ok
        Err
    End Enum
#End Region

#Region "バックグラウンドタスクキック情報"
    ''' <summary>
    ''' Collects what is needed to start an external program as a background task, together with
    ''' whether registering and starting it succeeded and any error text.
    ''' </summary>
    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TagerPdId As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String
        'イニシャライズ
        Public Sub Initialize()
            ' Strings are reset to "" rather than left as Nothing, which is what a String field
            ' holds in a structure that was never initialised, so later comparisons with "" behave
            ' as expected.
            Me.TaskType = bgKickType.Empty
            Me.TagerPdId = ""
            Me.ExeFullPath = ""
            Me.ExeCmdLine = ""
            Me.IsEntryOk = False
            Me.IsKickOk = False
            Me.ErrMsg = ""
        End Sub
    End Structure
#End Region

    Private Enum MyMode As Integer
        InitErr                     '起動時エラー
        KeyInp                      'キー入力中
        RirekiDsp                   '売上更新履歴表示
        QuickDsp                    '直近売上表示(未使用)
    End Enum

    '------------------------------------------------------------------------
    ' 明細情報（構造体）
    '------------------------------------------------------------------------
    Public Structure typBd2
        ''' <summary>
        ''' Amounts of a detail's basic line, held as typBd.KihonLine; SetSpdFromList shows its
        ''' GENTANKA, GENKA, TANKA and KIN in the KIHON_* columns.
        ''' </summary>
        Dim ExistLine As Boolean
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim TANKA As Decimal
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim GENTANKA As Decimal
        Dim GENKA As Decimal
        ''' <summary>
        ''' Clears every field to False, "" or Decimal.Zero so that a reused value keeps nothing
        ''' from its earlier contents.
        ''' </summary>
        Public Sub Initialize()
            ExistLine = False
            KAZEI_CD = ""
            KAZEI_RM = ""
            TANKA = Decimal.Zero
            KIN = Decimal.Zero
            ZEIOFF = Decimal.Zero
            ZEI = Decimal.Zero
            IKKATUZEI = Decimal.Zero
            GENTANKA = Decimal.Zero
            GENKA = Decimal.Zero
        End Sub
    End Structure

    '------------------------------------------------------------------------
    ' 明細情報（構造体）
    '------------------------------------------------------------------------
    Private Structure typBd
        ''' <summary>
        ''' LINE_NO is shown in the row header of the first row of this detail's block.
        ''' </summary>
        Dim LINE_NO As Integer
        Dim SYUKKA_DATA_NO As Integer
        Dim HENK_DATA_NO As Integer
        Dim KENSYU_DATA_NO As Integer
        Dim HENK_YMD As String
        Dim KEIZOKU_FL As Integer
        Dim DENKU_CD As String
        Dim DENKU_RM As String
        Dim HIN_CD As String
        Dim HIN_NM1 As String
        Dim KIKAKU As String
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String
        Dim SUR As Decimal
        Dim TANI_NM As String
        Dim HIN_SYU_CD As String
        Dim HIN_SYU_RM As String
        Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr
        Dim KIKAN_FROM As String
        Dim KIKAN_TO As String
        Dim HAIT_KBN As String
        Dim HAIT_KBN_NM As String
        Dim TUKISU As Decimal
        Dim NISSU As Decimal
        Dim KADOU_NISSU As Decimal
        Dim HOSYO_TEKIYOU_NISSU As Decimal
        Dim HOSYO_NISSU As Decimal
        Dim IDLE_NISSU As Decimal
        Dim IDLE_NOBE_NISSU As Decimal
        Dim GENTANKA As Decimal
        Dim TANKA As Decimal
        Dim GENKA As Decimal
        Dim KIN As Decimal
        Dim SIRSK_CD As String
        Dim SIRSK_RM As String
        Dim BIKOU As String
        ''' <summary>
        ''' Stored as an integer, but the grid shows it as a checkbox that is ticked for any nonzero
        ''' value.
        ''' </summary>
        Dim CHECK_MK As Integer
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim Hin_TANI_JUR As Decimal
        Dim KensyuHinCd As String
        Dim KensyuHinNm As String
        ''' <summary>
        ''' typBd and typBd2 are value types, so PI_Bd(i) from a List returns a copy; reading nested
        ''' fields such as KihonLine.TANKA works, but assigning through the indexer would not change
        ''' the list.
        ''' </summary>
        Dim KihonLine As typBd2
    End Structure

    '------------------------------------------------------------------------
    ' ヘッダー情報（構造体）
    '------------------------------------------------------------------------
    Private Structure typHd
        ''' <summary>
        ''' One history record: header fields, the totals, and in Bd its detail lines.
        ''' </summary>
        Dim KAISYA_CD As String
        Dim DATA_NO As Integer
        ''' <summary>
        ''' SetSpdFromList compares DEN_NO with 999999999 to recognise a lump-sum tax slip.
        ''' </summary>
        Dim DEN_NO As Integer
        Dim JDATA_NO As Integer
        Dim JYU_NO As String
        Dim KENSYU_DATA_NO As Integer
        Dim KENSYU_NO As String
        Dim SETL_YMD As String
        Dim MON_SIMYMD As String
        Dim DEN_YMD As String
        Dim SIME_YMD As String
        Dim KEIJO_FL As FKDef.genmKeijoFl
        Dim TOKSK_CD As String
        Dim TOKSK_NM1 As String
        Dim TOKSK_NM2 As String
        Dim GENBA_CD As String
        Dim GENBA_NM1 As String
        Dim GENBA_NM2 As String
        Dim POST_NO As String
        Dim ADR1 As String
        Dim ADR2 As String
        Dim TELNO As String
        Dim GOTANTOU As String
        Dim GENKAKE_FL As FKDef.genmGenKakeFl
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim HAIT_YMD As String
        Dim HAIT_TIME As String
        Dim HENK_YMD As String
        Dim KEIZOKU_FL As Integer
        Dim TOKSK_TNO As String
        Dim TAN_CD As String
        Dim TAN_RM As String
        Dim BUKA_CD As String
        Dim JIGYOU_CD As String
        Dim JIGYOU_RM As String
        Dim KENMEI As String
        Dim TEKI_CD As String
        Dim TEKI_NM As String
        Dim MEMO As String
        Dim DEN_FL As Integer
        Dim TENSO_FL As FKDef.genmTensoFl
        Dim IMPORT_FL As Integer
        Dim LOG_FL As FKDef.genmLogKbn
        Dim MNT_PG_ID As String
        Dim MNT_PC_NM As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        Dim INPMAN_RM As String
        Dim CNTER As Integer
        Dim ZEIOFF_Sum As Decimal
        Dim ZEI_Sum As Decimal
        Dim IKKATUZEI_Sum As Decimal
        Dim ZEI_Denpyo As Decimal
        Dim Rental_Sum As Decimal
        Dim Other_Sum As Decimal
        Dim Kihon_Sum As Decimal
        Dim KIN_Sum As Decimal
        Dim GENKA_Sum As Decimal
        Dim ArariGak As Decimal
        Dim ArariRit As Integer
        Dim GokeiKin As Decimal
        Dim Jur_Sum As Decimal
        ''' <summary>
        ''' A List is a reference type, so copying a typHd copies only the reference and both copies
        ''' share the same detail list.
        ''' </summary>
        Dim Bd As List(Of typBd)
    End Structure

    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)

    ''' <summary>
    ''' 履歴データをSPDに設定します
    ''' </summary>
    ''' <param name="PI_Bd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of typBd), ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless every step completes, so an early exit or an exception both report
        ' failure.
        Dim RtnCode As Integer = -255
        Try
            PO_ErrMsg = ""
            Dim nRow As Integer
            '/* -------------------------------------------------- */
            '/*  スプレッドの行数調整                              */
            '/* -------------------------------------------------- */
            If SpdResizeRowCount(PO_ErrMsg) <> 0 Then
                ' Exit Try skips to the Return with RtnCode still -255 and PO_ErrMsg already
                ' filled in by SpdResizeRowCount.
                Exit Try
            End If
            '/* -------------------------------------------------- */
            '/*  画面再描画時の項目クリア処理                      */
            '/*   （データあり行のみ入力データクリア）  　　　　　　   */
            '/* -------------------------------------------------- */
            '/* 列数分行をループ */
            With m_SpdInfo
                ' The grid is sized from m_Rireki(m_nRirekiPos).Bd.Count, so PI_Bd must be that
                ' list, or no longer than it, for every row written here to exist; an empty list
                ' writes nothing. In the KIN column a record whose DEN_NO is 999999999 shows
                ' IKKATUZEI instead of KIN.
                For intRow As Integer = 0 To PI_Bd.Count - 1
                    ' Each detail takes DanSuu grid rows: with DanSuu = 2 and intRow = 3, nRow =
                    ' 6, and a field whose Dan is 1 lands on row 7.
                    nRow = intRow * .DanSuu 'スプレッド上の開始行
                    '*行番号の表示
                    spd1_Main.RowHeader.Cells(nRow, 0).Value = PI_Bd(intRow).LINE_NO
                    '伝区()
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, PI_Bd(intRow).DENKU_RM)
                    '品コード
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, PI_Bd(intRow).HIN_CD)
                    '品名
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, PI_Bd(intRow).HIN_NM1)
                    '規格
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, PI_Bd(intRow).KIKAKU)
                    '倉庫名称
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        ' The warehouse column is written only when gunyUSE_SOUKO is Ari;
                        ' otherwise the cell is left untouched.
                        SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, PI_Bd(intRow).SOUKO_RM)
                    End If
                    '数量
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, PI_Bd(intRow).SUR)
                    '単位
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, PI_Bd(intRow).TANI_NM)
                    '品種区分
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, PI_Bd(intRow).HIN_SYU_RM)
                    '期間
                    SpdComm.SetCellValue_Date(spd1_Main, nRow + .Fld(fldId.KIKAN_FROM).Dan, .Fld(fldId.KIKAN_FROM).Retu, PI_Bd(intRow).KIKAN_FROM)
                    '期間～
                    SpdComm.SetCellValue_Date(spd1_Main, nRow + .Fld(fldId.KIKAN_TO).Dan, .Fld(fldId.KIKAN_TO).Retu, PI_Bd(intRow).KIKAN_TO)
                    '配区
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, PI_Bd(intRow).HAIT_KBN_NM)
                    '月数
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, PI_Bd(intRow).TUKISU)
                    '日数
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, PI_Bd(intRow).NISSU)
                    '原単価
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, PI_Bd(intRow).GENTANKA)
                    '原価
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, PI_Bd(intRow).GENKA)
                    '単価
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, PI_Bd(intRow).TANKA)
                    '金額
                    If m_Rireki(m_nRirekiPos).DEN_NO = 999999999 Then
                        '一括税計上伝票の場合は、一括税をセット
                        SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, PI_Bd(intRow).IKKATUZEI)
                    Else
                        '一括税計上伝票でない場合は、金額をセット
                        SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, PI_Bd(intRow).KIN)
                    End If

                    'KihonLine
                    '原単価(基本行)
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, PI_Bd(intRow).KihonLine.GENTANKA)
                    '原価(基本行)
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, PI_Bd(intRow).KihonLine.GENKA)
                    '単価(基本行)
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, PI_Bd(intRow).KihonLine.TANKA)
                    '金額(基本行)
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, PI_Bd(intRow).KihonLine.KIN)
                    '仕入先
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, PI_Bd(intRow).SIRSK_RM)
                    '備考
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, PI_Bd(intRow).BIKOU)
                    'アイドル日数
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRow + .Fld(fldId.IDLE_NISSU).Dan, .Fld(fldId.IDLE_NISSU).Retu, PI_Bd(intRow).IDLE_NISSU)
                    '検収用品コード()
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.KensyuHinCd).Dan, .Fld(fldId.KensyuHinCd).Retu, PI_Bd(intRow).KensyuHinCd)
                    '検収用品名称()
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.KensyuHinNm).Dan, .Fld(fldId.KensyuHinNm).Retu, PI_Bd(intRow).KensyuHinNm)
                    'チェック
                    SpdComm.SetCellValue_Boolean(spd1_Main, nRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, (PI_Bd(intRow).CHECK_MK <> 0))
                    '課税区分
                    SpdComm.SetCellValue_String(spd1_Main, nRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, PI_Bd(intRow).KAZEI_RM)

                Next intRow
            End With

            ' Reached only after the resize and every detail have been written.
            RtnCode = 0  '正常終了
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' method name; the other methods build their messages the same way.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The message is returned rather than shown, so the caller decides how to display it.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' 画面スプレッドの行数調整処理
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer
        ' Same convention as SetSpdFromList: 0 on success, -255 on an exception, with the text in
        ' PO_ErrMsg.
        Dim RtnCode As Integer = -255

        Try
            PO_ErrMsg = ""
            ' A grid row count, not a detail count: every detail occupies DanSuu rows.
            Dim nRowViw_Cur As Integer = spd1_Main.RowCount
            ' Target row count: 5 details with DanSuu = 2 gives 10 rows. If Bd is Nothing, reading
            ' Count throws and the Catch turns it into a -255 return.
            Dim nRow_Dsp As Integer = m_Rireki(m_nRirekiPos).Bd.Count * m_SpdInfo.DanSuu

            ' Lowering RowCount drops the surplus rows at the bottom; rows that stay keep their
            ' formatting and are overwritten by SetSpdFromList.
            If nRowViw_Cur > nRow_Dsp Then
                '桁数減らす
                spd1_Main.RowCount = nRow_Dsp
            ElseIf nRowViw_Cur < nRow_Dsp Then
                '桁数増やす
                Dim intRow As Integer = nRowViw_Cur
                ' intRow is re-read from RowCount after each pass, so the loop advances by however
                ' many rows AddNewRow added and relies on each call raising RowCount. Example:
                ' rows 4 to target 10 with two rows per block gives three passes, starting at rows
                ' 4, 6 and 8.
                Do While intRow < nRow_Dsp
                    ' Added with the Meisai_Top border type, which is passed to AddNewRow for each
                    ' new block.
                    SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, intRow, SpdComm2.cellBorderType.Meisai_Top)
                    With spd1_Main
                        ' The first row of the new block gets the upper color, and only the
                        ' displayed columns 0 to ColCnt_Dsp - 1 are painted.
                        .Cells(intRow, 0, intRow, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Upper
                        ' The row after it gets the lower color, giving each detail a two-tone
                        ' band.
                        .Cells(intRow + 1, 0, intRow + 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                    End With
                    ' Continues from the new end of the grid rather than adding a fixed step.
                    intRow = spd1_Main.RowCount
                Loop
            End If

            ' Reached when the grid already has the target count, after shrinking, or after all
            ' rows have been added.
            RtnCode = 0  '正常終了
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
        ' Callers treat any nonzero value as failure.
        Return RtnCode
    End Function

    ''' <summary>
    ''' ボタン共通操作
    ''' </summary>
    ''' <param name="PI_Button"></param>
    ''' <remarks></remarks>
    Private Sub SubMoveBtnSyori(ByVal PI_Button As System.Windows.Forms.Button)
        ' Filled by RefreshRireki or by the Catch; the Finally block shows it once, whichever path
        ' the method leaves by.
        Dim ErrMessage As String = "" 'エラーメッセージ

        Try

            ' Buttons are matched by their Name, so a renamed button stops matching and falls to
            ' Case Else.
            Select Case PI_Button.Name
                Case btnMoveFirst.Name      '先頭
                    ' Already at the first record, or with an empty history, the move is refused
                    ' with a beep and no refresh.
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos = 0
                    Else
                        Beep()
                        Exit Sub
                    End If

                Case btnMovePrevious.Name   '前
                    ' Steps back one record; position 0 cannot go lower.
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos -= 1
                    Else
                        Beep()
                        Exit Sub
                    End If

                Case btnMoveNext.Name       '次
                    ' The upper bound is Count - 1: with 3 records and the position at 2 it beeps.
                    ' With no records, 0 < -1 is false, so it also beeps.
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos += 1
                    Else
                        Beep()
                        Exit Sub
                    End If

                Case btnMoveLast.Name       '最後
                    ' Jumps straight to the last index; it beeps only when already there.
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos = m_Rireki.Count - 1
                    Else
                        Beep()
                        Exit Sub
                    End If

                Case Else
                    ' A button other than the four moves leaves the position unchanged and does
                    ' not refresh.
                    Exit Sub

            End Select

            ' Runs only after the position has actually changed; any error text it returns is
            ' shown by the Finally block.
            Call RefreshRireki(ErrMessage)
            ' Exit Sub inside Try still runs Finally, which is where the error text is checked.
            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The same message format as the other methods: exception text, then this class and
            ' method name.
            ErrMessage = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
            ' Leaves through Finally, so the exception message is shown rather than thrown to the
            ' button handler.
            Exit Sub
        Finally
            ' Finally also runs on the beep exits, but ErrMessage is still "" there, so no dialog
            ' appears.
            If ErrMessage <> "" Then
                ' A warning box with an OK button; the title is the screen's name.
                Call MessageBox.Show(ErrMessage, _
                                        "売上更新履歴照会", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

End Class
