' Declares the record structures and enums that MaintenanceSalesForm uses to hold history entries
' and grid rows, plus the handler for the four history navigation buttons. A HistoryEntry holds a
' list of ItemDetail lines, and each ItemDetail holds a list of typBd_Seibi sub-rows. The move
' handler shifts m_nRirekiPos within the bounds of m_Rireki. It then calls RefreshRireki to
' redraw, and it beeps without redrawing when the move would leave the range.
Option Explicit On
Imports System.Windows.Forms

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine

Imports CASTCommon
Imports CATHFCommon

Partial Public Class MaintenanceSalesForm

    Inherits FRM_COM01_001

#Region "定数宣言 Module内で定義"

    ''' <summary>
    ''' Each sub-row keeps nRowPos and nColPos so it can be matched back to its cell in the grid.
    ''' </summary>
    Public Structure typBd_Seibi

        Dim SEIBIURI_DATA_NO As Integer   '整備売上伝票設定No
        Dim SEIBIURI_MEI_SEQ As Integer   '整備売上明細SEQNo
        Dim SEIBIURI_LINE_NO As Integer   '整備売上取込No
        Dim HIN_CD As String          '品単位コード
        Dim HIN_NM As String         '品単位名
        Dim SUR As Decimal        '数量
        Dim TANI_NM As String
        Dim TANKA As Decimal               '単価
        Dim GENTANKA As Decimal               '原単価
        Dim BIKOU As String         '備考
        Dim SIRSK_CD As String                 '仕入先コード
        Dim TRK_YMD As String              '登録年月日
        Dim MNT_YMD As String              '更新年月日
        Dim CHG_YMD As String
        Dim INPMAN As String
        Dim CNTER As Integer
        Dim SIRSK_RM As String                 '仕入先略名

        Dim nRowPos As Integer
        Dim nColPos As Integer
        '初期化
        Public Sub Initialize()

            SEIBIURI_DATA_NO = 0
            SEIBIURI_MEI_SEQ = 0
            SEIBIURI_LINE_NO = 0
            HIN_CD = ""
            HIN_NM = ""
            SUR = 0
            TANI_NM = ""
            TANKA = 0
            GENTANKA = 0
            BIKOU = ""
            SIRSK_CD = ""
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            CNTER = 0
            SIRSK_RM = ""
            nRowPos = 0
            nColPos = 0

        End Sub
    End Structure

    ''' <summary>
    ''' The only bgKickType member is Empty, so Initialize leaves TaskType at the sole defined
    ''' value.
    ''' </summary>
    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TagerPdId As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String

        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TagerPdId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Per-row values are kept here rather than in visible cells; MEISAI_KBN tells which kind of
    ''' detail line a grid row holds.
    ''' </summary>
    Private Structure typSpdHideFld
        Dim SEIBIURI_MEI_SEQ As Integer
        Dim KENSYU_MEI_SEQ As Integer
        Dim LINE_NO As Integer
        Dim sHenkSirskCd As String
        Dim sHenkHinCd As String
        Dim sHenkKanriNo As String
        Dim nHenkSur As Decimal
        Dim D54_MESSON_SEIBIURI_DATA_NO As Integer
        Dim D54_SEIBI_SEIBIURI_DATA_NO As Integer
        Dim MEISAI_KBN As enmMeisaiKbn
        Dim SeibiFirstRowFl As Boolean
        Dim SyoriFl As Boolean
        Dim SeqFl As Boolean
        Dim HIN_CD As String
        Dim SUR As Decimal
        Dim SIRSK_CD As String
        Dim SEIBI_BNR_CD As String
        Dim SEIBI_BNR_NM As String

        Public Sub Initialize()
            SEIBIURI_MEI_SEQ = 0
            LINE_NO = 0
            KENSYU_MEI_SEQ = 0
            sHenkSirskCd = ""
            sHenkHinCd = ""
            sHenkKanriNo = ""
            nHenkSur = 0
            D54_MESSON_SEIBIURI_DATA_NO = 0
            D54_SEIBI_SEIBIURI_DATA_NO = 0
            ' Kensyu is 0, so this matches the value a fresh structure already has.
            MEISAI_KBN = enmMeisaiKbn.Kensyu
            SeibiFirstRowFl = False
            SyoriFl = False
            SeqFl = False
            HIN_CD = ""
            SUR = 0
            SEIBI_BNR_CD = ""
            SEIBI_BNR_NM = ""
        End Sub
    End Structure

    ''' <summary>
    ''' The sender is passed ByRef, so a handler can replace the object the caller holds.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)

    Private Enum MyMode As Integer
        InitErr = 0
        KeyInp = 1
        RirekiDsp = 2
        QuickDsp = 3
    End Enum

    Private Enum bgKickResult As Integer
        Ok = 0
        Err = 1
    End Enum

    Private Enum bgKickType As Integer
        Empty = 0
    End Enum

    ''' <summary>
    ''' The values are not contiguous (0, 1, 101, 102), so code must compare against the named
    ''' members rather than count through a range.
    ''' </summary>
    Private Enum enmMeisaiKbn As Integer
        Kensyu = 0
        Seibi = 1
        Messon = 101
        Zenson = 102
    End Enum

    ''' <summary>
    ''' Members without explicit values take the previous value plus one, so inserting a member
    ''' renumbers every later column index used against the grid.
    ''' </summary>
    Private Enum ColumnId As Integer
        TypeCheck = 0
        Denpy_NO
        Uriage_No
        DATE_HEN1
        NO
        Hin_Cd
        Hnnm
        Irsu
        Unit_CD
        TANKA
        Roots
        Count_Dsp
        ''' <summary>
        ''' RowNO takes the value of Count_Dsp, placing the hidden-field column right
        ''' after the visible ones: TypeCheck to Roots are 0 to 10, RowNO is 11 and Count_All
        ''' is 12. Adding a visible column shifts both.
        ''' </summary>
        RowNO = Count_Dsp
        Count_All
    End Enum

    ''' <summary>
    ''' Bd_Seibi is a reference field with no initialiser; it stays Nothing until a list is
    ''' assigned, and copies of this structure share the same list.
    ''' </summary>
    Private Structure ItemDetail
        Dim SEIBIURI_DATA_NO As Integer
        Dim SEIBIURI_MEI_SEQ As Integer
        Dim KENSYU_DATA_NO As Integer
        Dim KENSYU_MEI_SEQ As Integer
        Dim HIN_CD As String
        Dim HIN_NM As String
        Dim KIKAKU As String
        Dim SIRSK_CD As String
        Dim SIRSK_RM As String
        Dim SUR As Decimal
        Dim LEASE_END_YMD As String
        Dim BIKOU As String
        Dim MESSON_SUR As Decimal
        Dim MESSON_HIN_CD As String
        Dim MESSON_HIN_NM As String
        Dim MESSON_TANKA As Decimal
        Dim MESSON_GENTANKA As Decimal
        Dim MESSON_BIKOU As String
        Dim MESSON_SIRSK_CD As String
        Dim MESSON_SIRSK_RM As String
        Dim ZENSON_SUR As Decimal
        Dim ZENSON_HIN_CD As String
        Dim ZENSON_HIN_NM As String
        Dim ZENSON_TANKA As Decimal
        Dim ZENSON_GENTANKA As Decimal
        Dim ZENSON_BIKOU As String
        Dim ZENSON_SIRSK_CD As String
        Dim ZENSON_SIRSK_RM As String
        Dim Hin_SEIBI_BNR_CD As String
        Dim Hin_SEIBI_BNR_NM As String
        Dim Hin_TANI_NM As String
        Dim SumSeibiSur As Decimal
        Dim Bd_Seibi As List(Of typBd_Seibi)
    End Structure

    ''' <summary>
    ''' Copying a HistoryEntry copies the Bd reference, so both copies share one list of detail
    ''' lines.
    ''' </summary>
    Private Structure HistoryEntry
        Dim KAISYA_CD As String
        Dim SEIBIURI_DATA_NO As Integer
        Dim SEIBIURI_NO As Integer
        Dim KENSYU_DATA_NO As Integer
        Dim KENSYU_NO As String
        Dim URI_YMD As String
        Dim TAN_CD As String
        Dim TAN_RM As String
        Dim BUKA_CD As String
        Dim JIGYOU_CD As String
        Dim JIGYOU_RM As String
        Dim TOKSK_CD As String
        Dim TOKSK_NM1 As String
        Dim TOKSK_NM2 As String
        Dim GENBA_CD As String
        Dim GENBA_NM1 As String
        Dim GENBA_NM2 As String
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String
        Dim HENK_YMD As String
        Dim KENSYU_YMD As String
        Dim LEASE_END_YMD As String
        Dim MEMO As String
        Dim LOG_FL As FKDef.genmLogKbn
        Dim MNT_PG_ID As String
        Dim MNT_PC_NM As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        Dim INPMAN_RM As String
        Dim CNTER As Integer
        Dim Bd As List(Of ItemDetail)
    End Structure

#End Region

#Region "メンバー変数 Module内で定義"

#End Region

#Region "SubMove"

    ''' <summary>
    ''' Which move is made is chosen by the clicked button's Name, so the four move buttons must
    ''' have distinct names.
    ''' </summary>
    Private Sub SubMoveBtnSyori(PI_Button As Button)

        Dim strMsg As String = ""

        Try

            '処理分岐
            Select Case PI_Button.Name

                Case btnMoveFirst.Name
                    ' Already at the first entry means there is no move, so the handler beeps and
                    ' returns without redrawing.
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos = 0
                    Else
                        Beep()
                        Exit Sub
                    End If

                Case btnMovePrevious.Name
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos -= 1
                    Else
                        Beep()
                        Exit Sub
                    End If

                Case btnMoveNext.Name
                    ' Count - 1 is the last index; with 5 entries and position 3, Next moves to 4,
                    ' and at 4 it beeps. With an empty list the bound is -1, so Next and Last
                    ' always beep.
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos += 1
                    Else
                        Beep()
                        Exit Sub
                    End If

                Case btnMoveLast.Name
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos = m_Rireki.Count - 1
                    Else
                        Beep()
                        Exit Sub
                    End If

                ' Any other button returns at once, so no redraw happens.
                Case Else
                    Exit Sub

            End Select

            ' The redraw is reached only after a successful move; it reports failure through
            ' strMsg, which the Finally block shows.
            RefreshRireki(strMsg)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 is this method, so the message ends with this handler's class and name.
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

#End Region

End Class
