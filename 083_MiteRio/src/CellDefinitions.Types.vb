' Gathers report totals into subtotal rows. It also holds the cell layout and detail sort
' definitions, and the enums that pick the summary mode and cell formatting. A GoukeiStruct is
' cleared with Initialize, fed one DataRow at a time through SetValueFromDataRow, and then written
' out with SetDataRow. Both of those read m_Joken.SyukeiGokei, so the same summary mode must be in
' effect for the whole cycle, or the columns written will not match the ones summed.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports FarPoint.Win.Spread

Partial Module CellDefinitions

    Partial Structure GoukeiStruct

        ''' <summary>
        ''' Adds one data row's figures to the running totals. Each referenced column must hold a
        ''' value that CDec accepts, so a DBNull in any of them raises an exception partway through,
        ''' with only some totals already updated.
        ''' </summary>
        Public Sub SetValueFromDataRow(ByRef PI_DataRow As DataRow)
            Sur += CDec(PI_DataRow("SUR"))
            ' In tax-summary mode only the tax is summed. Otherwise the normal and base amounts
            ' are summed. Whichever pair is skipped keeps its earlier value, which is zero after
            ' Initialize.
            If m_Joken.SyukeiGokei = SummaryType.TotalWithTax Then
                Zei += CDec(PI_DataRow("TARGET_ZEI"))
            Else
                NormalKin += CDec(PI_DataRow("NORMAL_KIN"))
                KihonKin += CDec(PI_DataRow("KIHON_KIN"))
            End If
            Kin += CDec(PI_DataRow("TARGET_KIN"))
            ' The tax-excluded amount and cost are summed only so SetDataRow can derive gross
            ' profit from them.
            Zeioff += CDec(PI_DataRow("ZEIOFF"))
            Genka += CDec(PI_DataRow("GENKA"))
        End Sub

        ''' <summary>
        ''' Writes this total as a subtotal row, flagged by KEY_KEI_FL = 1. PI_KeyNo chooses which
        ''' key's name becomes "計". For example, 2 puts "計" in KEY2_NM while KEY1 and KEY3 keep
        ''' their code and name; any value outside 1 to 3 leaves all names as they are.
        ''' </summary>
        Public Sub SetDataRow(ByVal PI_KeyNo As Integer, ByRef PO_DataRow As DataRow)
            PO_DataRow("KEY_KEI_FL") = 1
            PO_DataRow("KEY1_CD") = Key1Cd
            PO_DataRow("KEY1_NM") = Key1Nm
            PO_DataRow("KEY2_CD") = Key2Cd
            PO_DataRow("KEY2_NM") = Key2Nm
            PO_DataRow("KEY3_CD") = Key3Cd
            PO_DataRow("KEY3_NM") = Key3Nm

            Select Case PI_KeyNo
                Case 1
                    PO_DataRow("KEY1_NM") = "計"
                Case 2
                    PO_DataRow("KEY2_NM") = "計"
                Case 3
                    PO_DataRow("KEY3_NM") = "計"
            End Select

            PO_DataRow("SUR") = Sur
            If m_Joken.SyukeiGokei = SummaryType.TotalWithTax Then
                PO_DataRow("TARGET_ZEI") = Zei
            Else
                PO_DataRow("NORMAL_KIN") = NormalKin
                PO_DataRow("KIHON_KIN") = KihonKin
            End If
            PO_DataRow("TARGET_KIN") = Kin

            ' Gross profit comes from the summed totals, not per row. For example, Zeioff 1000 and
            ' Genka 700 give ARARI 300, and the rate string is then built from the same two sums.
            PO_DataRow("ARARI") = Zeioff - Genka
            PO_DataRow("ARARI_RITU") = CalcArariRituStr(Zeioff, Genka)
            PO_DataRow("GENKA") = Genka
        End Sub

    End Structure

    Partial Structure GoukeiStruct
        ''' <summary>
        ''' Sets the group keys and zeroes every total. Call it before each new group, because
        ''' SetValueFromDataRow only adds to what is already there.
        ''' </summary>
        Public Sub Initialize(Optional ByVal PI_Key1Cd As String = "",
                              Optional ByVal PI_Key1Nm As String = "",
                              Optional ByVal PI_Key2Cd As String = "",
                              Optional ByVal PI_Key2Nm As String = "",
                              Optional ByVal PI_Key3Cd As String = "",
                              Optional ByVal PI_Key3Nm As String = "")
            Key1Cd = PI_Key1Cd
            Key1Nm = PI_Key1Nm
            Key2Cd = PI_Key2Cd
            Key2Nm = PI_Key2Nm
            Key3Cd = PI_Key3Cd
            Key3Nm = PI_Key3Nm

            Sur = 0
            NormalKin = 0
            KihonKin = 0
            Kin = 0
            Zeioff = 0
            Genka = 0
            Zei = 0
        End Sub
    End Structure

    Structure CellDef
        ''' <summary>   印字左上座標 </summary>
        Public pt As Point
        ''' <summary>   印字項目ID </summary>
        Public ID As String
        ''' <summary>   印字項目名 </summary>
        Public JpnNm As String
        ''' <summary>   出力項目フィールド名 </summary>
        Public fieldNm As String
        ''' <summary>   出力項目データ取得用SQL </summary>
        Public fieldSQL As String
        ''' <summary>   セルタイプ </summary>
        Public cellType As enmCellType
        ''' <summary>   印字幅 </summary>
        Public cellWidth As Integer
        ''' <summary>   出力フォーマット </summary>
        Public format As enmOutFormat

        ''' <summary>
        ''' Defaults: origin point, left-aligned text, width 50, no format, and a single-space
        ''' display name rather than an empty one.
        ''' </summary>
        Public Sub Initialize()
            pt = New Point(0, 0)
            ID = ""
            JpnNm = " "
            fieldNm = ""
            fieldSQL = ""
            cellType = enmCellType.LeftTxt
            cellWidth = 50
            format = enmOutFormat.none
        End Sub
    End Structure
    ''' <summary>
    ''' Describes one detail sort key: the SQL fragments for its code, name and ORDER BY, the result
    ''' field names to read back, and whether the key is a date.
    ''' </summary>
    Structure MeisaiSortDef
        Dim KeyCd_SQL As String
        Dim KeyNm_SQL As String
        Dim Sort_SQL As String
        Dim KeyCd_FieldNm As String
        Dim KeyNm_FieldNm As String
        Dim isDate As Boolean
        Public Sub Initialize()
            KeyCd_SQL = ""
            KeyNm_SQL = ""
            Sort_SQL = ""
            KeyCd_FieldNm = ""
            KeyNm_FieldNm = ""
            isDate = False
        End Sub
    End Structure

    ''' <summary>
    ''' TotalWithTax makes GoukeiStruct sum and write TARGET_ZEI instead of NORMAL_KIN and
    ''' KIHON_KIN.
    ''' </summary>
    Public Enum SummaryType
        meisai          '明細
        Total           '合計
        TotalWithTax    '合計-税集計
    End Enum


    Public Enum enmCellType
        LeftTxt     '左寄せTEXT
        RightTxt 'TEXT
        CenterTxt   'TEXT
        Sur         '数量
        Tnk         '単価
        Kin         '金額
    End Enum

    Public Enum enmOutFormat
        none
        day         '日
        ym          '年月
    End Enum

    Public Enum enmKeizokuDenState
        All     '全て
        Only    '継続伝のみ
        Other   'それ以外
    End Enum

    Public Enum enmJokenTorihiki
        All     '全て
        Kake    '掛け
        Cash    '現金
    End Enum

End Module
