' Builds the column definition for one report or grid column from its item label. The label
' selects a case that fills the CellDef with a SQL select fragment, the result-set column name the
' value is read back under, a cell type, a width and, for dates, an output format. The fragments
' use table aliases such as H, B, TK, GE, JH and D53, so a query built from them works only if it
' joins its tables under exactly those aliases. Labels that match no case still return a CellDef,
' after a message box is shown.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports GrapeCity.Win.Editors.Fields.Design
Imports VBReport.CellReport

Partial Module CellDefinitions

    ''' <summary>
    ''' Returns a new CellDef on every call, so callers can change the result without touching
    ''' another column's definition. The label is matched exactly, including the half-width katakana
    ''' in labels such as 得意先ｺｰﾄﾞ and ﾏｰｸ. A full-width spelling of the same word falls through to
    ''' Case Else.
    ''' </summary>
    Public Function MakeCellDef(PI_KoumokuID As String) As CellDef
        Dim structCellDefLocal As New CellDef
        With structCellDefLocal
            ' Initialize runs before anything is assigned. Any field that a case leaves unset
            ' keeps its initialized value, which for most labels includes cellType and format.
            .Initialize()
            .ID = PI_KoumokuID
            ' The header text defaults to the label itself. Only 型番・規格, 配達区分/配区 and the three 商品分類
            ' cases replace it.
            .JpnNm = PI_KoumokuID
            Select Case PI_KoumokuID
                Case "伝票No"
                    ' For a plain column, fieldNm is the column name without its alias prefix,
                    ' because that is how the value is named in the result set. For an expression,
                    ' the fragment carries an AS alias and fieldNm repeats it. The two must stay
                    ' in step, or the value cannot be found by name.
                    .fieldSQL = "H.DEN_NO"
                    .fieldNm = "DEN_NO"
                    ' Number-type identifiers are right-aligned. Every other case that does not
                    ' set cellType keeps the initialized type.
                    .cellType = enmCellType.RightTxt
                    .cellWidth = 70
                Case "現掛区分"
                    .fieldSQL = "(CASE H.GENKAKE_FL "
                    ' The enum value goes into the SQL as an integer literal, so renumbering
                    ' enmJokenTorihiki changes which rows show 現金. Every other value, including
                    ' NULL, shows 掛.
                    .fieldSQL += "WHEN " & CInt(enmJokenTorihiki.Cash) & " THEN '現金' "
                    .fieldSQL += "ELSE '掛' END) AS  GENKAKE_NM"
                    .fieldNm = "GENKAKE_NM"
                    .cellWidth = 80
                Case "締切形式"
                    .fieldSQL = "(CASE H.SIME_TYPE "
                    ' Only the Tudo value maps to 都度. Every other SIME_TYPE, NULL included, reads
                    ' 月締.
                    .fieldSQL += " WHEN " & CInt(genmSimeType.Tudo) & " THEN '都度' "
                    .fieldSQL += " ELSE '月締' END) AS SIME_TYPE_NM"
                    .fieldNm = "SIME_TYPE_NM"
                    .cellWidth = 100
                Case "税処理区分"
                    .fieldSQL = "(CASE H.TAX_PROC_FL "
                    ' Two enum values map to their own labels. Any other TAX_PROC_FL value, NULL
                    ' included, falls to 税計算なし.
                    .fieldSQL += " WHEN " & CInt(Keta_TaxProcFl.Seikyu) & " THEN '請求時外税' "
                    .fieldSQL += " WHEN " & CInt(Keta_TaxProcFl.Denpyo) & " THEN '伝票毎外税' "
                    .fieldSQL += " ELSE '税計算なし' END) AS TAX_PROC_FL_NM"
                    .fieldNm = "TAX_PROC_FL_NM"
                    .cellWidth = 100
                Case "売上日"
                    .fieldSQL = "H.DEN_YMD"
                    .fieldNm = "DEN_YMD"
                    .cellWidth = 84
                    .format = enmOutFormat.day
                Case "請求締日"
                    .fieldSQL = "H.SIME_YMD"
                    .fieldNm = "SIME_YMD"
                    .cellWidth = 84
                    .format = enmOutFormat.day
                Case "計上"
                    ' The flag is compared with a literal 1 rather than an enum, so any other
                    ' value, NULL included, shows 未計上.
                    .fieldSQL = "(CASE H.KEIJO_FL WHEN 1 THEN '計上' ELSE '未計上' END) AS  KEIJO_NM"
                    .fieldNm = "KEIJO_NM"
                    .cellWidth = 60
                Case "得意先ｺｰﾄﾞ"
                    .fieldSQL = "H.TOKSK_CD"
                    .fieldNm = "TOKSK_CD"
                    .cellWidth = 110
                Case "得意先略名"
                    .fieldSQL = "TK.TOKSK_RM"
                    .fieldNm = "TOKSK_RM"
                    .cellWidth = 150
                Case "得意先名１"
                    .fieldSQL = "H.TOKSK_NM1"
                    .fieldNm = "TOKSK_NM1"
                    .cellWidth = 180
                Case "得意先名２"
                    .fieldSQL = "H.TOKSK_NM2"
                    .fieldNm = "TOKSK_NM2"
                    .cellWidth = 100
                Case "現場ｺｰﾄﾞ"
                    .fieldSQL = "H.GENBA_CD"
                    .fieldNm = "GENBA_CD"
                    .cellWidth = 110
                Case "現場略名"
                    ' ISNULL turns a missing GENBA_RM, for example when no GE row matches, into a
                    ' single space rather than NULL. Several other lookup names below follow the
                    ' same pattern.
                    .fieldSQL = "IsNull(GE.GENBA_RM, ' ') AS GENBA_RM"
                    .fieldNm = "GENBA_RM"
                    .cellWidth = 150
                Case "現場名１"
                    .fieldSQL = "H.GENBA_NM1"
                    .fieldNm = "GENBA_NM1"
                    .cellWidth = 180
                Case "現場名２"
                    .fieldSQL = "H.GENBA_NM2"
                    .fieldNm = "GENBA_NM2"
                    .cellWidth = 100
                Case "現場〒"
                    .fieldSQL = "H.POST_NO"
                    .fieldNm = "POST_NO"
                    .cellWidth = 90
                Case "現場住所１"
                    .fieldSQL = "H.ADR1"
                    .fieldNm = "ADR1"
                    .cellWidth = 180
                Case "現場住所２"
                    .fieldSQL = "H.ADR2"
                    .fieldNm = "ADR2"
                    .cellWidth = 100
                Case "現場TEL"
                    .fieldSQL = "H.TELNO"
                    .fieldNm = "TELNO"
                    .cellWidth = 100
                Case "担当者ｺｰﾄﾞ"
                    .fieldSQL = "H.TAN_CD"
                    .fieldNm = "TAN_CD"
                    .cellWidth = 40
                Case "担当者名"
                    .fieldSQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                    .fieldNm = "TAN_RM"
                    .cellWidth = 90
                Case "事業所略名"
                    .fieldSQL = "ISNULL(JG.JIGYOU_RM, ' ') AS JIGYOU_RM"
                    .fieldNm = "JIGYOU_RM"
                    .cellWidth = 180
                Case "開始日"
                    ' A NULL START_YMD becomes an empty string, so the day format receives ''
                    ' rather than NULL for such rows.
                    .fieldSQL = "IsNull(JH.START_YMD,'') AS START_YMD"
                    .fieldNm = "START_YMD"
                    .format = enmOutFormat.day
                    .cellWidth = 84
                Case "配達日"
                    .fieldSQL = "H.HAIT_YMD"
                    .fieldNm = "HAIT_YMD"
                    .cellWidth = 84
                    .format = enmOutFormat.day
                Case "配達時刻"
                    .fieldSQL = "H.HAIT_TIME"
                    .fieldNm = "HAIT_TIME"
                    .cellWidth = 90
                Case "返却日"
                    .fieldSQL = "H.HENK_YMD"
                    .fieldNm = "HENK_YMD"
                    .cellWidth = 84
                    .format = enmOutFormat.day
                Case "期間FROM"
                    .fieldSQL = "B.KIKAN_FROM"
                    .fieldNm = "KIKAN_FROM"
                    .cellWidth = 84
                    .format = enmOutFormat.day
                Case "期間TO"
                    .fieldSQL = "B.KIKAN_TO"
                    .fieldNm = "KIKAN_TO"
                    .cellWidth = 84
                    .format = enmOutFormat.day
                Case "先方担当者"
                    .fieldSQL = "H.GOTANTOU"
                    .fieldNm = "GOTANTOU"
                    .cellWidth = 150
                Case "先方注文No"
                    .fieldSQL = "H.TOKSK_TNO"
                    .fieldNm = "TOKSK_TNO"
                    .cellWidth = 150
                Case "摘要名"
                    .fieldSQL = "H.TEKI_NM"
                    .fieldNm = "TEKI_NM"
                    .cellWidth = 150
                Case "件名"
                    .fieldSQL = "H.KENMEI"
                    .fieldNm = "KENMEI"
                    .cellWidth = 150
                Case "メモ"
                    .fieldSQL = "H.MEMO"
                    .fieldNm = "MEMO"
                    .cellWidth = 150
                Case "受注No"
                    .fieldSQL = "H.JYU_NO"
                    .fieldNm = "JYU_NO"
                    .cellType = enmCellType.RightTxt
                    .cellWidth = 70
                Case "検収No"
                    ' The number is converted to text, prefixed with nine spaces and cut to the
                    ' rightmost nine characters. This left-pads it to a fixed width: 123 becomes
                    ' six spaces followed by 123, and a NULL becomes nine spaces. Values of up to
                    ' nine digits therefore compare as text in numeric order.
                    .fieldSQL = "RIGHT('         ' + IsNull(CONVERT(VARCHAR(9), D53.KENSYU_NO), ''), 9)  AS KENSYU_NO"
                    .fieldNm = "KENSYU_NO"
                    .cellType = enmCellType.RightTxt
                    .cellWidth = 70
                Case "整備売上No"
                    ' Uses the same nine-character left-padding as 検収No. Only the source column
                    ' and the wider cell differ.
                    .fieldSQL = "RIGHT('         ' + IsNull(CONVERT(VARCHAR(9), D57.SEIBIURI_NO), ''), 9)  AS SEIBIURI_NO"
                    .fieldNm = "SEIBIURI_NO"
                    .cellType = enmCellType.RightTxt
                    .cellWidth = 100
                Case "行No"
                    .fieldSQL = "B.LINE_NO"
                    .fieldNm = "LINE_NO"
                    .cellType = enmCellType.RightTxt
                    .cellWidth = 54
                Case "伝区"
                    .fieldSQL = "DN.DENKU_RM"
                    .fieldNm = "DENKU_RM"
                    .cellWidth = 54
                Case "商品ｺｰﾄﾞ"
                    .fieldSQL = "B.HIN_CD"
                    .fieldNm = "HIN_CD"
                    .cellWidth = 90
                Case "品名"
                    .fieldSQL = "B.HIN_NM1"
                    .fieldNm = "HIN_NM1"
                    .cellWidth = 150
                Case "型番・規格"
                    ' The header comes from the global gstrKIKAKU_TITLE, so the displayed title
                    ' can change while the lookup label stays 型番・規格.
                    .JpnNm = gstrKIKAKU_TITLE
                    .fieldSQL = "B.KIKAKU"
                    .fieldNm = "KIKAKU"
                    .cellWidth = 100
                Case "倉庫"
                    .fieldSQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM"
                    .fieldNm = "SOUKO_RM"
                    .cellWidth = 80
                ' Both labels read the same SUR column. Because fieldSQL is empty, this definition
                ' adds no select expression, so SUR has to be present in the result set by other
                ' means. The label only decides the width, 75 for 貸出数 and 60 for 数量.
                Case "数量", "貸出数"
                    .fieldSQL = ""
                    .fieldNm = "SUR"
                    .cellType = enmCellType.Sur
                    If PI_KoumokuID = "貸出数" Then
                        .cellWidth = 75
                    Else
                        .cellWidth = 60
                    End If
                Case "単位"
                    .fieldSQL = "B.TANI_NM"
                    .fieldNm = "TANI_NM"
                    .cellWidth = 60
                Case "継続"
                    ' Rows with KEIZOKU_FL = 1 get a centred ■. All other rows get an empty
                    ' string.
                    .fieldSQL = "(CASE H.KEIZOKU_FL WHEN 1 THEN '■' ELSE '' END) AS KEIZOKU_MARK"
                    .fieldNm = "KEIZOKU_MARK"
                    .cellType = enmCellType.CenterTxt
                    .cellWidth = 60
                Case "配達区分", "配区"
                    ' Both labels share one definition, and the header is normalized to 配区
                    ' whichever label was passed in.
                    .JpnNm = "配区"
                    .fieldSQL = "IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM"
                    .fieldNm = "HAIT_KBN_NM"
                    .cellWidth = 54
                Case "月数"
                    .fieldSQL = "B.TUKISU"
                    .fieldNm = "TUKISU"
                    .cellWidth = 54
                    .cellType = enmCellType.RightTxt
                Case "日数"
                    .fieldSQL = "B.NISSU"
                    .fieldNm = "NISSU"
                    .cellWidth = 54
                    .cellType = enmCellType.RightTxt
                Case "稼働日数"
                    .fieldSQL = "B.KADOU_NISSU"
                    .fieldNm = "KADOU_NISSU"
                    .cellWidth = 90
                    .cellType = enmCellType.RightTxt
                Case "保証日数"
                    .fieldSQL = "B.HOSYO_NISSU"
                    .fieldNm = "HOSYO_NISSU"
                    .cellWidth = 90
                    .cellType = enmCellType.RightTxt
                Case "遊休日数"
                    .fieldSQL = "B.IDLE_NISSU"
                    .fieldNm = "IDLE_NISSU"
                    .cellWidth = 90
                    .cellType = enmCellType.RightTxt
                Case "原単価"
                    .fieldSQL = "B.GENTANKA"
                    .fieldNm = "GENTANKA"
                    .cellType = enmCellType.Tnk
                    .cellWidth = 85
                Case "単価"
                    .fieldSQL = "B.TANKA"
                    .fieldNm = "TANKA"
                    .cellType = enmCellType.Tnk
                    .cellWidth = 85
                Case "原価"
                    ' Like 金額, 基本料, 粗利 and 未消込額, this amount has no select fragment of its own.
                    ' Its value is read only by the name in fieldNm.
                    .fieldNm = "GENKA"
                    .fieldSQL = ""
                    .cellType = enmCellType.Kin
                    .cellWidth = 85
                Case "金額"
                    .fieldSQL = ""
                    .fieldNm = "KIN"
                    .cellType = enmCellType.Kin
                    .cellWidth = 85
                Case "種別"
                    .fieldSQL = "ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM"
                    .fieldNm = "HIN_SYU_RM"
                    .cellWidth = 75
                Case "基本料単価"
                    .fieldSQL = "B.KIHON_TANKA"
                    .fieldNm = "KIHON_TANKA"
                    .cellType = enmCellType.Tnk
                    .cellWidth = 110
                Case "基本料"
                    .fieldSQL = ""
                    .fieldNm = "KIHON_KIN"
                    .cellType = enmCellType.Kin
                    .cellWidth = 85
                Case "基本料原単"
                    .fieldSQL = "B.KIHON_GENTANKA"
                    .fieldNm = "KIHON_GENTANKA"
                    .cellType = enmCellType.Tnk
                    .cellWidth = 110
                Case "基本料原価"
                    .fieldSQL = ""
                    .fieldNm = "KIHON_GENKA"
                    .cellType = enmCellType.Kin
                    .cellWidth = 110
                Case "税区分"
                    .fieldSQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM"
                    .fieldNm = "KAZEI_RM"
                    .cellWidth = 65
                Case "税率"
                    .fieldSQL = "B.ZEIRIT"
                    .fieldNm = "ZEIRIT"
                    .cellWidth = 60
                Case "仕入先"
                    .fieldSQL = "ISNULL(SK.SIRSK_RM, ' ') AS SIRSK_RM"
                    .fieldNm = "SIRSK_RM"
                    .cellWidth = 150
                Case "備考"
                    .fieldSQL = "B.BIKOU"
                    .fieldNm = "BIKOU"
                    .cellWidth = 150
                Case "ﾏｰｸ"
                    ' The alias reuses the column name CHECK_MK, so the result column holds the
                    ' mark text ○ or '' instead of the raw flag.
                    .fieldSQL = "(CASE B.CHECK_MK WHEN 1 THEN '○' ELSE '' END) AS CHECK_MK"
                    .fieldNm = "CHECK_MK"
                    .cellWidth = 60
                Case "請求期間"
                    .fieldSQL = ""
                    .fieldNm = "SEIQ_KIKAN"
                    .cellWidth = 170
                Case "粗利"
                    .fieldSQL = ""
                    .fieldNm = "ARARI"
                    .cellType = enmCellType.Kin
                    .cellWidth = 100
                Case "更新日"
                    ' SQL Server style 111 renders the date as yyyy/mm/dd text. No date format is
                    ' set here because the value arrives already formatted.
                    .fieldSQL = "CONVERT(VARCHAR,B.CHG_YMD,111) AS CHG_YMD"
                    .fieldNm = "CHG_YMD"
                    .cellWidth = 84
                Case "売上年月"
                    ' Keeps the first six characters of DEN_YMD, and the ym format is applied to
                    ' that shortened value.
                    .fieldSQL = "LEFT(H.DEN_YMD, 6) AS DEN_YM"
                    .fieldNm = "DEN_YM"
                    .cellWidth = 84
                    .format = enmOutFormat.ym
                Case "内訳区分"
                    .fieldSQL = ""
                    .fieldNm = "HIN_SYU_UTIWAKE_FL_NM"
                    .cellWidth = 84
                Case "保証請求区分"
                    .fieldSQL = "(CASE TK.HOSYO_SEIQ_FL "
                    ' Only the SYUKO and NYUKO values of the customer's HOSYO_SEIQ_FL get labels.
                    ' Any other value, NULL included, shows 無効.
                    .fieldSQL += "WHEN " & CInt(Keta_HosyoSeiqFl.SYUKO) & " THEN '出庫時'"
                    .fieldSQL += "WHEN " & CInt(Keta_HosyoSeiqFl.NYUKO) & " THEN '入庫時'"
                    .fieldSQL += "ELSE '無効'END) AS HOSYO_SEIQ_NM"
                    .fieldNm = "HOSYO_SEIQ_NM"
                    .cellWidth = 120
                Case "入金ｸﾞﾙｰﾌﾟ"
                    ' A missing group code becomes a single space, like the other ISNULL lookups
                    ' that use ' '.
                    .fieldSQL = "ISNULL(TK.NYUKIN_GRP_KBN, ' ') AS NYUKIN_GRP_KBN"
                    .fieldNm = "NYUKIN_GRP_KBN"
                    .cellWidth = 150
                Case "未消込額"
                    .fieldSQL = ""
                    .fieldNm = "MIKESI_KIN"
                    .cellType = enmCellType.Kin
                    .cellWidth = 85
                Case "商品分類１名"
                    ' As with 型番・規格, the header comes from a global string, here gstrHIN_BNR1. The
                    ' next two cases use gstrHIN_BNR2 and gstrHIN_BNR3.
                    .JpnNm = gstrHIN_BNR1
                    .fieldSQL = "ISNULL(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1"
                    .fieldNm = "HIN_BNR_NM1"
                    .cellWidth = 90
                Case "商品分類２名"
                    .JpnNm = gstrHIN_BNR2
                    .fieldSQL = "ISNULL(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2"
                    .fieldNm = "HIN_BNR_NM2"
                    .cellWidth = 90
                Case "商品分類３名"
                    .JpnNm = gstrHIN_BNR3
                    .fieldSQL = "ISNULL(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3"
                    .fieldNm = "HIN_BNR_NM3"
                    .cellWidth = 90
                Case "検収品ｺｰﾄﾞ"
                    ' Both the inspection item code and its name come from the D54 and KEN_M52
                    ' aliases. A missing value becomes an empty string.
                    .fieldSQL = "ISNULL(D54.HIN_CD, '') AS KensyuHinCd"
                    .fieldNm = "KensyuHinCd"
                    .cellWidth = 130
                Case "検収品名"
                    .fieldSQL = "ISNULL(KEN_M52.HIN_NM, '') AS KensyuHinNm"
                    .fieldNm = "KensyuHinNm"
                    .cellWidth = 150
                Case ""
                    ' An empty label yields a placeholder column whose header is a full-width
                    ' space. It has no SQL or field name beyond what Initialize set.
                    .JpnNm = "　"
                Case Else
                    ' The message says the label is not defined. After it is dismissed the
                    ' function carries on and returns the initialized CellDef with only ID and
                    ' JpnNm filled, so the caller gets no exception.
                    MessageBox.Show(PI_KoumokuID & "は定義されていません")
            End Select
        End With

        ' Each call returns a newly created CellDef.
        Return structCellDefLocal
    End Function
End Module
