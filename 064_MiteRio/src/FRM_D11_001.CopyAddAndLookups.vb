' Supports copy-adding a sales slip on this form, along with several lookups the form uses. For a
' copy-add, ClearHd_ForCopyAdd and ClearBd_ForCopyAdd blank the source slip's numbers, links,
' flags and timestamps in m_UriNew. PullOutTaxInfoFromBdList_ForCopyAdd then moves the tax rows
' out of m_UriNew.Bd into m_TaxLineOldData. It also renumbers the remaining rows and adds their
' tax into MDL_Main.g_TotalByZeirit. The other helpers check that a purchase header exists, work
' out stock for a place and item, show a slip selection list, and load the customer masters into
' m_Toksk, m_Seqsk and m_SimeYmdChkArgs. Each method starts its result at -255 and returns 0 on
' success, with 15 marking "not found" where a method uses it.
Imports MiteRio.CLS_D11_Uri
Imports GrapeCity.Win.Editors
Imports MiteRio.CLS_M32_Toksk

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '********************************************************************************
    '*    定　数
    '********************************************************************************

    '画面名(エラーメッセージ表示用)

    '********************************************************************************
    '*    変　数
    '********************************************************************************

    '明細部参照テーブルの内容
    '画面モード : 追加(売上単位), 追加(現場単位), 追加(コピー), 修正 or 参照
    '画面が持つ詳細な操作権限
    '入力元(呼び出し元)に戻すデータ
    'マスタアクセス用クラス変数
    '修正の時の売上データの内容 (追加の時は、空データ)
    '画面で作成した売上データ(更新する売上データ)
    '中計/本計のマスタ
    'シーケンス先のマスタ
    '現場のマスタ
    'Spreadの非表示項目リスト
    '売上データに付与された消費税行データをDBからの読込で待避しておく場所
    '対象請求先の時効チェック用構造体


    '---------------------------------------------------------------------------------
    '   機能：売上データ(ヘッダのうち、明細集計を保持。印字ファイルとしても展開している
    '         部分 + 複写対象外の項目) をクリアする (複写追加時)
    '
    '   引数：POErrMsg          OUT:エラーメッセージ
    '
    '   戻値：  0           ：成功
    '         ！＝0         ：失敗
    '---------------------------------------------------------------------------------
    Private Function ClearHd_ForCopyAdd(ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "ClearHd_ForCopyAdd"

        ' I_Ret changes to 0 only after every field is assigned. An exception therefore returns
        ' -255, with PO_ErrMsg holding the exception text, the declaring type and the method name;
        ' the other methods here follow the same pattern.
        Dim I_Ret As Integer = -255

        Try
            PO_ErrMsg = ""

            With m_UriNew

                ' The header numbers from the source slip and its order are zeroed or blanked
                ' here. Together with the flag and settlement-date resets below, none of these
                ' values carry over into m_UriNew.
                .DATA_NO = 0
                .DEN_NO = 0
                .JDATA_NO = 0
                .JYU_NO = ""
                .KEIZOKU_FL = 0  'クリア
                .KEIZOKU_INIT_FL = 0  'クリア
                .CHECK_FL = 0  'クリア
                .DEN_FL = 0  'クリア
                ' Unlike the neighbouring flags, TENSO_FL is set to genmTensoFl.Mi rather than 0.
                .TENSO_FL = FKDef.genmTensoFl.Mi  '上書き
                .TOKSK_KESSAN_FL = 0  'クリア
                .ARAI_KESSAN_SETL_YMD = ""  'クリア
                .IMPORT_FL = 0  'クリア
                .KESSAN_SETL_YMD = ""  'クリア

                ' The registration, maintenance and change dates and INPMAN are blanked. CNTER and
                ' CNTER_Jyu get -1, not 0, unlike the other numeric fields here.
                .TRK_YMD = ""  'クリア
                .MNT_YMD = ""  'クリア
                .CHG_YMD = ""  'クリア
                .INPMAN = ""  'クリア
                .CNTER = -1  'クリア
                .JyuStartYmd = ""
                .CNTER_Jyu = -1

            End With

            I_Ret = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.ToString + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().Name

        End Try

        Return I_Ret

    End Function

    '---------------------------------------------------------------------------------
    '   機能：売上データ(明細) の複写対象外の項目をクリアする (複写追加時)
    '
    '   引数：POErrMsg          OUT:エラーメッセージ
    '
    '   戻値：  0           ：成功
    '         ！＝0         ：失敗
    '---------------------------------------------------------------------------------
    Private Function ClearBd_ForCopyAdd(ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "ClearBd_ForCopyAdd"

        Dim I_Ret As Integer = -255
        Dim I_Dat As New CLS_D11_Uri.gtypUriBd

        Try
            PO_ErrMsg = ""

            With m_UriNew

                ' Each detail row is read from Bd, cleared, and stored back at the same index, so
                ' the row count and order stay the same. An empty Bd skips the loop and still
                ' returns 0.
                For I_Row As Integer = 0 To .Bd.Count - 1

                    I_Dat = .Bd(I_Row)

                    ' The sequence numbers and the *_DATA_NO, *_MEI_SEQ and *_LINE_NO link fields
                    ' are zeroed, so the copied rows keep none of these values from the source
                    ' slip.
                    I_Dat.MEI_SEQ = 0  'クリア
                    I_Dat.JDATA_NO = 0  'クリア
                    I_Dat.JYU_NO = ""  'クリア
                    I_Dat.CNTER_Jyu = 0  'クリア
                    I_Dat.JMEI_SEQ = 0  'クリア
                    I_Dat.JLINE_NO = 0  'クリア
                    I_Dat.SYUKKA_DATA_NO = 0  'クリア
                    I_Dat.HENK_YMD = ""  'クリア
                    I_Dat.HENK_DATA_NO = 0  'クリア
                    I_Dat.KENSYU_DATA_NO = 0  'クリア
                    I_Dat.KENSYU_MEI_SEQ = 0  'クリア
                    I_Dat.SEIBIURI_DATA_NO = 0  'クリア
                    I_Dat.SEIBIURI_MEI_SEQ = 0  'クリア
                    I_Dat.SEIBIURI_LINE_NO = 0  'クリア
                    I_Dat.KEIZOKU_FL = 0  'クリア
                    I_Dat.SEIBI_FL = FKDef.genmSeibiFl.Normal  'クリア
                    ' The month and day counts are zeroed along with the link fields.
                    I_Dat.TUKISU = 0  'クリア
                    I_Dat.NISSU = 0  'クリア
                    I_Dat.KADOU_NISSU = 0  'クリア
                    I_Dat.HOSYO_TEKIYOU_NISSU = 0  'クリア
                    I_Dat.HOSYO_NISSU = 0  'クリア
                    I_Dat.IDLE_NISSU = 0  'クリア
                    I_Dat.IDLE_NOBE_NISSU = 0  'クリア

                    I_Dat.TRK_YMD = ""  'クリア
                    I_Dat.MNT_YMD = ""  'クリア
                    I_Dat.CHG_YMD = ""  'クリア
                    I_Dat.INPMAN = ""  'クリア
                    ' As in the header, CNTER is set to -1 while the other numeric fields here
                    ' become 0.
                    I_Dat.CNTER = -1  'クリア

                    ' The Jyu*, Syukka* and Kensyu* working fields are reset. SYUKKA_FL and
                    ' SyukkaIdleKbn get the enum values Mi and Valid, and SEIBI_FL above gets
                    ' Normal, instead of 0.
                    I_Dat.JyuHinSyuCd = ""  'クリア 
                    I_Dat.JyuSur = 0  'クリア 
                    I_Dat.JyuTanka = 0  'クリア 
                    I_Dat.JyuKin = 0  'クリア 
                    I_Dat.JyuGentanka = 0  'クリア 
                    I_Dat.JyuGenka = 0  'クリア 
                    I_Dat.JyuStartYmd = ""  'クリア 
                    I_Dat.JyuHenkKbn = ""  'クリア 
                    I_Dat.JyuTukisu = 0  'クリア 
                    I_Dat.JyuNissu = 0  'クリア 
                    I_Dat.JyuBikou = ""  'クリア 
                    I_Dat.SYUKKA_FL = FKDef.genmSyukkaFl.Mi  'クリア 
                    I_Dat.SyukkaCnt_Other = 0  'クリア 
                    I_Dat.SyukkaSur_Other = 0  'クリア 
                    I_Dat.SyukkaHosyoNissu = 0  'クリア 
                    I_Dat.SyukkaIdleKbn = FKDef.genmIdleValidKbn.Valid  'クリア 
                    I_Dat.KensyuHinCd = ""  'クリア 
                    I_Dat.KensyuHinNm = ""  'クリア 

                    '戻す
                    .Bd(I_Row) = I_Dat

                Next

            End With

            I_Ret = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.ToString + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().Name

        End Try

        Return I_Ret

    End Function


    '---------------------------------------------------------------------------------
    '   機能：消費税行データを m_UriNew.Bd から取り除き、待避する
    '         (消費税行以外は行番号を振り直し、消費税を再計算する)
    '
    '   引数：PO_ExistTaxLine   OUT:消費税行データが存在したかどうか
    '         PO_ErrMsg         OUT:エラーメッセージ
    '
    '   戻値：  0           ：成功
    '         ！＝0         ：失敗
    '---------------------------------------------------------------------------------
    Private Function PullOutTaxInfoFromBdList_ForCopyAdd(
                        ByRef PO_ExistTaxLine As Boolean,
                        ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "PullOutTaxInfoFromBdList_ForCopyAdd"

        Dim I_Ret As Integer = -255
        Dim I_Dat As CLS_D11_Uri.gtypUriBd
        ' I_Id collects the Bd indexes of tax rows in ascending order. The rows are removed only
        ' after the scan, so the indexes used inside the loop stay valid.
        Dim I_Id As New List(Of Integer)
        ' I_MaxBdIdx counts the non-tax rows seen so far and becomes each such row's new LINE_NO.
        Dim I_MaxBdIdx As Integer = 0

        I_Dat = New CLS_D11_Uri.gtypUriBd

        Try
            PO_ExistTaxLine = False
            PO_ErrMsg = ""

            With m_UriNew.Bd

                For I_Row As Integer = 0 To .Count - 1

                    I_Dat = m_UriNew.Bd(I_Row)

                    ' A row counts as a tax row when its LINE_NO is at or above
                    ' FK01.gunyTAX_LAST_LINE_NO; every other row is renumbered and re-taxed.
                    If I_Dat.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then

                        '消費税の行の場合

                        'ループ中なので、ここでは削除せず後で削除する
                        I_Id.Add(I_Row)

                    Else

                        '行番号を振り直す
                        I_MaxBdIdx = I_MaxBdIdx + 1
                        ' Example: take LINE_NO values 1, 3, T, 7, where only T reaches the
                        ' threshold. The rows at indexes 0, 1 and 3 become 1, 2 and 3, closing the
                        ' gaps, and index 2 is queued for removal. The row tax is then
                        ' recalculated from KIN using m_Target.TAX_PROC_FL and m_Toksk.TAX_HSU_FL.
                        I_Dat.LINE_NO = I_MaxBdIdx

                        '行の消費税の再計算
                        FK22.FK22_AutoCalc_LineZei(I_Dat.KIN,
                                                   m_Target.TAX_PROC_FL,
                                                   m_Toksk.TAX_HSU_FL,
                                                   I_Dat.ZEIRIT,
                                                   I_Dat.ZEIOFF,
                                                   I_Dat.ZEI,
                                                   "エラー表示する")

                        '消費税率別　行集計セット
                        Call FK22.FK22_AddToTotalByZeirit(MDL_Main.g_TotalByZeirit,
                                                          I_Dat.KAZEI_CD,
                                                          I_Dat.KAZEI_RM,
                                                          I_Dat.ZEIRIT,
                                                          I_Dat.KIN,
                                                          I_Dat.ZEIOFF,
                                                          I_Dat.ZEI)

                        '換算行があれば、消費税率別　集計
                        With I_Dat.KihonLine
                            ' A KihonLine is added to the totals only when ExistLine is true.
                            ' MDL_Main.g_TotalByZeirit is only added to here, never reset, so
                            ' whatever it held before this call remains in the totals.
                            If .ExistLine Then
                                Call FK22.FK22_AddToTotalByZeirit(MDL_Main.g_TotalByZeirit,
                                                                  .KAZEI_CD,
                                                                  .KAZEI_RM,
                                                                  .ZEIRIT,
                                                                  .KIN,
                                                                  .ZEIOFF,
                                                                  .ZEI)
                            End If
                        End With

                        '戻す
                        m_UriNew.Bd(I_Row) = I_Dat

                    End If

                Next


                ' When there are no tax rows, the list stays as renumbered and PO_ExistTaxLine
                ' stays False.
                If I_Id.Count > 0 Then

                    PO_ExistTaxLine = True

                    '後ろから消す
                    With m_UriNew.Bd
                        ' Removal runs from the highest queued index down, so each RemoveAt leaves
                        ' the lower queued indexes pointing at the same rows; for example, indexes
                        ' 2 and 5 remove 5 first, then 2. m_TaxLineOldData is appended to, not
                        ' cleared, so the moved rows land after any existing entries, in reverse
                        ' line order.
                        For IX As Integer = I_Id.Count - 1 To 0 Step -1

                            Dim I_OldDat As New CLS_D11_Uri.gtypUriBd

                            I_OldDat = m_UriNew.Bd(I_Id(IX))
                            '待避
                            m_TaxLineOldData.Add(I_OldDat)
                            '削除
                            m_UriNew.Bd.RemoveAt(I_Id(IX))

                        Next
                    End With

                End If

                ' 0 is set only after both passes finish. An exception in either pass returns
                ' -255, and some rows may already be renumbered or removed by then.
                I_Ret = 0

            End With

        Catch ex As Exception

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.ToString + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().Name

        End Try

        Return I_Ret

    End Function

    '---------------------------------------------------------------------------------
    '   機能：仮払伝票チェック用データの読込
    '
    '   引数：PI_SirDataNo      IN :仕入データNo
    '         PO_ErrMsg         OUT:エラーメッセージ
    '
    '   戻値：  0               ：正常
    '          15               ：存在せず
    '         ！＝ 0 ＆ ！= 15  ：失敗
    '---------------------------------------------------------------------------------
    Private Function Seek_D31_SIR_HD_2(
                        ByVal PI_SirDataNo As Integer,
                        ByRef PO_ErrMsg As String
                     ) As Integer

        Const THIS_METHOD_NAME As String = "Seek_D31_SIR_HD_2"
        Dim I_Ret As Integer = -255

        Dim SQL As String
        Dim I_Com01Err As Com01Def.Com01Err
        Dim IDs As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            'SQL作成
            '---------------------------------------------
            SQL = ""
            ' Only SH.DATA_NO is selected, because the outcome depends on whether a header with
            ' this number exists for the company FK01.gstrKaiCd. PI_SirDataNo is an Integer joined
            ' directly into the SQL, and single quotes in the company code are doubled.
            SQL = SQL & "SELECT "
            SQL = SQL & " SH.DATA_NO "
            SQL = SQL & "FROM "
            SQL = SQL & " D31_SIR_HD AS SH "
            SQL = SQL & "WHERE "
            SQL = SQL & " SH.DATA_NO = " & PI_SirDataNo & " And "
            SQL = SQL & " SH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            IDs = New DataSet

            ' The Com01Err result decides the outcome. Ok gives 0; Inv gives 15 with an empty
            ' message; any other value keeps -255 and sets a read-failure message.
            I_Com01Err = FK01.gcnnMain.ExecuteAdapter(SQL, IDs, "")

            Select Case I_Com01Err
                Case Com01Def.Com01Err.Ok : '正常

                Case Com01Def.Com01Err.Inv '無し
                    I_Ret = 15
                    GoTo Seek_D31_SIR_HD_Exit

                Case Else ' 失敗

                    PO_ErrMsg = "仕入データヘッダの読み込みに失敗しました。"
                    GoTo Seek_D31_SIR_HD_Exit

            End Select

            I_Ret = 0

Seek_D31_SIR_HD_Exit:

        Catch ex As Exception

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.ToString + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().Name

        Finally
            Try
                ' The DataSet is disposed in Finally on every path, including the GoTo exits.
                ' Errors raised while disposing are ignored.
                If Not IDs Is Nothing Then
                    IDs.Dispose()
                    IDs = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

        Return I_Ret

    End Function


    '---------------------------------------------------------------------------------
    '   機能：場所品名の在庫情報(最低在庫・最大在庫・実在庫数)を導出する
    '
    '   引数：byVal  PI_SoukoCd    : IN  場所
    '         byVal  PI_HinCd      : IN  品名
    '         byVal  PI_KjnYmd     : IN  基準年月日
    '         byRef  PO_GenZaiko   : OUT 在庫情報
    '         byRef  PO_ErrMsg     : OUT エラーメッセージ
    '
    '   戻値：  0           ：成功
    '         ！＝0         ：失敗
    '
    '---------------------------------------------------------------------------------
    Private Function CalcGenZaiko(
                        ByVal PI_SoukoCd As String,
                        ByVal PI_HinCd As String,
                        ByVal PI_KjnYmd As String,
                        ByRef PO_GenZaiko As typGenZaiko,
                        ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "CalcGenZaiko"
        Dim I_Ret As Integer = -255
        Dim I_KeySt As FKDef.genmZaikoYouhi
        Dim I_Ret2 As Integer
        Dim I_Tana As New FK11.gtypFK11ZaikoM
        Dim I_RuikeiKind As New FK11.gtypFK11RuikeiSum
        Dim O_Sur As Decimal

        Try
            PO_ErrMsg = ""

            ' PO_GenZaiko is initialized first, so any early exit hands back initialized values
            ' rather than stale ones.
            PO_GenZaiko.Initialize()
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            ' A place or item code that is blank after trimming returns -150 without reading
            ' anything, leaving PO_ErrMsg empty.
            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                I_Ret = -150
                GoTo CalcGenZaiko_Exit
            End If

            I_Ret2 = FK11.Read_M53_SOUKO_HIN(
                            PI_SoukoCd,
                            PI_HinCd,
                            I_Tana,
                            I_KeySt,
                            PO_ErrMsg)

            ' Results 0 and 15 from Read_M53_SOUKO_HIN both go on to copy SAITEI_ZAI and
            ' SAIDAI_ZAI from I_Tana. Any other result skips the Select body and returns -255,
            ' with whatever message the read left in PO_ErrMsg.
            Select Case I_Ret2

                Case 0, 15  '正常 or 存在せず
                    PO_GenZaiko.SaiteiZai = I_Tana.SAITEI_ZAI
                    PO_GenZaiko.SaidaiZai = I_Tana.SAIDAI_ZAI

                    Dim Denpyou_No As Integer = 0

                    'Mode
                    Select Case m_Mode

                        '追加の場合は伝票Noを0とする
                        Case MyMode.Add_1, MyMode.Add_2
                        Case Else
                            ' The add modes Add_1 and Add_2 pass slip number 0 to GetRuikeiSum;
                            ' every other mode passes m_UriOld.DATA_NO.
                            Denpyou_No = m_UriOld.DATA_NO
                    End Select

                    I_Ret2 = FK11.GetRuikeiSum(
                                        PI_SoukoCd,
                                        PI_HinCd,
                                        "",
                                        PI_KjnYmd,
                                        I_RuikeiKind,
                                        PO_ErrMsg,
                                        "5",
                                        Denpyou_No, True, False)
                    ' A negative result from GetRuikeiSum returns -255; zero or positive continues
                    ' with I_RuikeiKind.SUR as the base quantity.
                    If I_Ret2 < 0 Then
                        GoTo CalcGenZaiko_Exit
                    End If

                    '現在の画面の明細部にある
                    '場所品名を使用している分は除外する
                    I_Ret2 = GetMeisaiUriSur(
                                        PI_SoukoCd,
                                        PI_HinCd,
                                        O_Sur,
                                        PO_ErrMsg)
                    If I_Ret2 < 0 Then
                        GoTo CalcGenZaiko_Exit
                    End If
                    ' The grid quantity for the same place and item is subtracted. Example: SUR
                    ' 100 and counted grid rows totalling 30 give JituSur 70. The result goes
                    ' negative when the grid total exceeds SUR.
                    I_RuikeiKind.SUR -= O_Sur

                    PO_GenZaiko.JituSur = I_RuikeiKind.SUR

                    I_Ret = 0
                    GoTo CalcGenZaiko_Exit

            End Select

CalcGenZaiko_Exit:

        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.ToString + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().Name

        End Try

        Return I_Ret

    End Function

    ''' <summary>
    ''' Adds up the SUR cell of grid records whose SOUKO_CD (from m_SpdHideFldLst) and HIN_CD cell
    ''' match the trimmed arguments. Records checked in DelChk are skipped. It returns 0 with the
    ''' total in PO_UriSur; an exception returns -255 and leaves PO_UriSur at 0.
    ''' </summary>
    Private Function GetMeisaiUriSur(
                        ByVal PI_SoukoCd As String,
                        ByVal PI_HinCd As String,
                        ByRef PO_UriSur As Decimal,
                        ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "GetMeisaiUriSur"
        Dim I_Ret As Integer = -255

        Dim E_Row As Integer
        Dim L_Row As Integer
        Dim wk_row As Integer

        Dim I_StrDenkuCd As String
        Dim I_StrSoukoCd As String = ""
        Dim I_StrHinCd As String
        Dim I_DelFlg As Boolean
        Dim I_KeySur As New Decimal

        Try
            PO_ErrMsg = ""
            PO_UriSur = 0
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)
            wk_row = (spd1_Main.RowCount - 1)

            '行追加モードの時は、最下行[+1]を画面入力行とするためここで追加分を減じておく
            If m_GamenKyoka.RowAdd Then
                ' Each record spans m_SpdInfo.DanSuu grid rows, and with RowAdd the last record is
                ' excluded. Example: RowCount 8, DanSuu 2, RowAdd on gives wk_row = 7 - 2 = 5 and
                ' a loop bound of 5 - 2 + 1 = 4. L_Row then takes 0, 2 and 4, so rows 6 and 7 are
                ' never read.
                wk_row = wk_row - m_SpdInfo.DanSuu
            End If

            '明細行を段数ごとに処理
            For L_Row =
                    0 To wk_row - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu

                '非表示項目リストのIndexを取得
                E_Row = SpdComm.GetCellValue_Integer(
                            spd1_Main,
                            L_Row + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan,
                            m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)
                I_DelFlg = SpdComm.GetCellValue_Boolean(
                        spd1_Main,
                        L_Row + m_SpdInfo.Fld(fldId.DelChk).Dan,
                        m_SpdInfo.Fld(fldId.DelChk).Retu)

                I_StrDenkuCd = m_SpdHideFldLst(E_Row).DENKU_CD


                '場所コード取得
                I_StrSoukoCd = m_SpdHideFldLst(E_Row).SOUKO_CD
                '品名コードを取得
                I_StrHinCd = SpdComm.GetCellValue_String(
                                spd1_Main,
                                L_Row + m_SpdInfo.Fld(fldId.HIN_CD).Dan,
                                m_SpdInfo.Fld(fldId.HIN_CD).Retu)

                If Not I_DelFlg Then

                    If I_StrSoukoCd = PI_SoukoCd AndAlso
                           I_StrHinCd = PI_HinCd Then

                        ' Records whose DENKU_CD is 512, 522 or 590 are never counted, even when
                        ' the place and item match.
                        If I_StrDenkuCd <> "512" AndAlso
                            I_StrDenkuCd <> "522" AndAlso
                            I_StrDenkuCd <> "590" Then

                            I_KeySur += SpdComm.GetCellValue_Decimal(
                                            spd1_Main,
                                            L_Row + m_SpdInfo.Fld(fldId.SUR).Dan,
                                            m_SpdInfo.Fld(fldId.SUR).Retu)

                        End If

                    End If

                End If

            Next

            PO_UriSur = I_KeySur

            I_Ret = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.ToString + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().Name

        End Try

        Return I_Ret

    End Function

    '---------------------------------------------------------------------------------
    '   機能：伝票Noを選択画面を表示する (1)
    '
    '   引数：PI_DataLst        IN :選択肢となるデータ
    '         PO_SelIdx         OUT:選択されたデータ部分の行Index
    '
    '   戻値：  0           ：選択された
    '         ！＝0         ：選択取り消し or 失敗
    '---------------------------------------------------------------------------------
    Private Function ShowSansyoForDenNo(
                        ByVal PI_DataLst As List(Of CLS_D11_Uri.gtypUriHd),
                        ByRef PO_SelIdx As Integer
                    ) As Integer

        Const THIS_METHOD_NAME As String = "ShowSansyoForDenNo"

        Dim I_Ret As Integer = -255
        Dim WW_Ret As Integer
        Dim W_ErrMsg As String = ""

        Const C_FORM_CAPTION As String = "伝票No"

        Dim colStyles As New FK05.gtypFK05ColStyles
        Dim DataLst As New List(Of FK05.gtypFK05Data)
        Dim DataInf As New FK05.gtypFK05Data

        Try
            ' PO_SelIdx starts at 0 and is filled by FK05.ShowSansyo. DataLst is built in
            ' PI_DataLst order, one entry per element, so the returned index addresses PI_DataLst
            ' directly.
            PO_SelIdx = 0

            colStyles.Initialize()

            ' The first three columns stay frozen. Col_0 carries DATA_NO at width 0, so each row
            ' includes it but it takes no visible space.
            colStyles.FrozenColCnt = 3

            '表示対象のカラムのみ定義

            With colStyles.Col_0    'データNo
                .Title = "データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With
            With colStyles.Col_1    '伝票No
                .Title = "伝票No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With colStyles.Col_2    '売上日
                .Title = "売上日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            With colStyles.Col_3    '計上
                .Title = "計上"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With colStyles.Col_4    '受注No
                .Title = "受注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With colStyles.Col_5    '件名
                .Title = "件名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With colStyles.Col_6    '得意先
                .Title = "得意先略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With colStyles.Col_7    '現場名１
                .Title = "現場名１"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With colStyles.Col_8    '担当者名
                .Title = "担当者略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            With DataLst
                .Clear()
                For I_Row As Integer = 0 To PI_DataLst.Count - 1
                    DataInf.Initialize()
                    DataInf.Fld_0 = PI_DataLst(I_Row).DATA_NO             'データNo
                    DataInf.Fld_1 = PI_DataLst(I_Row).DEN_NO              '伝票No
                    DataInf.Fld_2 = PI_DataLst(I_Row).DEN_YMD             '売上日
                    ' DEN_YMD is reformatted with slashes only when it is exactly 8 characters
                    ' long; any other length is shown as stored.
                    If DataInf.Fld_2.Length = 8 Then
                        DataInf.Fld_2 = Com06.ToYMDFormat(DataInf.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)    '売上日
                    End If
                    ' KEIJO_FL equal to Sumi shows ■, and every other value shows □.
                    If PI_DataLst(I_Row).KEIJO_FL = FKDef.genmKeijoFl.Sumi Then       '計上
                        DataInf.Fld_3 = "■"
                    Else
                        DataInf.Fld_3 = "□"
                    End If
                    DataInf.Fld_4 = PI_DataLst(I_Row).JYU_NO              '受注No
                    DataInf.Fld_5 = PI_DataLst(I_Row).KENMEI              '件名
                    DataInf.Fld_6 = PI_DataLst(I_Row).TOKSK_RM            '得意先
                    DataInf.Fld_7 = PI_DataLst(I_Row).GENBA_NM1           '現場名１
                    DataInf.Fld_8 = PI_DataLst(I_Row).TAN_RM              '担当者略名
                    .Add(DataInf)
                Next
            End With

            WW_Ret = FK05.ShowSansyo(Me, C_FORM_CAPTION, colStyles, DataLst, PO_SelIdx)

            ' Only a 0 from ShowSansyo gives 0. A cancel or failure returns -255 without a
            ' message; only exceptions reach the message box in Finally.
            Select Case WW_Ret
                Case 0 : '選択された
                Case Else : '取り消された or 失敗
                    GoTo ShowSansyoForDenNo_Exit
            End Select

            I_Ret = 0

ShowSansyoForDenNo_Exit:

        Catch ex As Exception
            W_ErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.ToString + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().Name

        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return I_Ret

    End Function

    '---------------------------------------------------------------------------------
    '   機能：中計/本計のマスタと、シーケンス先のマスタを読み込む
    '
    '   引数：PI_TokskCd    IN  中計/本計の得意先CD
    '         PI_SeqskCd    IN  シーケンス先の得意先CD
    '         PI_FindSiyoKbn IN 使用区分の検索モード
    '
    '   戻値：  0           ：成功
    '          15           ：対象データ無し
    '         ！＝0         ：失敗
    '
    '   Note: 請求先丸抱え => シーケンスなし
    '           請求先を指定したいのではなく、出荷先を指定していれば
    '           請求先はシーケンスに記録されているはず
    '---------------------------------------------------------------------------------
    Private Function GetTokskStruct(
                         ByVal PI_TokskCd As String,
                         ByVal PI_SeqskCd As String,
                         Optional ByVal PI_FindSiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn
                     ) As Integer

        Const THIS_METHOD_NAME As String = "GetTokskStruct"

        Dim W_Ret As Integer
        Dim I_Ret As Integer = -255
        Dim W_ErrMsg As String = ""

        Try

            ' All four cached structures are reset before any read, so a failed call leaves them
            ' initialized instead of holding a previous customer's data.
            m_SimeYmdChkArgs.Initialize()

            m_Toksk.Initialize(False)
            m_Seqsk.Initialize(False)
            m_GenbaRec.Initialize()

            '中計/本計のマスタ読込
            W_Ret = m_clsToksk.GetOneToksk(PI_TokskCd, W_ErrMsg, PI_FindSiyoKbn)
            ' The first code is looked up with PI_FindSiyoKbn (SiyoOn by default). Not found
            ' returns 15 and other failures return -255. In both cases, any text GetOneToksk left
            ' in W_ErrMsg is shown by the Finally block.
            Select Case W_Ret
                Case 0 : '正常
                    ' m_Toksk is copied from myData here, before any second GetOneToksk call can
                    ' replace myData.
                    m_Toksk = m_clsToksk.myData
                Case 15 : '存在せず
                    I_Ret = 15
                    GoTo GetTokskStruct_Exit
                Case Else : '失敗
                    GoTo GetTokskStruct_Exit
            End Select

            'シーケンス先のマスタ読込
            If PI_SeqskCd.Trim = "" Then
                'そのものである
                m_Seqsk = m_clsToksk.OyaData
            ElseIf PI_SeqskCd.Trim = PI_TokskCd.Trim Then
                '得意先指定のケース
                m_Seqsk = m_Toksk
            ElseIf PI_SeqskCd.Trim = m_Toksk.SEQSK_CD.Trim Then
                'シーケンス先は親データ
                m_Seqsk = m_clsToksk.OyaData
            Else
                'シーケンス先のマスタを個別に読込
                W_Ret = m_clsToksk.GetOneToksk(PI_SeqskCd, W_ErrMsg, MstDef.defFindSiyoKbn.All)
                ' The cases above compare trimmed codes. A blank PI_SeqskCd, or one equal to
                ' m_Toksk.SEQSK_CD, uses OyaData. A code equal to PI_TokskCd reuses m_Toksk. Only
                ' a different code reaches this separate read, which uses defFindSiyoKbn.All.
                Select Case W_Ret
                    Case 0 : '正常
                        m_Seqsk = m_clsToksk.myData
                    Case 15 : '存在せず
                        ' A missing billing master at this point sets its own message and returns
                        ' -255, unlike the 15 from the first read.
                        W_ErrMsg = "システムエラーです。" + vbCrLf + "処理対象の売上データの請求先のマスタのデータが削除されています。"
                        GoTo GetTokskStruct_Exit
                    Case Else : '失敗
                        GoTo GetTokskStruct_Exit
                End Select
            End If

            '期間チェック用構造体に設定
            With m_SimeYmdChkArgs
                ' KAISYU slot 0 takes the TUDO fields. SIME_YMD slot 1 is SIME_YMD1 padded to two
                ' digits (5 becomes "05"), and KAISYU slot 1 takes KAISYU_CD1 and KAISYU_NM1.
                ' Slots 2 and 3 get "00" and blanks. KET slot 0 comes from CHUKET_* and slot 1
                ' from HONKET_*.
                .KAISYU_CD(0) = Trim(m_Seqsk.KAISYU_CD_TUDO)
                .KAISYU_NM(0) = Trim(m_Seqsk.KAISYU_NM_TUDO)
                .SIME_YMD(1) = CStr(m_Seqsk.SIME_YMD1).PadLeft(2, "0"c)
                .KAISYU_CD(1) = Trim(m_Seqsk.KAISYU_CD1)
                .KAISYU_NM(1) = Trim(m_Seqsk.KAISYU_NM1)
                .SIME_YMD(2) = "00"
                .KAISYU_CD(2) = ""
                .KAISYU_NM(2) = ""
                .SIME_YMD(3) = "00"
                .KAISYU_CD(3) = ""
                .KAISYU_NM(3) = ""
                .KET_MD(0) = Trim(m_Seqsk.CHUKET_MD)
                .KET_KAISYU_CD(0) = Trim(m_Seqsk.CHUKET_KAISYU_CD)
                .KET_KAISYU_NM(0) = Trim(m_Seqsk.CHUKET_KAISYU_NM)
                .KET_MD(1) = Trim(m_Seqsk.HONKET_MD)
                .KET_KAISYU_CD(1) = Trim(m_Seqsk.HONKET_KAISYU_CD)
                .KET_KAISYU_NM(1) = Trim(m_Seqsk.HONKET_KAISYU_NM)
            End With

            ' 0 is returned only after both masters are loaded and m_SimeYmdChkArgs is filled.
            I_Ret = 0

GetTokskStruct_Exit:

        Catch ex As Exception

            W_ErrMsg = ex.Message + vbCrLf + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().ReflectedType.ToString + vbCrLf + System.Reflection.MethodBase.GetCurrentMethod().Name

        Finally

            'エラーメッセージが設定されていれば、エラー処理を行う
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return I_Ret

    End Function

End Class
