' Declares the form's private record types and the routines that load and save this screen's
' operator settings, clear stored column widths, step to the neighbouring sales slip, and fill the
' argument block for a sales unit-price lookup. Settings live in g_Settei as parallel name/value
' lists. ReadUnyo_Settei fills them from the settings store under screen key "D11", and
' ChangeFromSettei_Kinou and ChangeFromSettei_FontSize write them back. MoveDenpyo finds the
' neighbouring slip number in D11_URI_HD, reloads its header through m_clsUri, copies the header
' keys into m_Target and switches the form mode. Each routine collects its error text in strerr
' and shows it once, from its Finally block.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports Microsoft.VisualBasic.ControlChars
Imports MiteRio.SpdComm2

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "型定義"

    ''' <summary>
    ''' 画面の制御情報
    ''' </summary>
    Private Structure typGamenKyoka
        ''' <summary>
        ''' Each flag allows one kind of screen action: editing values, adding, deleting or moving
        ''' rows, and writing to the database. Initialize sets all five to True, so every action
        ''' starts allowed until code turns a flag off.
        ''' </summary>
        Public EditValue As Boolean
        Public RowAdd As Boolean
        Public RowDel As Boolean
        Public RowMov As Boolean
        Public DbKousin As Boolean

        Public Sub Initialize()
            EditValue = True
            RowAdd = True
            RowDel = True
            RowMov = True
            DbKousin = True
        End Sub
    End Structure

    ''' <summary>
    ''' 伝票前画面の現品数
    ''' </summary>
    Private Structure typGenZaiko
        ''' <summary>
        ''' These three quantities are taken over from the screen shown before the slip. Initialize
        ''' zeroes them, so 0 is also their value when nothing was passed in.
        ''' </summary>
        Public JituSur As Decimal                           ' 現品数(前画面)
        Public SaiteiZai As Decimal                         ' 最低在庫(前画面)
        Public SaidaiZai As Decimal                         ' 最大在庫(前画面)

        Public Sub Initialize()
            JituSur = 0
            SaiteiZai = 0
            SaidaiZai = 0
        End Sub
    End Structure

    ''' <summary>
    ''' 非表示Spdキー
    ''' </summary>
    Private Structure typSpdHideFld
        ''' <summary>
        ''' Hidden per-row values kept beside the spread. They hold the keys of the linked order,
        ''' shipment, inspection and maintenance-sales rows, together with cached tax, order and
        ''' item-master figures for that row.
        ''' </summary>
        Public MEI_SEQ As Integer                           ' 明細SEQ

        ' 受注データ連番・行内連番(主に修正＆削除時の照合に使用)
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public JCNTER As Integer
        Public JMEI_SEQ As Integer
        Public JLINE_NO As Integer

        ' 出荷データ連番(主に修正＆削除時の照合に使用)
        Public SYUKKA_DATA_NO As Integer

        ' 検収データ連番・行内連番(主に修正＆削除時の照合に使用)
        Public KENSYU_DATA_NO As Integer
        Public KENSYU_MEI_SEQ As Integer

        ' 整備売上データ連番・行内連番(主に修正＆削除時の照合に使用)
        Public SEIBIURI_DATA_NO As Integer
        Public SEIBIURI_MEI_SEQ As Integer
        Public SEIBIURI_LINE_NO As Integer


        Public HENK_YMD As String                           ' 返却日ＹＭＤ
        Public SEIBI_FL As genmSeibiFl                      ' 整備マーク
        Public RENT_MEIS_TYPE As genmRentMeisType           ' レンタル明細タイプ

        Public DENKU_CD As String                           ' 伝区
        Public SOUKO_CD As String                           ' 倉庫コード

        Public KAZEI_CD As String                           ' 課税CD
        Public ZEIRIT As Integer                            ' 税率(対象消費税率)
        Public ZEIOFF As Decimal                            ' 税オフ(課税非課税込額)

        Public ZEI As Decimal                               ' 消費税額

        Public KIHON_ZEIOFF As Decimal                      ' 基本税オフ(課税非課税込額)
        Public KIHON_ZEI As Decimal                         ' 基本消費税額


        Public HIN_SYU_CD As String                         ' 品種
        Public HIN_SYU_BNR As genmHinSyuBnr                 ' 品物出物

        Public HAIT_KBN_CD As String                        ' 配達区分CD
        Public SIRSK_CD As String                           ' 仕入先CD

        Public SET_OYAKO_FL As genmSetOyakoFl               ' セット品親子フラグ

        Public SYUKKA_FL As genmSyukkaFl                    ' 出荷フラグ

        ''' <summary>
        ''' The _Other pair covers only rows above the given row whose detail sequence matches: one
        ''' field holds their count and the other the quantity they shipped.
        ''' </summary>
        Public SyukkaCnt_Other As Integer                   ' 指定行より前に存在する同種の件数/Spread「明細連番」が一致するもの
        Public SyukkaSur_Other As Decimal                   ' 指定行より前に存在する同種の件数/Spread「明細連番」が一致するものにおける出荷された数量


        Public JyuHinSyuCd As String                        ' 受注品種CD
        Public JyuSur As Decimal                            ' 受注数量
        Public JyuTanka As Decimal                          ' 受注単価
        Public JyuGenTanka As Decimal                       ' 受注原単価
        Public JyuGenka As Decimal                          ' 受注原価
        Public JyuKin As Decimal                            ' 受注金額

        Public JyuStartYmd As String                        ' 受注開始ｙｍｄ

        Public JyuNissu As Decimal                          ' 受注日数

        Public SUR_AT_SYUKKA As Decimal                     ' 出荷数量

        ''' <summary>
        ''' The return-history dates are kept as strings. Initialize leaves them empty, which is
        ''' their value until return history is loaded for the row.
        ''' </summary>
        Public HENK_YMD_Min As String                       ' 当明細に紐づく返却履歴の返却日ＹＭＤ群のうち最小値
        Public HENK_YMD_Max As String                       ' 当明細に紐づく返却履歴の返却日ＹＭＤ群のうち最大値
        Public END_YMD_Max As String                        ' 当明細に紐づく返却履歴の終了日ＹＭＤ群のうち最大値

        Public HENK_SUR_Total As Decimal                    ' 当明細に紐づく返却履歴の返却数量群の合計

        Public Hin_JIGYOU_CD As String                      ' 品物マスターの事業CD
        Public Hin_TANI_JUR As Decimal                      ' 品物マスターの単位重量

        ' 品物マスターの限界原単価
        Public Hin_HGEN_TNK_NUKI_RENT As Decimal            ' レンタル
        Public Hin_HGEN_TNK_NUKI_HI As Decimal              ' 日極
        Public Hin_HGEN_TNK_NUKI_TUKI As Decimal            ' 月極

        Public Hin_HURI_TNK_NUKI_KIHON As Decimal           ' 品物マスターの付随単価抜き(基本)
        Public Hin_MESSON_TNK_NUKI As Decimal               ' 品物マスターの滅損単価抜き
        Public Hin_MESSON_GEN_TNK_NUKI As Decimal           ' 品物マスターの滅損原価

        Public Hin_ZAIKO_YOUHI As genmZaikoYouhi            ' 品物マスターの在庫要否
        Public Hin_TANPIN_FL As Boolean                     ' 品物マスターの単品フラグ
        Public Hin_GENKA_HOU As genmGenkaHou                ' 品物マスターの原価計算方法

        ' 品物マスターの各原単価
        Public GenTnk_Standard As Decimal                   ' 標準原価(原単価)
        Public GenTnk_LastSir As Decimal                    ' 最終仕入原単価
        Public GenTnk_SoukoAvg As Decimal                   ' 倉庫毎平均原単価

        ''' <summary>
        ''' Resets a row to zero numbers and empty strings, with fixed enum defaults (Normal, Mihen,
        ''' Hanbai, Nasi, Mi, NotNeed, StandardCost). As a result, a freshly initialised row carries
        ''' no link to any order, shipment, inspection or maintenance-sales record.
        ''' </summary>
        Public Sub Initialize()
            MEI_SEQ = 0

            ' 受注データ連番・行内連番
            JDATA_NO = 0
            JYU_NO = ""                                 ' 単頁伝票番号
            JCNTER = 0
            JMEI_SEQ = 0
            JLINE_NO = 0

            ' 出荷データ連番
            SYUKKA_DATA_NO = 0

            ' 検収データ連番・行内連番
            KENSYU_DATA_NO = 0
            KENSYU_MEI_SEQ = 0

            ' 整備売上データ連番・行内連番
            SEIBIURI_DATA_NO = 0
            SEIBIURI_MEI_SEQ = 0
            SEIBIURI_LINE_NO = 0

            SEIBI_FL = genmSeibiFl.Normal               ' 整備マーク
            RENT_MEIS_TYPE = genmRentMeisType.Mihen

            HENK_YMD = ""                               ' 返却日ＹＭＤ
            DENKU_CD = ""                               ' 伝区
            SOUKO_CD = ""                               ' 倉庫CD

            KAZEI_CD = ""                               ' 課税CD
            ZEIRIT = 0                                  ' 税率(対象消費税率)
            ZEIOFF = 0                                  ' 税オフ(課税非課税込額)

            ZEI = 0                                     ' 消費税額

            KIHON_ZEIOFF = 0                            ' 基本税オフ(課税非課税込額)
            KIHON_ZEI = 0                               ' 基本消費税額


            HIN_SYU_CD = ""                             ' 品種
            HIN_SYU_BNR = genmHinSyuBnr.Hanbai          ' 品物出物

            HAIT_KBN_CD = ""                            ' 配達区分CD
            SIRSK_CD = ""                               ' 仕入先CD

            SET_OYAKO_FL = genmSetOyakoFl.Nasi          ' セット品親子フラグ
            SYUKKA_FL = genmSyukkaFl.Mi                   ' 出荷フラグ

            SyukkaCnt_Other = 0                         ' 指定行より前に存在する同種の件数/Spread「明細連番」が一致するもの
            SyukkaSur_Other = 0                         ' 指定行より前に存在する同種の件数/Spread「明細連番」が一致するものにおける出荷された数量


            JyuHinSyuCd = ""                            ' 受注品種CD
            JyuSur = 0                                  ' 受注数量
            JyuTanka = 0                                ' 受注単価
            JyuGenTanka = 0                             ' 受注原単価
            JyuGenka = 0                                ' 受注原価
            JyuKin = 0                                  ' 受注金額

            JyuStartYmd = ""                            ' 受注開始ｙｍｄ

            JyuNissu = 0                                ' 受注日数

            SUR_AT_SYUKKA = 0                           ' 出荷数量

            HENK_YMD_Min = ""                           ' 当明細に紐づく返却履歴の返却日ＹＭＤ群のうち最小値
            HENK_YMD_Max = ""                           ' 当明細に紐づく返却履歴の返却日ＹＭＤ群のうち最大値
            END_YMD_Max = ""                            ' 当明細に紐づく返却履歴の終了日ＹＭＤ群のうち最大値

            HENK_SUR_Total = 0                          ' 当明細に紐づく返却履歴の返却数量群の合計

            Hin_JIGYOU_CD = ""                          ' 品物マスターの事業CD
            Hin_TANI_JUR = 0                            ' 品物マスターの単位重量

            ' 品物マスターの限界原単価
            Hin_HGEN_TNK_NUKI_RENT = 0
            Hin_HGEN_TNK_NUKI_HI = 0
            Hin_HGEN_TNK_NUKI_TUKI = 0

            Hin_HURI_TNK_NUKI_KIHON = 0                         ' 品物マスターの付随単価抜き(基本)
            Hin_MESSON_TNK_NUKI = 0                             ' 品物マスターの滅損単価抜き
            Hin_MESSON_GEN_TNK_NUKI = 0                         ' 品物マスターの滅損原価

            Hin_ZAIKO_YOUHI = genmZaikoYouhi.NotNeed            ' 品物マスターの在庫要否
            Hin_TANPIN_FL = False                               ' 品物マスターの単品フラグ
            Hin_GENKA_HOU = genmGenkaHou.StandardCost           ' 品物マスターの原価計算方法

            ' 品物マスターの各原単価
            GenTnk_Standard = 0
            GenTnk_LastSir = 0
            GenTnk_SoukoAvg = 0
        End Sub
    End Structure

    ''' <summary>
    ''' 明細計情報を退避する構造体
    ''' </summary>
    Private Structure typBdTotal
        ''' <summary>
        ''' Running totals over the detail lines, zeroed by Initialize before a recount. KIN_Rental,
        ''' KIN_Other and KIN_Kihon split the amount by kind, while KIN holds the overall amount.
        ''' </summary>
        Public LineCnt As Integer

        Public GENKA As Decimal

        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal

        Public KIN_Rental As Decimal
        Public KIN_Other As Decimal
        Public KIN_Kihon As Decimal

        Public JUR As Decimal

        Public Sub Initialize()
            LineCnt = 0

            GENKA = 0

            KIN = 0
            ZEIOFF = 0
            ZEI = 0

            KIN_Rental = 0
            KIN_Other = 0
            KIN_Kihon = 0

            JUR = 0
        End Sub
    End Structure

    ''' <summary>
    ''' 動作ターゲット
    ''' </summary>
    ''' <remarks>参照モードで呼びだされた時、行を特定するためのキー項目など</remarks>
    Private Structure typTarget
        ''' <summary>
        ''' Keys of the slip the screen is working on. MoveDenpyo copies DATA_NO, JDATA_NO,
        ''' GENKAKE_FL and TAX_PROC_FL from the loaded header. When no header is found it calls
        ''' Initialize, which restores the Kake and SeiqSoto defaults and clears MEMO.
        ''' </summary>
        Public DATA_NO As Integer

        Public JDATA_NO As Integer
        Public GENKAKE_FL As genmGenKakeFl
        Public TAX_PROC_FL As genmTaxProcFl     ' 消費税処理フラグ

        Public MEMO As String                   ' 備考

        Public Sub Initialize()
            DATA_NO = 0
            JDATA_NO = 0                        ' 受注データ連番 
            GENKAKE_FL = genmGenKakeFl.Kake     ' 現掛フラグ
            TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            MEMO = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 基準日
    ''' </summary>
    Private Structure typKjnDate
        ''' <summary>
        ''' Initialize does not clear StartUpSysYmd, so that date keeps its value when the other
        ''' base dates are reset.
        ''' </summary>
        Public StartUpSysYmd As String
        Public TaxKjnYmd As String
        Public GenkaKjnYmd As String
        Public ZaikoKjnYmd As String

        Public DefaultDenYmd As String

        Public Sub Initialize()
            TaxKjnYmd = ""
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""

            DefaultDenYmd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 直前の基準日を保持する構造体
    ''' </summary>
    Private Structure typPreVal
        ''' <summary>
        ''' Mirrors the three base dates of typKjnDate, so earlier values can be held next to the
        ''' current ones. Initialize empties all three.
        ''' </summary>
        Public TaxKjnYmd As String
        Public GenkaKjnYmd As String
        Public ZaikoKjnYmd As String

        Public Sub Initialize()
            TaxKjnYmd = ""
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
        End Sub
    End Structure

#End Region

#Region "コントロール設定情報"

#Region "コントロールイベント設定処理"

    ''' <summary>
    ''' Writes every function-setting flag to the settings store under screen "D11" and the current
    ''' operator. Each value is stored as "1" or "0", the same encoding that ReadUnyo_Settei turns
    ''' back into True.
    ''' </summary>
    Private Sub ChangeFromSettei_Kinou()

        Dim strerr As String = ""

        Try
            With g_Settei

                ' Kinou_ItemName and Kinou_ItemValue are parallel lists, so index i pairs a
                ' setting key with its flag. An empty list writes nothing.
                For i As Integer = 0 To .Kinou_ItemName.Count - 1

                    Dim intflg As Boolean = .Kinou_ItemValue(i)
                    Dim strkey As String = .Kinou_ItemName(i)

                    ' Writes one entry per key; a failure part-way leaves the earlier keys already
                    ' written.
                    Call FK01_WriteUnyoInfo("D11", gstrInpMan, strkey, If(intflg = True, "1", "0"))

                Next

            End With

        Catch ex As Exception

            ' Frame 0 of a new stack trace is this method itself, so the message names the
            ' declaring type and the method that failed.
            With (New System.Diagnostics.StackTrace).GetFrame(0)
                strerr = ex.Message & vbCrLf & vbCrLf & _
                         .GetMethod.ReflectedType.ToString & vbCrLf & _
                         .GetMethod().Name
            End With

        Finally

            ' Both the Catch path and any earlier text placed in strerr are shown here, once, in a
            ' single exclamation box.
            If strerr <> "" Then MessageBox.Show(strerr, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

    ''' <summary>
    ''' Applies a new form font size and saves it under the key "FormFontSize". ReadUnyo_Settei
    ''' picks that key out separately, ahead of the flag lists.
    ''' </summary>
    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)


        Dim strerr As String = ""

        Try
            ' 共通設定クラスの設定に従ってテキストサイズの変更を行う
            Call HideEditor(True)
            spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(fldId.DelChk).Retu)
            ' A new Font is built from the current font name with the requested size; the name
            ' itself is kept.
            Me.Font = New Font(Me.Font.Name, PI_fontSize)

            ' The saved value is the size read back from Me.Font after the change, not the raw
            ' argument.
            Call FK01_WriteUnyoInfo("D11", gstrInpMan, "FormFontSize", Me.Font.Size)

        Catch ex As Exception

            With (New System.Diagnostics.StackTrace).GetFrame(0)
                strerr = ex.Message & vbCrLf & vbCrLf & _
                         .GetMethod.ReflectedType.ToString & vbCrLf & _
                         .GetMethod().Name
            End With

        Finally

            If strerr <> "" Then MessageBox.Show(strerr, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

    ''' <summary>
    ''' Discards the saved spread column widths. The user is told first that the default widths only
    ''' take effect after the slip-entry screen is closed and reopened.
    ''' </summary>
    Private Sub SetspdWidthClear()

        Dim strerr As String = ""

        Try
            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & vbCrLf & _
                            "一旦伝票入力画面を終了して開きなおしてください", Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Setting m_saveSpdWidth to False, together with blanking the "spdWidth" entry of this
            ' form's section in the ini file, leaves no stored widths behind.
            m_saveSpdWidth = False
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "spdWidth", "")

        Catch ex As Exception

            With (New System.Diagnostics.StackTrace).GetFrame(0)
                strerr = ex.Message & vbCrLf & vbCrLf & _
                         .GetMethod.ReflectedType.ToString & vbCrLf & _
                         .GetMethod().Name
            End With

        Finally

            If strerr <> "" Then MessageBox.Show(strerr, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub


#End Region

#Region "最終処理設定情報"

    ''' <summary>
    ''' Loads display and function settings for screen "D11" into g_Settei. Each stored value of "1"
    ''' becomes True and any other value becomes False. Keys that match no entry in the name lists
    ''' are ignored.
    ''' </summary>
    Private Sub ReadUnyo_Settei()

        Dim strerr As String = ""
        Dim uList As New List(Of FK01.gtypUnyoInfo)

        Try

            With g_Settei

                ' 表示設定の読み込み

                If gunyHYOJI_SETTEI_TANTO = genmKyokaKbn.Ari Then
                    ' Display settings come from the operator's own entries when
                    ' gunyHYOJI_SETTEI_TANTO is Ari. Otherwise they come from the shared operator
                    ' code "9999", so every operator then sees the same display settings.
                    Call FK01_GetUnyoInfo("D11", gstrInpMan, "", uList, strerr)
                Else
                    Call FK01_GetUnyoInfo("D11", "9999", "", uList, strerr)
                End If

                For i As Integer = 0 To uList.Count - 1

                    Dim strkey As String = uList(i).UNYO_KEY
                    ' Only the exact string "1" counts as True; an empty value or any other text
                    ' reads as False.
                    Dim blnValue As Boolean = If(uList(i).UNYO_VAL = "1", True, False)

                    ' Only the first display item whose name equals the key is updated.
                    For j As Integer = 0 To .Hyoji_ItemName.Count - 1
                        If strkey = .Hyoji_ItemName(j) Then
                            .Hyoji_ItemValue(j) = blnValue
                            Exit For
                        End If
                    Next

                Next


                ' 機能設定の読み込み

                Call FK01_GetUnyoInfo("D11", gstrInpMan, "", uList, strerr)

                ' Function settings are always read for the current operator, whatever the
                ' display-setting mode is.
                For i As Integer = 0 To uList.Count - 1

                    Dim strkey As String = uList(i).UNYO_KEY
                    Dim blnValue As Boolean = If(uList(i).UNYO_VAL = "1", True, False)

                    If strkey = "FormFontSize" Then
                        ' FormFontSize holds a number rather than a flag, so its raw stored value
                        ' goes to FromFontSize and is not matched against the function list.
                        .FromFontSize = uList(i).UNYO_VAL

                    Else

                        For j As Integer = 0 To .Kinou_ItemName.Count - 1

                            If strkey = .Kinou_ItemName(j) Then
                                .Kinou_ItemValue(j) = blnValue
                                Exit For
                            End If

                        Next
                    End If

                Next

            End With

        Catch ex As Exception

            With (New System.Diagnostics.StackTrace).GetFrame(0)
                strerr = ex.Message & vbCrLf & vbCrLf & _
                             .GetMethod.ReflectedType.ToString & vbCrLf & _
                             .GetMethod().Name
            End With

        Finally

            If strerr <> "" Then MessageBox.Show(strerr, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

#End Region

#End Region

#Region "伝票移動処理"

    ''' <summary>
    ''' 伝票移動処理
    ''' </summary>
    ''' <param name="PI_ZengoFl">0：前の伝票へ、1：後の伝票へ</param>
    Private Sub MoveDenpyo(ByVal PI_ZengoFl As Integer)
        ' Moves to the previous slip (PI_ZengoFl = 0) or the next slip (any other value), relative
        ' to the number in txtDenNo, skipping genmDenMishou. It reloads the header, resets the
        ' header controls and puts the form into Edit_2 or Delete_2.
        Dim strerr As String = ""

        Dim intSerch As Integer

        Dim ListDen As New List(Of CLS_D11_Uri.gtypUriHd)
        Dim sqlcmd As New System.Text.StringBuilder
        Dim dstemp As DataSet = Nothing

        Dim SearchDenNo As String = ""
        Dim DenNo As String = ""

        Try
            ' With a blank number the base becomes "999999999". The previous direction then takes
            ' the highest number below that base, and the next direction only finds numbers above
            ' it.
            SearchDenNo = txtDenNo.Text
            ' 伝票管理項目にゴミ伝票が登録されていない時の対応
            If SearchDenNo.Trim = "" Then SearchDenNo = "999999999"

            If PI_ZengoFl = 0 Then         ' 0：前の伝票へ、1：後の伝票へ

                '検索基準伝票番号が登録対象外も含めて一番前のもの(除:ゴミ伝票)を取得する
                sqlcmd.Length = 0
                sqlcmd.AppendLine("SELECT ")
                sqlcmd.AppendLine("DEN_NO ")
                sqlcmd.AppendLine("FROM ")
                sqlcmd.AppendLine("D11_URI_HD ")
                sqlcmd.AppendLine("WHERE ")
                ' Single quotes in the search number and company code are doubled before being
                ' placed inside the quoted literals. Only slips of the current company gstrKaiCd
                ' are searched.
                sqlcmd.AppendLine("DEN_NO < '" & Replace(SearchDenNo, "'", "''") & "' AND ")
                sqlcmd.AppendLine("DEN_NO <> '" & genmDenMishou & "' AND ")
                sqlcmd.AppendLine("KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                sqlcmd.AppendLine("ORDER BY ")
                ' Descending order puts the nearest lower number first. For example, from base
                ' '000120' with '000118' and '000119' present, row 0 is '000119'.
                sqlcmd.AppendLine("DEN_NO DESC ")

                dstemp = New DataSet
                ' On Ok, row 0 gives the target number. Inv means no row matched. Exit Sub on
                ' either error still runs the Finally block, which shows the message.
                Select Case gcnnMain.ExecuteAdapter(sqlcmd.ToString, dstemp)
                    Case Com01Def.Com01Err.Ok
                        DenNo = CStr(dstemp.Tables(0).Rows(0)("DEN_NO"))
                    Case Com01Def.Com01Err.Inv
                        strerr = "一番前の伝票です。"
                        Exit Sub
                    Case Else
                        strerr = "売上データの読み込みに失敗しました。"
                        Exit Sub
                End Select

            Else   ' 1：後の伝票へ

                '検索基準伝票番号が登録対象外も含めて一番後のものを取得する
                sqlcmd.Length = 0
                sqlcmd.AppendLine("SELECT ")
                sqlcmd.AppendLine("DEN_NO ")
                sqlcmd.AppendLine("FROM ")
                sqlcmd.AppendLine("D11_URI_HD ")
                sqlcmd.AppendLine("WHERE ")
                sqlcmd.AppendLine("DEN_NO > '" & Replace(SearchDenNo, "'", "''") & "' AND ")
                sqlcmd.AppendLine("DEN_NO <> '" & genmDenMishou & "' AND ")
                sqlcmd.AppendLine("KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                sqlcmd.AppendLine("ORDER BY ")
                ' Ascending order puts the nearest higher number first, so row 0 is the slip
                ' directly after the base.
                sqlcmd.AppendLine("DEN_NO ASC ")

                dstemp = New DataSet
                Select Case gcnnMain.ExecuteAdapter(sqlcmd.ToString, dstemp)
                    Case Com01Def.Com01Err.Ok
                        DenNo = CStr(dstemp.Tables(0).Rows(0)("DEN_NO"))
                    Case Com01Def.Com01Err.Inv
                        strerr = "一番後の伝票です。"
                        Exit Sub
                    Case Else
                        strerr = "売上データの読み込みに失敗しました。"
                        Exit Sub
                End Select

            End If   ' (判定: 移動方向)

            ' DisplayMode.Update 以外の時は動作モードを「更新」にして移動先の情報を取得する
            Select Case m_Mode
                ' Add and edit modes become Edit_1, because the slip being moved to already
                ' exists. Delete modes stay in delete, as Delete_1.
                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    ' Confirmation is asked only while btnF5 is enabled. Answering anything but
                    ' Yes leaves the mode and the screen unchanged.
                    If Me.btnF5.Enabled = True Then
                        If MessageBox.Show("入力内容を破棄し、伝票を移動します。よろしいですか？", Me.C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    m_Mode = MyMode.Edit_1
                Case MyMode.Delete_1, MyMode.Delete_2
                    m_Mode = MyMode.Delete_1
            End Select

            ' The conditions are reset before use, and From and To are set to the same number so
            ' that only that slip number is selected. Newest date first, then highest DATA_NO,
            ' sets the order of ListDen.
            Call m_clsUri.m_Joken.Initialize()
            With m_clsUri.m_Joken
                .DenNo_Fr = DenNo
                .DenNo_To = DenNo
                .OrderBy = "D11.DEN_YMD DESC, D11.DATA_NO DESC"
            End With

            ' A return value of 0 means headers were found. Any other value, with strerr possibly
            ' filled in, goes to the clearing branch.
            intSerch = m_clsUri.GetDenpyoLst(ListDen, strerr, True)

            If intSerch = 0 Then
                intSerch = 0
                'クエリが複数の時は選択して表示　2019/04/25 標準在庫対応(另)
                If ListDen.Count > 1 Then ShowSansyoForDenNo(ListDen, intSerch)

                ' With more than one header for the number, ShowSansyoForDenNo receives the list
                ' and intSerch. The header at intSerch is then shown; with a single header, index
                ' 0 is used.
                With ListDen(intSerch)
                    txtDenNo.Text = CStr(.DEN_NO)
                    txtJyuNo.Text = .JYU_NO
                    ' Modified is reset after each programmatic fill, so the new text is not
                    ' flagged as a user change.
                    txtJyuNo.Modified = False
                    ' An inspection or maintenance-sales number of 0 is shown as a blank box
                    ' rather than as "0".
                    If .D53_KENSYU_NO = 0 Then
                        txtKensyuNo.Text = ""
                    Else
                        txtKensyuNo.Text = .D53_KENSYU_NO
                    End If
                    txtKensyuNo.Modified = False
                    If .D57_SEIBIURI_NO = 0 Then
                        txtSeibiUriNo.Text = ""
                    Else
                        txtSeibiUriNo.Text = .D57_SEIBIURI_NO
                    End If
                    txtSeibiUriNo.Modified = False


                    txtTokskCd.Text = .TOKSK_CD
                    txtTokskCd.Modified = False
                    txtTokskNm1.Text = .TOKSK_NM1
                    txtTokskNm2.Text = .TOKSK_NM2
                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                    FK04.FK04_GetComboSelectIndex(cboSimeType, CStr(.SIME_TYPE), True)

                End With

                ' The header keys are copied so that later processing works on exactly the header
                ' that was displayed.
                With m_Target
                    .DATA_NO = ListDen(intSerch).DATA_NO
                    .JDATA_NO = ListDen(intSerch).JDATA_NO
                    .GENKAKE_FL = ListDen(intSerch).GENKAKE_FL
                    .TAX_PROC_FL = ListDen(intSerch).TAX_PROC_FL
                End With

            Else
                ' With nothing loaded, the header controls are blanked, tax processing falls back
                ' to SeiqSoto and the closing type falls back to Getu.
                txtDenNo.Text = ""
                txtJyuNo.Text = ""
                txtJyuNo.Modified = False
                txtKensyuNo.Text = ""
                txtKensyuNo.Modified = False
                txtSeibiUriNo.Text = ""
                txtSeibiUriNo.Modified = False
                txtTokskCd.Text = ""
                txtTokskCd.Modified = False
                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""
                SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)
                FK04.FK04_GetComboSelectIndex(cboSimeType, CStr(genmSimeType.Getu), True)

                m_Target.Initialize()

                ' Code 15 is the one lookup result that gets no default message here. Any message
                ' left in strerr is still shown by the Finally block.
                If intSerch <> 15 Then
                    'ほかで検索エラーメッセージ出しているので2023/08/07
                    If strerr = "" Then strerr = "売上データの読み込みに失敗しました。"
                End If

            End If

            ' txtDenNo was overwritten by code above, so its Modified flag is cleared here as
            ' well.
            txtDenNo.Modified = False

            lblDenNo_Title.Text = "伝票No"

            ' NOTE:編集2で編集可にする
            Select Case m_Mode
                ' The Edit_2 and Delete_2 modes make the screen editable for the loaded slip.
                ' Modes outside these two case groups are left as they are.
                Case MyMode.Add_1, MyMode.Edit_1, MyMode.Add_2, MyMode.Edit_2
                    SubModeEdit_2(MyMode.Edit_2, False, False)              ' 編集(更新時)

                Case MyMode.Delete_1, MyMode.Delete_2
                    SubModeEdit_2(MyMode.Delete_2, False, False)
            End Select

        Catch ex As Exception

            With (New System.Diagnostics.StackTrace).GetFrame(0)
                strerr = ex.Message & vbCrLf & vbCrLf & _
                         .GetMethod.ReflectedType.ToString & vbCrLf & _
                         .GetMethod().Name
            End With

        Finally

            ' Errors from the query, from the lookup or from an exception are all shown from here,
            ' once.
            If strerr <> "" Then MessageBox.Show(strerr, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub   ' MoveDenpyo

#End Region

#Region "売上単価の取得"

    ''' <summary>
    ''' FK08 用引数の指定
    ''' </summary>
    ''' <param name="PI_fk08Arg">(O) FK08用情報</param>
    ''' <remarks></remarks>
    Private Sub SetFK08UriTnkArg(ByRef PI_fk08Arg As FK08.gtypFK08UriTnkArg)

        ' The argument is passed ByRef and may carry values from an earlier call, so it is
        ' re-initialised before the fields of the current customer m_Toksk are copied in.
        PI_fk08Arg.Initialize()

        PI_fk08Arg.TOKSK_CD = m_Toksk.CD
        PI_fk08Arg.TOKSK_RM = m_Toksk.RM
        PI_fk08Arg.TKA_SYURUI = m_Toksk.TKA_SYURUI                       ' レンタル価格種類(レンタル掛率)
        PI_fk08Arg.TKA_KAKE_RATE = m_Toksk.TKA_KAKE_RATE                  ' レンタル価格掛率
        ' The rental price kind and rate, and the basic price kind and rate, are passed separately
        ' from the general pair above them.
        PI_fk08Arg.TKA_SYURUI_RENT = m_Toksk.TKA_SYURUI_RENT
        PI_fk08Arg.TKA_KAKE_RATE_RENT = m_Toksk.TKA_KAKE_RATE_RENT
        PI_fk08Arg.TKA_SYURUI_KIHON = m_Toksk.TKA_SYURUI_KIHON              ' 基本価格種類(基本掛率)
        PI_fk08Arg.TKA_KAKE_RATE_KIHON = m_Toksk.TKA_KAKE_RATE_KIHON             ' 基本掛率
        PI_fk08Arg.TAX_HSU_FL = m_Toksk.TAX_HSU_FL
        PI_fk08Arg.KNG_HSU_FL = m_Toksk.KNG_HSU_FL
        ' The only value not taken from m_Toksk: the special-item unit-price setting comes from
        ' the global gunyTOKHIN_TANKA_KBN.
        PI_fk08Arg.TOKHIN_TANKA_KBN = gunyTOKHIN_TANKA_KBN

    End Sub

#End Region

End Class
