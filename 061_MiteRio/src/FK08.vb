' Works out tax-excluded unit prices for sales items (retail, rental, base charge) and purchased
' items. It reads three sources: the product master through FK02, the customer-product and
' supplier-product price tables, and past purchase slips. The Get functions return one price
' without any UI: a partner-specific price if one exists, otherwise a master column scaled by the
' partner's rate percentage, rounded with the partner's rounding mode. The Show functions reset
' the shared m_FK08Info for one row layout, fill each row's rounded price, choose the starting
' row, and open FRM_FK08; afterwards they read SelectedTnk and IsSelected back from that same
' field. Return codes are 0 for success, 15 from the table readers when no row comes back, 100
' when the dialog closes without a choice, and -255 for other failures.
Option Explicit On

Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

''' <summary>
''' Apart from the constant, m_FK08Info is the only module-level state. Every function reads
''' FK02.gusrFK02_Hin only after calling FK02.FK02_Search_Hin, because that search fills it.
''' </summary>
Public Module FK08

#Region "定数定義"
    '--------------------------------------------------
    '　定数定義
    '--------------------------------------------------
    Private Const C_MODULE_NAME As String = "FK08"

#End Region

#Region "構造体定数定義"

    ''' <summary>標準単価情報システム内で仮に持っておく構造体</summary>
    Private Structure typMstTnk
        ''' <summary>
        ''' Read_M54_TOKSK_HIN_TNK fills this from URI_TNK_NUKI and Read_M55_SIRSK_HIN_TNK fills it
        ''' from SIR_TNK_NUKI, so one field carries the partner-specific price for both sales and
        ''' purchases.
        ''' </summary>
        Dim TRK_TNK_NUKI As Decimal
        ''' <summary>
        ''' The rent, daily, monthly and base variants are filled only by Read_M54_TOKSK_HIN_TNK;
        ''' after a supplier read they remain 0 from Initialize.
        ''' </summary>
        Dim TRK_TNK_NUKI_RENT As Decimal
        Dim TRK_TNK_NUKI_HI As Decimal
        Dim TRK_TNK_NUKI_TUKI As Decimal
        Dim TRK_TNK_NUKI_KIHON As Decimal

#Region "typMstTnk.Initialize"
        '(機能)構造体の初期化
        '(返値)なし
        Sub Initialize()
            ' Both readers call this before querying, so a failed read or a read with no row never
            ' leaves prices from an earlier use of the same variable.
            Me.TRK_TNK_NUKI = 0
            Me.TRK_TNK_NUKI_RENT = 0
            Me.TRK_TNK_NUKI_HI = 0
            Me.TRK_TNK_NUKI_TUKI = 0
            Me.TRK_TNK_NUKI_KIHON = 0
        End Sub
#End Region

    End Structure

    ''' <summary>単価計算ダイアログの引渡し用構造</summary>
    Public Structure gtypFK08UriTnkArg
        ''' <summary>
        ''' Customer code used as the key into M54_TOKSK_HIN_TNK; the Show functions also store a
        ''' trimmed copy in m_FK08Info.TokskCd.
        ''' </summary>
        Dim TOKSK_CD As String
        Dim TOKSK_RM As String
        ''' <summary>
        ''' TKA_SYURUI picks the master price column for retail items and the dialog row that starts
        ''' focused; the RENT and KIHON pairs play the same role for rental and base-charge items.
        ''' </summary>
        Dim TKA_SYURUI As genmTokskTkaSyurui
        ''' <summary>
        ''' Rates are whole percentages applied as price × rate / 100, so 100 leaves a price
        ''' unchanged and 80 keeps 80 percent of it.
        ''' </summary>
        Dim TKA_KAKE_RATE As Integer
        Dim TKA_SYURUI_RENT As genmTokskTkaSyurui
        Dim TKA_KAKE_RATE_RENT As Integer
        Dim TKA_SYURUI_KIHON As genmTokskTkaSyurui
        Dim TKA_KAKE_RATE_KIHON As Integer
        Dim TAX_HSU_FL As genmTaxHsuFl
        ''' <summary>
        ''' Rounding mode passed to Com07.COM07_RoundDecimal for every sales price this module
        ''' returns or puts in the dialog.
        ''' </summary>
        Dim KNG_HSU_FL As genmKngHsuFl
        ''' <summary>
        ''' A value at or above TokHin makes every sales function consult the customer-product table
        ''' before the product master.
        ''' </summary>
        Dim TOKHIN_TANKA_KBN As genmTokhinTankaKbn

#Region "gtypFK08UriTnkArg.Initialize"
        '(機能)構造体の初期化
        '(返値)なし
        Public Sub Initialize()
            ' Defaults: standard sale price, rate 100 in all three categories, Down rounding, and
            ' the customer-product lookup switched on. Callers overwrite the fields they know.
            Me.TOKSK_CD = ""
            Me.TOKSK_RM = ""
            Me.TKA_SYURUI = genmTokskTkaSyurui.HyojunUri
            Me.TKA_KAKE_RATE = 100
            Me.TKA_SYURUI_RENT = genmTokskTkaSyurui.HyojunUri
            Me.TKA_KAKE_RATE_RENT = 100
            Me.TKA_SYURUI_KIHON = genmTokskTkaSyurui.HyojunUri
            Me.TKA_KAKE_RATE_KIHON = 100
            Me.TAX_HSU_FL = genmTaxHsuFl.Down
            Me.KNG_HSU_FL = genmKngHsuFl.Down
            Me.TOKHIN_TANKA_KBN = genmTokhinTankaKbn.TokHin
        End Sub
#End Region

    End Structure

    ''' <summary>単価計算ダイアログの引渡し用構造（仕入）</summary>
    Public Structure gtypFK08SirTnkArg
        ''' <summary>
        ''' Supplier code used as the key into M55_SIRSK_HIN_TNK.
        ''' </summary>
        Dim SIRSK_CD As String
        ''' <summary>
        ''' Picks standard sale, standard purchase or standard cost as the master column for
        ''' purchase prices, and also the dialog's starting row.
        ''' </summary>
        Dim TKA_SYURUI As genmSirskTkaSyurui
        Dim TKA_KAKE_RATE As Integer
        Dim TAX_HSU_FL As genmTaxHsuFl
        Dim KNG_HSU_FL As genmKngHsuFl
        ''' <summary>
        ''' At or above SirHin, GetSirTnk and ShowSirTnkBox try the supplier-product table before
        ''' the master.
        ''' </summary>
        Dim SIRHIN_TANKA_KBN As genmSirhinTankaKbn

#Region "gtypFK08SirTnkArg.Initialize"
        '(機能)構造体の初期化
        '(返値)なし
        Public Sub Initialize()
            ' Defaults mirror the sales argument: standard sale column, rate 100, Down rounding,
            ' supplier-product lookup on.
            Me.SIRSK_CD = ""
            Me.TKA_SYURUI = genmSirskTkaSyurui.HyojunUri
            Me.TKA_KAKE_RATE = 100
            Me.TAX_HSU_FL = genmTaxHsuFl.Down
            Me.KNG_HSU_FL = genmKngHsuFl.Down
            Me.SIRHIN_TANKA_KBN = genmSirhinTankaKbn.SirHin
        End Sub
#End Region

    End Structure

    ''' <summary>
    ''' One price cell of the dialog: the rounded tax-excluded amount, a rate flag copied from the
    ''' Show functions, and whether the user may pick the cell.
    ''' </summary>
    Public Structure gtypFK08TnkInfo
        Dim Kin As Decimal              '金額
        Dim IsUseTkaKakeRate As Boolean '単価掛率を利用して算出したか
        Dim CanSelect As Boolean        '選択可能か

#Region "gtypFK08TnkInfo.Initialize"
        '(機能)構造体の初期化
        '(返値)なし
        Public Sub Initialize()
            ' New Decimal() is 0. CanSelect False means a row that no Show function fills stays at
            ' 0 and cannot be chosen.
            Me.Kin = New Decimal()
            Me.IsUseTkaKakeRate = False
            Me.CanSelect = False
        End Sub
#End Region

    End Structure

    ''' <summary>
    ''' One dialog row. gtypFK08TnkCalcInfo.Initialize sets IsVisible for the fixed rows; the
    ''' partner-specific row becomes visible only after its table row is found.
    ''' </summary>
    Public Structure gtypFK08RowInfo
        Dim Title As String
        Dim IsVisible As Boolean
        Dim TrkTnk As gtypFK08TnkInfo

#Region "gtypFK08RowInfo.Initialize"
        '(機能)構造体の初期化
        '(返値)なし
        Public Sub Initialize()
            Me.Title = ""
            Me.IsVisible = False
            ' TrkTnk is a field, so calling Initialize on it resets the nested structure in place
            ' rather than a copy.
            Me.TrkTnk.Initialize()
        End Sub
#End Region

    End Structure

    ''' <summary>
    ''' Whole state exchanged through m_FK08Info: partner data and rate, the Rows array with its
    ''' starting cell, and the outputs SelectedTnk and IsSelected.
    ''' </summary>
    Public Structure gtypFK08TnkCalcInfo
        Dim TokskCd As String
        Dim TokskRm As String
        Dim TnkType As FK08TnkType
        Dim TKA_KAKE_RATE As Integer
        ''' <summary>
        ''' Starts False and becomes True in the Show functions only when the product master marks
        ''' the rate as Need.
        ''' </summary>
        Dim IsUseTkaKakeRate As Boolean  '入力した単価を掛け率を利用して計算するか

        Dim KNG_HSU_FL As genmKngHsuFl
        ''' <summary>
        ''' Sized by Initialize from the RowCnt member of the layout's row enum and indexed by that
        ''' enum's values; it is Nothing until Initialize runs.
        ''' </summary>
        Dim Rows() As gtypFK08RowInfo
        ''' <summary>
        ''' The Show functions assign these several times; the last assignment wins, so the order of
        ''' their steps decides which row starts focused.
        ''' </summary>
        Dim InitRowIdx As Integer
        Dim InitColIdx As Integer

        ''' <summary>
        ''' Outputs read back after ShowDialog returns. Initialize clears both, so a choice left
        ''' over from an earlier dialog cannot be returned.
        ''' </summary>
        Dim SelectedTnk As Decimal
        Dim IsSelected As Boolean

#Region "gtypFK08TnkCalcInfo.Initialize"
        '(機能)構造体の初期化
        '(返値)なし
        Public Sub Initialize(PI_TnkType As FK08TnkType)
            ' Must run before any Rows access, because the ReDim below allocates the array; every
            ' Show function calls it first on m_FK08Info.
            Me.TokskCd = ""
            Me.TokskRm = ""
            Me.TnkType = PI_TnkType
            Me.TKA_KAKE_RATE = 100
            Me.IsUseTkaKakeRate = False

            Me.KNG_HSU_FL = genmKngHsuFl.Down
            Me.InitRowIdx = 0
            Me.InitColIdx = 0

            Me.SelectedTnk = New Decimal()
            Me.IsSelected = False

            ' Each layout ReDims Rows to its enum's RowCnt. rowId_Uri_Hanbai has eight members
            ' before RowCnt, so RowCnt is 8 and indexes run 0 to 7.
            Select Case PI_TnkType
                Case FK08TnkType.Uri_Hanbai
                    '売上 売価
                    ReDim Me.Rows(rowId_Uri_Hanbai.RowCnt - 1)

                    With Me.Rows(rowId_Uri_Hanbai.URI_TNK1)
                        .Initialize()
                        .Title = "売上単価1"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Hanbai.URI_TNK2)
                        .Initialize()
                        .Title = "売上単価2"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Hanbai.URI_TNK3)
                        .Initialize()
                        .Title = "売上単価3"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Hanbai.URI_TNK4)
                        .Initialize()
                        .Title = "売上単価4"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Hanbai.HGEN_TNK)
                        .Initialize()
                        .Title = "標準原価単価"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Hanbai.HURI_TNK)
                        .Initialize()
                        .Title = "標準売上単価"
                        .IsVisible = True
                    End With

                    ' The customer-product row is created hidden; only a successful M54 read in
                    ' the Show functions makes it visible.
                    With Me.Rows(rowId_Uri_Hanbai.T_H_TNK)
                        .Initialize()
                        .Title = "得意先商品別単価"
                    End With

                    ' Only the retail layout has the loss-price row.
                    With Me.Rows(rowId_Uri_Hanbai.MESSON_TNK)
                        .Initialize()
                        .Title = "滅失単価"
                        .IsVisible = True
                    End With

                ' All three rental kinds share one seven-row layout; only the master columns put
                ' into it differ.
                Case FK08TnkType.Uri_Rental_Ikkatu _
                    , FK08TnkType.Uri_Rental_Hi _
                    , FK08TnkType.Uri_Rental_Tuki
                    '売上 レンタル（一括、秤日、月次）
                    ReDim Me.Rows(rowId_Uri_Rental.RowCnt - 1)

                    With Me.Rows(rowId_Uri_Rental.URI_TNK1)
                        .Initialize()
                        .Title = "売上単価1"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Rental.URI_TNK2)
                        .Initialize()
                        .Title = "売上単価2"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Rental.URI_TNK3)
                        .Initialize()
                        .Title = "売上単価3"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Rental.URI_TNK4)
                        .Initialize()
                        .Title = "売上単価4"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Rental.HGEN_TNK)
                        .Initialize()
                        .Title = "標準原価単価"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Rental.HURI_TNK)
                        .Initialize()
                        .Title = "標準売上単価"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Rental.T_H_TNK)
                        .Initialize()
                        .Title = "得意先商品別単価"
                    End With

                ' The base-charge layout has the same rows in the same order as the rental one.
                ' Both enums number URI_TNK1 to T_H_TNK as 0 to 6, so ShowUriTnkBox_Rental can
                ' fill it using rowId_Uri_Rental indexes.
                Case FK08TnkType.Uri_Kihon
                    '売上 基本
                    ReDim Me.Rows(rowId_Uri_Kihon.RowCnt - 1)

                    With Me.Rows(rowId_Uri_Kihon.URI_TNK1)
                        .Initialize()
                        .Title = "売上単価1"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Kihon.URI_TNK2)
                        .Initialize()
                        .Title = "売上単価2"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Kihon.URI_TNK3)
                        .Initialize()
                        .Title = "売上単価3"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Kihon.URI_TNK4)
                        .Initialize()
                        .Title = "売上単価4"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Kihon.HGEN_TNK)
                        .Initialize()
                        .Title = "標準原価単価"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Kihon.HURI_TNK)
                        .Initialize()
                        .Title = "標準売上単価"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Uri_Kihon.T_H_TNK)
                        .Initialize()
                        .Title = "得意先商品別単価"
                    End With

                ' The purchase layout has four rows; the supplier-product row stays hidden until
                ' M55 returns a row.
                Case FK08TnkType.Sir
                    '仕入
                    ReDim Me.Rows(rowId_Sir.RowCnt - 1)

                    With Me.Rows(rowId_Sir.HURI_TNK)
                        .Initialize()
                        .Title = "標準売上単価"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Sir.HSIR_TNK)
                        .Initialize()
                        .Title = "標準仕入単価"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Sir.HGEN_TNK)
                        .Initialize()
                        .Title = "標準原価単価"
                        .IsVisible = True
                    End With

                    With Me.Rows(rowId_Sir.S_H_TNK)
                        .Initialize()
                        .Title = "仕入先商品別単価"
                    End With

            End Select

        End Sub
#End Region

    End Structure

    ''' <summary>
    ''' Uri_Rental_Hi, Uri_Rental_Tuki, Uri_Kihon and Sir follow 1 and take the values 2, 3, 4 and
    ''' 5.
    ''' </summary>
    Public Enum FK08TnkType As Integer
        Uri_Hanbai = 0
        Uri_Rental_Ikkatu = 1
        Uri_Rental_Hi
        Uri_Rental_Tuki
        Uri_Kihon
        Sir
    End Enum

    ''' <summary>
    ''' Row indexes for the purchase layout. RowCnt equals the number of rows and is used only to
    ''' size the array.
    ''' </summary>
    Private Enum rowId_Sir As Integer
        HURI_TNK = 0  '標準売上単価
        HSIR_TNK      '標準仕入単価
        HGEN_TNK      '標準原価単価
        S_H_TNK       '仕入先商品別単価
        RowCnt
    End Enum

    ''' <summary>
    ''' Retail row indexes; the order here is the order in which the rows sit in the Rows array.
    ''' </summary>
    Private Enum rowId_Uri_Hanbai As Integer
        URI_TNK1 = 0    '売上単価1
        URI_TNK2        '売上単価2
        URI_TNK3        '売上単価3
        URI_TNK4        '売上単価4
        HGEN_TNK        '標準原価単価
        HURI_TNK        '標準売上単価
        T_H_TNK         '得意先商品別単価
        MESSON_TNK      '滅失単価
        RowCnt
    End Enum

    Private Enum rowId_Uri_Kihon As Integer
        URI_TNK1 = 0    '売上単価1
        URI_TNK2        '売上単価2
        URI_TNK3        '売上単価3
        URI_TNK4        '売上単価4
        HGEN_TNK        '標準原価単価
        HURI_TNK        '標準売上単価
        T_H_TNK         '得意先商品別単価
        RowCnt
    End Enum

    Private Enum rowId_Uri_Rental As Integer
        URI_TNK1 = 0    '売上単価1
        URI_TNK2        '売上単価2
        URI_TNK3        '売上単価3
        URI_TNK4        '売上単価4
        HGEN_TNK        '標準原価単価
        HURI_TNK        '標準売上単価
        T_H_TNK         '得意先商品別単価
        RowCnt
    End Enum

    ''' <summary>
    ''' The dialog has a single price column at index 0; every starting-column assignment uses it.
    ''' </summary>
    Public Enum FK08ColIdx As Integer
        TrkTnk = 0  '単価
    End Enum

    ''' <summary>
    ''' Reported by the GetUriTnk functions so the caller knows where the price came from. None
    ''' remains when a missing product gave a 0 price, or when no branch supplied one.
    ''' </summary>
    Public Enum FK08GetUriTnk_SorceTable As Integer
        None = 0
        Hin = 1       '商品マスタ
        TokHinTnk = 2 '得意先商品単価マスタ
    End Enum

#End Region

    ''' <summary>
    ''' Single instance shared by the Show functions and FRM_FK08. Each Show call re-initializes it,
    ''' so it only ever holds the data of the most recent dialog.
    ''' </summary>
    Public m_FK08Info As gtypFK08TnkCalcInfo

#Region "単価計算を行う関数群"

#Region "GetUriTnk_Hanbai　(得意先売上単価を計算して返す)"
    ''' <summary>
    ''' (機能)得意先売上単価を計算して返す
    ''' (返値)0:正常終了、以外エラー
    ''' </summary>
    Public Function GetUriTnk_Hanbai(ByVal PI_UriTnkArg As gtypFK08UriTnkArg, ByVal PI_HinCd As String,
                                     ByRef PO_UriTnk As Decimal, ByRef PO_SourceTable As FK08GetUriTnk_SorceTable) As Integer

        Const FANCTION_NAME As String = "GetUriTnk_Hanbai"
        ' Stays -255 unless control reaches the end of the Try block, so every jump to Jump and
        ' every exception returns this value.
        Dim WW_RtnCd As Integer = -255
        Dim WW_ErrMsg As String = ""

        Dim WW_Rc As Integer
        Dim WW_RcHin As Integer
        Dim WW_MstTnk As New typMstTnk()
        ' Starts at 100 percent, so when the rate is not applied the master price passes through
        ' unchanged.
        Dim WW_Rate As Integer = 100
        Dim WW_UseTkaKakeRate As Boolean = True
        Dim WW_IsFindTnk As Boolean = False

        Dim WW_FindInMst As Boolean = False
        Dim WW_HANBAI_TANKA As Decimal = Nothing '売上単価


        Try
            ' Outputs are cleared first, so a failure leaves 0 and None rather than the caller's
            ' earlier values.
            PO_UriTnk = Nothing
            PO_SourceTable = FK08GetUriTnk_SorceTable.None

            '商品マスタの検索
            WW_RcHin = FK02.FK02_Search_Hin(PI_HinCd, False, New FK02.gtypSearchCondHin(), FK02.FK02Siyokbn.SiyoAll)
            ' The product search comes first because its KAKERITU_YOUHI flag decides the rate. If
            ' the search fails, WW_UseTkaKakeRate stays True and the customer rate still applies.
            If WW_RcHin = 0 AndAlso FK02.gusrFK02_Hin.KAKERITU_YOUHI = genmKakerituYouhi.NotNeed Then
                WW_UseTkaKakeRate = False
            End If
            ' Marks the result in WW_RcHin and FK02.gusrFK02_Hin as already fetched, so the master
            ' fallback below reuses it instead of searching again.
            WW_FindInMst = True

            ' Example: with a customer rate of 80 and a product that needs the rate, WW_Rate
            ' becomes 80; a NotNeed product keeps 100.
            If WW_UseTkaKakeRate = True Then
                WW_Rate = PI_UriTnkArg.TKA_KAKE_RATE
            End If

            '単価計算フラグ→得意先品別単価
            If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokHin AndAlso
                WW_IsFindTnk = False Then
                ' A customer-product price is used exactly as stored, with no rate applied, and
                ' takes precedence over every master column.
                WW_Rc = Read_M54_TOKSK_HIN_TNK(PI_UriTnkArg.TOKSK_CD, PI_HinCd, WW_MstTnk, WW_ErrMsg)
                If WW_Rc = 0 Then
                    WW_HANBAI_TANKA = WW_MstTnk.TRK_TNK_NUKI '単価(税抜)
                    PO_SourceTable = FK08GetUriTnk_SorceTable.TokHinTnk
                    WW_IsFindTnk = True
                ElseIf WW_Rc <> 15 Then
                    ' Any result other than a row or 15 is a read failure. Jumping past End Try
                    ' still runs Finally, which shows the reader's message from WW_ErrMsg, and
                    ' -255 is returned.
                    GoTo Jump
                End If
            End If

            If WW_IsFindTnk = False Then

                ' WW_FindInMst was set above, so the search result from the top of the function is
                ' what the branch below tests.
                If WW_FindInMst = False Then
                    '商品マスタの検索
                    WW_RcHin = FK02.FK02_Search_Hin(PI_HinCd, False, New FK02.gtypSearchCondHin(), FK02.FK02Siyokbn.SiyoAll)
                End If

                ' Master fallback: result = master price × rate / 100. Example: HURI_TNK_NUKI 1250
                ' at rate 80 gives 1250 × 80 / 100 = 1000.
                If WW_RcHin = 0 Then

                    '料率計算
                    Select Case PI_UriTnkArg.TKA_SYURUI
                        ' A TKA_SYURUI outside these six cases leaves the price at 0, while the
                        ' source is still reported as Hin and the return code is 0.
                        Case genmTokskTkaSyurui.HyojunUri   '売上
                            WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.HURI_TNK_NUKI * WW_Rate) / 100 '標準売上単価(税抜)
                        Case genmTokskTkaSyurui.UriTka1     '売上単価1
                            WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK1_NUKI * WW_Rate) / 100 '単価(税抜)
                        Case genmTokskTkaSyurui.UriTka2     '売上単価2
                            WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK2_NUKI * WW_Rate) / 100 '単価(税抜)
                        Case genmTokskTkaSyurui.UriTka3     '売上単価3
                            WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK3_NUKI * WW_Rate) / 100 '単価(税抜)
                        Case genmTokskTkaSyurui.UriTka4     '売上単価4
                            WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK4_NUKI * WW_Rate) / 100 '単価(税抜)
                        Case genmTokskTkaSyurui.UriGenTka   '原価
                            WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.HGEN_TNK_NUKI * WW_Rate) / 100 '標準原価単価(税抜)
                    End Select
                    PO_SourceTable = FK08GetUriTnk_SorceTable.Hin
                    WW_IsFindTnk = True

                ElseIf WW_RcHin = 15 Then
                    ' A product missing from the master (15) is not an error here: the price
                    ' becomes 0, the source stays None and the function returns 0.
                    WW_HANBAI_TANKA = 0
                    WW_IsFindTnk = True
                Else
                    ' Other search results return -255 with no message, because WW_ErrMsg is still
                    ' empty at this point.
                    GoTo Jump
                End If
            End If

            '金額端数処理
            WW_HANBAI_TANKA = Com07.COM07_RoundDecimal(WW_HANBAI_TANKA, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

            ' Rounding (line above) happens once, after the source is chosen, using
            ' gKetaTANKA_SYOSU_DISP places and the customer's KNG_HSU_FL mode. For example, 1234 ×
            ' 85 / 100 = 1048.9 goes in unrounded and comes out according to that mode.
            PO_UriTnk = WW_HANBAI_TANKA

            WW_RtnCd = 0

        Catch ex As Exception
            ' On an exception, WW_RtnCd stays -255. The message, with the reflected type and
            ' method name of frame 0, is shown by Finally.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            ' Finally runs on normal completion, on exceptions and on jumps out of the Try, so any
            ' error text set above reaches the user exactly once.
            If Not WW_ErrMsg = "" Then MessageBox.Show(WW_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
' Label outside the Try; reaching it by a jump skips the success assignment, so WW_RtnCd is still
' -255.
Jump:

        Return WW_RtnCd
    End Function
#End Region

#Region "GetUriTnk_Rental　(得意先レンタル単価を計算して返す)"
    ''' <summary>
    ''' (機能)得意先レンタル単価を計算して返す
    ''' (返値)0:正常終了、以外エラー
    ''' </summary>
    Public Function GetUriTnk_Rental(ByVal PI_UriTnkArg As gtypFK08UriTnkArg, ByVal PI_HinCd As String,
                                     ByVal PI_HinSyuBnr As genmHinSyuBnr,
                                     ByRef PO_UriTnk As Decimal, ByRef PO_SourceTable As FK08GetUriTnk_SorceTable,
                                     ByVal PI_KihonFl As Boolean) As Integer

        Const FANCTION_NAME As String = "GetUriTnk_Rental"
        Dim WW_RtnCd As Integer = -255
        Dim WW_ErrMsg As String = ""

        Dim WW_Rc As Integer
        Dim WW_MstTnk As New typMstTnk()
        Dim WW_RcHin As Integer
        Dim WW_Rate As Integer = 100
        ' Base-charge items use their own rate, kept apart from the rental rate; both start at 100
        ' percent.
        Dim WW_RateKihon As Integer = 100
        Dim WW_IsFindTnk As Boolean = False

        Dim WW_HANBAI_TANKA As Decimal = Nothing    '売上単価

        Try
            ' Outputs are cleared so any failure returns 0 and None.
            PO_UriTnk = Nothing
            PO_SourceTable = FK08GetUriTnk_SorceTable.None

            '単価計算フラグ→得意先品別単価
            If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokHin AndAlso
                WW_IsFindTnk = False Then
                ' The customer-product price comes first. Which of its stored columns is used
                ' depends on the product's rental kind, and no rate is applied to it.
                WW_Rc = Read_M54_TOKSK_HIN_TNK(PI_UriTnkArg.TOKSK_CD, PI_HinCd, WW_MstTnk, WW_ErrMsg)
                If WW_Rc = 0 Then
                    ' A kind not listed here leaves WW_IsFindTnk False even when the table row
                    ' exists, so the master path below still runs.
                    Select Case PI_HinSyuBnr
                        Case genmHinSyuBnr.Rent_Ikkatu
                            WW_HANBAI_TANKA = WW_MstTnk.TRK_TNK_NUKI_RENT
                            PO_SourceTable = FK08GetUriTnk_SorceTable.TokHinTnk
                            WW_IsFindTnk = True
                        Case genmHinSyuBnr.Rent_HigimeIkkatu, genmHinSyuBnr.Rent_Higime
                            WW_HANBAI_TANKA = WW_MstTnk.TRK_TNK_NUKI_HI
                            PO_SourceTable = FK08GetUriTnk_SorceTable.TokHinTnk
                            WW_IsFindTnk = True
                        Case genmHinSyuBnr.Rent_TukigimeOnly, genmHinSyuBnr.Rent_TukigimeHiwariNew
                            WW_HANBAI_TANKA = WW_MstTnk.TRK_TNK_NUKI_TUKI
                            PO_SourceTable = FK08GetUriTnk_SorceTable.TokHinTnk
                            WW_IsFindTnk = True
                        Case genmHinSyuBnr.SystemUse
                            ' For a base-charge item without PI_KihonFl, the stored price is
                            ' ignored and control moves to the master path, where the same check
                            ' skips the calculation. Result: price 0, source None, return code 0.
                            If Not PI_KihonFl Then
                                GoTo Jump
                            End If
                            WW_HANBAI_TANKA = WW_MstTnk.TRK_TNK_NUKI_KIHON
                            PO_SourceTable = FK08GetUriTnk_SorceTable.TokHinTnk
                            WW_IsFindTnk = True

                    End Select
                ElseIf WW_Rc <> 15 Then
                    ' A read failure other than 15 makes Finally show the reader's message, and
                    ' -255 is returned.
                    GoTo Jump2
                End If
            End If

' Reached by falling through, or from the base-charge skip above.
Jump:
            If WW_IsFindTnk = False Then

                '商品マスタの検索
                WW_RcHin = FK02.FK02_Search_Hin(PI_HinCd, False, New FK02.gtypSearchCondHin(), FK02.FK02Siyokbn.SiyoAll)
                ' Unlike GetUriTnk_Hanbai, this function searches the master only here, after the
                ' customer-product table gave no price.
                If WW_RcHin = 0 Then

                    ' Rates apply only when the product master marks them as Need; otherwise both
                    ' stay 100. Example: rent rate 90 and HURI_TNK_NUKI_RENT 3000 give 3000 × 90 /
                    ' 100 = 2700.
                    If FK02.gusrFK02_Hin.KAKERITU_YOUHI = genmKakerituYouhi.Need Then
                        WW_Rate = PI_UriTnkArg.TKA_KAKE_RATE_RENT
                        WW_RateKihon = PI_UriTnkArg.TKA_KAKE_RATE_KIHON
                    End If

                    ' Rental kinds take their column from TKA_SYURUI_RENT and base charge from
                    ' TKA_SYURUI_KIHON. An unlisted price kind, including UriGenTka, falls to Case
                    ' Else and uses the standard sale column.
                    Dim WW_TKA_SYURUI_RENT As genmTokskTkaSyurui = PI_UriTnkArg.TKA_SYURUI_RENT
                    Dim WW_TKA_SYURUI_KIHON As genmTokskTkaSyurui = PI_UriTnkArg.TKA_SYURUI_KIHON
                    '料率計算
                    Select Case PI_HinSyuBnr
                        ' Rent_Ikkatu reads the _RENT columns, the daily kinds _HI, the monthly
                        ' kinds _TUKI and SystemUse _KIHON. A kind outside all four cases leaves
                        ' the price at 0 and the source None, and the function still returns 0.
                        Case genmHinSyuBnr.Rent_Ikkatu
                            Select Case WW_TKA_SYURUI_RENT
                                Case genmTokskTkaSyurui.HyojunUri   '売上
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.HURI_TNK_NUKI_RENT * WW_Rate) / 100
                                Case genmTokskTkaSyurui.UriTka1     '売上単価1
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK1_NUKI_RENT * WW_Rate) / 100
                                Case genmTokskTkaSyurui.UriTka2     '売上単価2
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK2_NUKI_RENT * WW_Rate) / 100
                                Case genmTokskTkaSyurui.UriTka3     '売上単価3
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK3_NUKI_RENT * WW_Rate) / 100
                                Case genmTokskTkaSyurui.UriTka4     '売上単価4
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK4_NUKI_RENT * WW_Rate) / 100
                                Case Else
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.HURI_TNK_NUKI_RENT * WW_Rate) / 100
                            End Select
                            PO_SourceTable = FK08GetUriTnk_SorceTable.Hin
                            WW_IsFindTnk = True

                        Case genmHinSyuBnr.Rent_HigimeIkkatu, genmHinSyuBnr.Rent_Higime
                            Select Case WW_TKA_SYURUI_RENT
                                Case genmTokskTkaSyurui.HyojunUri   '売上
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.HURI_TNK_NUKI_HI * WW_Rate) / 100
                                Case genmTokskTkaSyurui.UriTka1     '売上単価1
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK1_NUKI_HI * WW_Rate) / 100
                                Case genmTokskTkaSyurui.UriTka2     '売上単価2
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK2_NUKI_HI * WW_Rate) / 100
                                Case genmTokskTkaSyurui.UriTka3     '売上単価3
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK3_NUKI_HI * WW_Rate) / 100
                                Case genmTokskTkaSyurui.UriTka4     '売上単価4
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK4_NUKI_HI * WW_Rate) / 100
                                Case Else
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.HURI_TNK_NUKI_HI * WW_Rate) / 100
                            End Select
                            PO_SourceTable = FK08GetUriTnk_SorceTable.Hin
                            WW_IsFindTnk = True

                        Case genmHinSyuBnr.Rent_TukigimeOnly, genmHinSyuBnr.Rent_TukigimeHiwariNew
                            Select Case WW_TKA_SYURUI_RENT
                                Case genmTokskTkaSyurui.HyojunUri   '売上
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.HURI_TNK_NUKI_TUKI * WW_Rate) / 100
                                Case genmTokskTkaSyurui.UriTka1     '売上単価1
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK1_NUKI_TUKI * WW_Rate) / 100
                                Case genmTokskTkaSyurui.UriTka2     '売上単価2
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK2_NUKI_TUKI * WW_Rate) / 100
                                Case genmTokskTkaSyurui.UriTka3     '売上単価3
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK3_NUKI_TUKI * WW_Rate) / 100
                                Case genmTokskTkaSyurui.UriTka4     '売上単価4
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK4_NUKI_TUKI * WW_Rate) / 100
                                Case Else
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.HURI_TNK_NUKI_TUKI * WW_Rate) / 100
                            End Select
                            PO_SourceTable = FK08GetUriTnk_SorceTable.Hin
                            WW_IsFindTnk = True

                        Case genmHinSyuBnr.SystemUse
                            ' Base charge is calculated only when PI_KihonFl is True; otherwise
                            ' Jump1 goes straight to rounding with the price still 0.
                            If Not PI_KihonFl Then
                                GoTo Jump1
                            End If
                            ' Base charge scales by WW_RateKihon, not the rental WW_Rate.
                            Select Case WW_TKA_SYURUI_KIHON
                                Case genmTokskTkaSyurui.HyojunUri   '売上
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.HURI_TNK_NUKI_KIHON * WW_RateKihon) / 100
                                Case genmTokskTkaSyurui.UriTka1     '売上単価1
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK1_NUKI_KIHON * WW_RateKihon) / 100
                                Case genmTokskTkaSyurui.UriTka2     '売上単価2
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK2_NUKI_KIHON * WW_RateKihon) / 100
                                Case genmTokskTkaSyurui.UriTka3     '売上単価3
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK3_NUKI_KIHON * WW_RateKihon) / 100
                                Case genmTokskTkaSyurui.UriTka4     '売上単価4
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.URI_TNK4_NUKI_KIHON * WW_RateKihon) / 100
                                Case Else
                                    WW_HANBAI_TANKA = (FK02.gusrFK02_Hin.HURI_TNK_NUKI_KIHON * WW_RateKihon) / 100
                            End Select
                            PO_SourceTable = FK08GetUriTnk_SorceTable.Hin
                            WW_IsFindTnk = True
                    End Select
                ElseIf WW_RcHin = 15 Then
                    ' A product missing from the master gives price 0 and return code 0, as in
                    ' GetUriTnk_Hanbai.
                    WW_HANBAI_TANKA = 0
                    WW_IsFindTnk = True
                Else
                    ' Other search results return -255 without a message.
                    GoTo Jump2
                End If
            End If

' Every price found, and the skipped base-charge case, passes through the same rounding with the
' customer's mode.
Jump1:
            '金額端数処理
            WW_HANBAI_TANKA = Com07.COM07_RoundDecimal(WW_HANBAI_TANKA, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

            PO_UriTnk = WW_HANBAI_TANKA

            WW_RtnCd = 0

        Catch ex As Exception
            ' On an exception, WW_RtnCd stays -255 and Finally shows the message.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If Not WW_ErrMsg = "" Then MessageBox.Show(WW_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
' Jumps here skip the success assignment and return -255.
Jump2:

        Return WW_RtnCd
    End Function
#End Region

#Region "ShowUriTnkBox_Hanbai　(標準売上単価を計算して表示する)"
    ''' <summary>
    ''' 標準売上単価を計算して表示する
    ''' </summary>
    Public Function ShowUriTnkBox_Hanbai(ByRef PI_OwnerForm As Form, ByVal PI_UriTnkArg As gtypFK08UriTnkArg,
                                         ByVal PI_HinCd As String, ByVal PI_HinSyuBnr As genmHinSyuBnr,
                                         ByRef PO_UriTnk As Decimal) As Integer

        Const FANCTION_NAME As String = "ShowTnkBox_Hanbai"
        ' -255 covers failures and a form that aborts; 0 means a price was chosen; 100 means the
        ' dialog closed without one.
        Dim WW_RtnCd As Integer = -255
        Dim WW_ErrMsg As String = ""

        Dim WW_Rc As Integer
        Dim WW_MstTnk As New typMstTnk()

        ' Declared outside the Try so Finally can dispose a form still open after an exception.
        Dim WW_frm As FRM_FK08 = Nothing

        Try
            ' Cleared so every non-zero return leaves the output at 0.
            PO_UriTnk = Nothing

            ' Must run before the row setters below, because Initialize allocates the Rows array
            ' they index into.
            With m_FK08Info
                '売上用として初期化
                .Initialize(FK08TnkType.Uri_Hanbai)

                '得意先情報の格納
                .TokskCd = PI_UriTnkArg.TOKSK_CD.Trim
                .TokskRm = PI_UriTnkArg.TOKSK_RM.Trim
                ' Rate and rounding mode are stored for the dialog; the row prices themselves are
                ' rounded but not scaled by the rate.
                .TKA_KAKE_RATE = PI_UriTnkArg.TKA_KAKE_RATE
                .KNG_HSU_FL = PI_UriTnkArg.KNG_HSU_FL
            End With

            '商品マスタの検索
            WW_Rc = FK02.FK02_Search_Hin(PI_HinCd, False, New FK02.gtypSearchCondHin(), FK02.FK02Siyokbn.SiyoAll)
            ' Product found: the six master rows are filled and made selectable, each carrying the
            ' product's rate flag.
            If WW_Rc = 0 Then

                ' IsUseTkaKakeRate is False from Initialize and becomes True only for a product
                ' marked Need.
                If FK02.gusrFK02_Hin.KAKERITU_YOUHI = genmKakerituYouhi.Need Then
                    m_FK08Info.IsUseTkaKakeRate = True
                End If

                ' Each master row takes the tax-excluded master price, rounded to
                ' gKetaTANKA_SYOSU_DISP places with the customer's mode.
                With m_FK08Info.Rows(rowId_Uri_Hanbai.URI_TNK1).TrkTnk
                    '売上単価1
                    .Kin = FK02.gusrFK02_Hin.URI_TNK1_NUKI
                    .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                    .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                    .CanSelect = True
                End With

                With m_FK08Info.Rows(rowId_Uri_Hanbai.URI_TNK2).TrkTnk
                    '売上単価2
                    .Kin = FK02.gusrFK02_Hin.URI_TNK2_NUKI
                    .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                    .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                    .CanSelect = True
                End With

                With m_FK08Info.Rows(rowId_Uri_Hanbai.URI_TNK3).TrkTnk
                    '売上単価3
                    .Kin = FK02.gusrFK02_Hin.URI_TNK3_NUKI
                    .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                    .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                    .CanSelect = True
                End With

                With m_FK08Info.Rows(rowId_Uri_Hanbai.URI_TNK4).TrkTnk
                    '売上単価4
                    .Kin = FK02.gusrFK02_Hin.URI_TNK4_NUKI
                    .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                    .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                    .CanSelect = True
                End With

                With m_FK08Info.Rows(rowId_Uri_Hanbai.HGEN_TNK).TrkTnk
                    '標準原価単価
                    .Kin = FK02.gusrFK02_Hin.HGEN_TNK_NUKI
                    .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                    .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                    .CanSelect = True
                End With

                With m_FK08Info.Rows(rowId_Uri_Hanbai.HURI_TNK).TrkTnk
                    '標準売上単価
                    .Kin = FK02.gusrFK02_Hin.HURI_TNK_NUKI
                    .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                    .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                    .CanSelect = True
                End With

                ' The starting row follows the customer's price kind; an unknown kind keeps row 0,
                ' sales price 1, set by Initialize.
                Select Case PI_UriTnkArg.TKA_SYURUI
                    Case genmTokskTkaSyurui.HyojunUri   '売上
                        m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.HURI_TNK
                        m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                    Case genmTokskTkaSyurui.UriTka1     '売上単価1
                        m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.URI_TNK1
                        m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                    Case genmTokskTkaSyurui.UriTka2     '売上単価2
                        m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.URI_TNK2
                        m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                    Case genmTokskTkaSyurui.UriTka3     '売上単価3
                        m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.URI_TNK3
                        m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                    Case genmTokskTkaSyurui.UriTka4     '売上単価4
                        m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.URI_TNK4
                        m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                    Case genmTokskTkaSyurui.UriGenTka   '原価
                        m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.HGEN_TNK
                        m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                    Case Else

                End Select

            ElseIf WW_Rc = 15 Then
                ' The product must exist: a 15 sets this message, Finally shows it, and -255 is
                ' returned without opening the dialog.
                WW_ErrMsg = "商品マスタに存在しない商品コードのため、" & vbCrLf & "単価計算ダイアログを表示できません。"
                GoTo Jump1
            Else
                ' Other search failures return -255 with no message.
                GoTo Jump1
            End If

            '単価計算フラグ→得意先品別単価
            If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokHin Then
                ' Runs after the master rows, so a nonzero customer-product price overrides the
                ' starting row chosen above. A zero price is still shown and selectable but does
                ' not take the focus.
                WW_Rc = Read_M54_TOKSK_HIN_TNK(PI_UriTnkArg.TOKSK_CD, PI_HinCd, WW_MstTnk, WW_ErrMsg)
                If WW_Rc = 0 Then

                    With m_FK08Info.Rows(rowId_Uri_Hanbai.T_H_TNK)
                        ' Becomes visible only when the table row exists; a 15 leaves it hidden
                        ' and is not treated as an error.
                        .IsVisible = True
                        With .TrkTnk
                            '売上単価（得意先品別単価）
                            .Kin = WW_MstTnk.TRK_TNK_NUKI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            ' Unlike the master rows, this row's IsUseTkaKakeRate is not set, so
                            ' it stays False from Initialize.
                            .CanSelect = True
                            If WW_MstTnk.TRK_TNK_NUKI <> 0 Then
                                m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.T_H_TNK
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            End If
                        End With
                    End With

                ElseIf WW_Rc <> 15 Then
                    ' A read failure ends here: Finally shows the reader's message, and -255 is
                    ' returned before any form is created.
                    GoTo Jump1
                End If
            End If

            '滅失単価
            With m_FK08Info.Rows(rowId_Uri_Hanbai.MESSON_TNK).TrkTnk
                ' The loss-price row is filled after the customer-product row, so for a Messon
                ' item it takes the focus last. Example: kind UriTka2 focuses row 1, a customer
                ' price of 500 moves the focus to row 6, and a Messon item moves it to row 7. Its
                ' rate flag also stays False.
                .Kin = FK02.gusrFK02_Hin.MESSON_TNK_NUKI
                .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                .CanSelect = True
                If PI_HinSyuBnr = genmHinSyuBnr.Messon Then
                    m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.MESSON_TNK
                    m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                End If
            End With

            ' Every field of m_FK08Info is prepared before the form is created.
            WW_frm = New FRM_FK08

            ' A form that already reports Abort right after construction is never shown. The jump
            ' returns -255, and Finally disposes the form because WW_frm is still set.
            If WW_frm.DialogResult = DialogResult.Abort Then
                GoTo Jump1
            End If

            ' ShowDialog blocks until the form closes. The form is disposed immediately and the
            ' reference cleared, so Finally does not dispose it a second time.
            WW_frm.ShowDialog(PI_OwnerForm)
            WW_frm.Dispose()
            WW_frm = Nothing

            ' The choice is read back from m_FK08Info. Initialize cleared both fields, so closing
            ' without a choice gives 100 and leaves PO_UriTnk at 0.
            If m_FK08Info.IsSelected Then
                WW_RtnCd = 0
                PO_UriTnk = m_FK08Info.SelectedTnk
            Else
                WW_RtnCd = 100
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            ' Disposes a form still referenced after an exception or the Abort jump. Errors from
            ' Dispose are swallowed so the message below is still shown.
            If WW_frm IsNot Nothing Then
                Try
                    WW_frm.Dispose()
                    WW_frm = Nothing
                Catch ex As Exception
                    '処理無し
                End Try
            End If
            If Not WW_ErrMsg = "" Then MessageBox.Show(WW_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
' Jumps here return -255 unless a selection was already recorded.
Jump1:

        Return WW_RtnCd
    End Function
#End Region

#Region "ShowUriTnkBox_Rental　(標準売上レンタル単価を計算して表示する)"
    ''' <summary>
    ''' 標準売上レンタル単価を計算して表示する
    ''' </summary>
    Public Function ShowUriTnkBox_Rental(ByRef PI_OwnerForm As Form, ByVal PI_UriTnkArg As gtypFK08UriTnkArg,
                                         ByVal PI_HinCd As String, ByVal PI_HinSyuBnr As genmHinSyuBnr,
                                         ByRef PO_UriTnk As Decimal,
                                         Optional ByVal PI_KihonFl As Boolean = False) As Integer

        Const FANCTION_NAME As String = "ShowUriTnkBox_Rental"
        ' Same return codes as ShowUriTnkBox_Hanbai: -255 failure or abort, 0 chosen, 100 closed
        ' without a choice.
        Dim WW_RtnCd As Integer = -255
        Dim WW_ErrMsg As String = ""

        Dim WW_Rc As Integer
        Dim WW_frm As FRM_FK08 = Nothing

        Dim WW_MstTnk As New typMstTnk()

        Try
            PO_UriTnk = Nothing

            With m_FK08Info
                '売上用として初期化
                Select Case PI_HinSyuBnr
                    ' The layout follows the rental kind. An unlisted kind gets the lump-sum
                    ' layout, but the fill below has no case for it, so its rows stay at 0 and
                    ' cannot be chosen.
                    Case genmHinSyuBnr.Rent_HigimeIkkatu, genmHinSyuBnr.Rent_Higime ' 秤日一括/秤日
                        .Initialize(FK08TnkType.Uri_Rental_Hi)
                    Case genmHinSyuBnr.Rent_TukigimeOnly, genmHinSyuBnr.Rent_TukigimeHiwariNew ' 月次のみ/月次秤日融通
                        .Initialize(FK08TnkType.Uri_Rental_Tuki)
                    Case genmHinSyuBnr.SystemUse ' 基本
                        .Initialize(FK08TnkType.Uri_Kihon)
                    Case genmHinSyuBnr.Rent_Ikkatu ' 一括
                        .Initialize(FK08TnkType.Uri_Rental_Ikkatu)
                    Case Else
                        .Initialize(FK08TnkType.Uri_Rental_Ikkatu)
                End Select


                '得意先情報の格納
                .TokskCd = PI_UriTnkArg.TOKSK_CD.Trim
                .TokskRm = PI_UriTnkArg.TOKSK_RM.Trim

                ' Base-charge items store the base rate for the dialog; every other kind stores
                ' the rental rate.
                If PI_HinSyuBnr = genmHinSyuBnr.SystemUse Then
                    '基本料の時
                    .TKA_KAKE_RATE = PI_UriTnkArg.TKA_KAKE_RATE_KIHON
                Else
                    '通常のレンタルの時
                    .TKA_KAKE_RATE = PI_UriTnkArg.TKA_KAKE_RATE_RENT
                End If
                .KNG_HSU_FL = PI_UriTnkArg.KNG_HSU_FL
            End With

            '商品マスタの検索
            WW_Rc = FK02.FK02_Search_Hin(PI_HinCd, False, New FK02.gtypSearchCondHin(), FK02.FK02Siyokbn.SiyoAll)
            ' Product found: the rows are filled from the master columns that match the rental
            ' kind.
            If WW_Rc = 0 Then

                ' The dialog-level rate flag becomes True only for a product marked Need, and each
                ' filled row copies it.
                If FK02.gusrFK02_Hin.KAKERITU_YOUHI = genmKakerituYouhi.Need Then
                    m_FK08Info.IsUseTkaKakeRate = True
                End If

                ' Each kind fills the same six rows from its own set of master columns; a kind
                ' with no case here fills none of them.
                Select Case PI_HinSyuBnr
                    Case genmHinSyuBnr.Rent_Ikkatu  '一括
                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK1).TrkTnk
                            '売上単価1
                            .Kin = FK02.gusrFK02_Hin.URI_TNK1_NUKI_RENT
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK2).TrkTnk
                            '売上単価2
                            .Kin = FK02.gusrFK02_Hin.URI_TNK2_NUKI_RENT
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK3).TrkTnk
                            '売上単価3
                            .Kin = FK02.gusrFK02_Hin.URI_TNK3_NUKI_RENT
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK4).TrkTnk
                            '売上単価4
                            .Kin = FK02.gusrFK02_Hin.URI_TNK4_NUKI_RENT
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.HGEN_TNK).TrkTnk
                            '標準原価単価
                            .Kin = FK02.gusrFK02_Hin.HGEN_TNK_NUKI_RENT
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.HURI_TNK).TrkTnk
                            '標準売上単価
                            .Kin = FK02.gusrFK02_Hin.HURI_TNK_NUKI_RENT
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        ' The starting row follows TKA_SYURUI_RENT. Unlike retail, an unknown kind
                        ' falls back to the standard sale row rather than row 0.
                        Select Case PI_UriTnkArg.TKA_SYURUI_RENT
                            Case genmTokskTkaSyurui.HyojunUri   '売上
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.HURI_TNK
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka1     '売上単価1
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK1
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka2     '売上単価2
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK2
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka3     '売上単価3
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK3
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka4     '売上単価4
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK4
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case Else
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.HURI_TNK
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                        End Select

                    ' The daily kinds fill the same rows from the _HI columns.
                    Case genmHinSyuBnr.Rent_HigimeIkkatu, genmHinSyuBnr.Rent_Higime ' 秤日一括／秤日
                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK1).TrkTnk
                            '売上単価1
                            .Kin = FK02.gusrFK02_Hin.URI_TNK1_NUKI_HI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK2).TrkTnk
                            '売上単価2
                            .Kin = FK02.gusrFK02_Hin.URI_TNK2_NUKI_HI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK3).TrkTnk
                            '売上単価3
                            .Kin = FK02.gusrFK02_Hin.URI_TNK3_NUKI_HI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK4).TrkTnk
                            '売上単価4
                            .Kin = FK02.gusrFK02_Hin.URI_TNK4_NUKI_HI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.HGEN_TNK).TrkTnk
                            '標準原価単価
                            .Kin = FK02.gusrFK02_Hin.HGEN_TNK_NUKI_HI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.HURI_TNK).TrkTnk
                            '標準売上単価
                            .Kin = FK02.gusrFK02_Hin.HURI_TNK_NUKI_HI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        ' The daily kinds also take their starting row from the rental price kind.
                        Select Case PI_UriTnkArg.TKA_SYURUI_RENT
                            Case genmTokskTkaSyurui.HyojunUri   '売上
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.HURI_TNK
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka1     '売上単価1
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK1
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka2     '売上単価2
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK2
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka3     '売上単価3
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK3
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka4     '売上単価4
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK4
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case Else
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.HURI_TNK
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                        End Select

                    ' The monthly kinds fill the same rows from the _TUKI columns.
                    Case genmHinSyuBnr.Rent_TukigimeOnly, genmHinSyuBnr.Rent_TukigimeHiwariNew '月次のみ/月次秤日融通
                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK1).TrkTnk
                            '売上単価1
                            .Kin = FK02.gusrFK02_Hin.URI_TNK1_NUKI_TUKI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK2).TrkTnk
                            '売上単価2
                            .Kin = FK02.gusrFK02_Hin.URI_TNK2_NUKI_TUKI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK3).TrkTnk
                            '売上単価3
                            .Kin = FK02.gusrFK02_Hin.URI_TNK3_NUKI_TUKI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK4).TrkTnk
                            '売上単価4
                            .Kin = FK02.gusrFK02_Hin.URI_TNK4_NUKI_TUKI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.HGEN_TNK).TrkTnk
                            '標準原価単価
                            .Kin = FK02.gusrFK02_Hin.HGEN_TNK_NUKI_TUKI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.HURI_TNK).TrkTnk
                            '標準売上単価
                            .Kin = FK02.gusrFK02_Hin.HURI_TNK_NUKI_TUKI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        Select Case PI_UriTnkArg.TKA_SYURUI_RENT
                            Case genmTokskTkaSyurui.HyojunUri   '売上
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.HURI_TNK
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka1     '売上単価1
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK1
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka2     '売上単価2
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK2
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka3     '売上単価3
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK3
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka4     '売上単価4
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK4
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case Else
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.HURI_TNK
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                        End Select

                    Case genmHinSyuBnr.SystemUse '基本
                        ' Without PI_KihonFl the master rows stay empty and control jumps to the
                        ' customer-product lookup, where the same check skips that row too. The
                        ' dialog then opens with every row at 0 and nothing selectable.
                        If Not PI_KihonFl Then
                            GoTo Jump
                        End If

                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK1).TrkTnk
                            '売上単価1
                            .Kin = FK02.gusrFK02_Hin.URI_TNK1_NUKI_KIHON
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK2).TrkTnk
                            '売上単価2
                            .Kin = FK02.gusrFK02_Hin.URI_TNK2_NUKI_KIHON
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK3).TrkTnk
                            '売上単価3
                            .Kin = FK02.gusrFK02_Hin.URI_TNK3_NUKI_KIHON
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.URI_TNK4).TrkTnk
                            '売上単価4
                            .Kin = FK02.gusrFK02_Hin.URI_TNK4_NUKI_KIHON
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.HGEN_TNK).TrkTnk
                            '標準原価単価
                            .Kin = FK02.gusrFK02_Hin.HGEN_TNK_NUKI_KIHON
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        With m_FK08Info.Rows(rowId_Uri_Rental.HURI_TNK).TrkTnk
                            '標準売上単価
                            .Kin = FK02.gusrFK02_Hin.HURI_TNK_NUKI_KIHON
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                            .IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                            .CanSelect = True
                        End With

                        ' Base charge picks its starting row from TKA_SYURUI_KIHON rather than the
                        ' rental kind.
                        Select Case PI_UriTnkArg.TKA_SYURUI_KIHON
                            Case genmTokskTkaSyurui.HyojunUri   '売上
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.HURI_TNK
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka1     '売上単価1
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK1
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka2     '売上単価2
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK2
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka3     '売上単価3
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK3
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case genmTokskTkaSyurui.UriTka4     '売上単価4
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.URI_TNK4
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            Case Else
                                m_FK08Info.InitRowIdx = rowId_Uri_Rental.HURI_TNK
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                        End Select

                End Select

            ElseIf WW_Rc = 15 Then
                ' A missing product shows this message through Finally and returns -255 without a
                ' dialog.
                WW_ErrMsg = "商品マスタに存在しない商品コードのため、" & vbCrLf & "単価計算ダイアログを表示できません。"
                GoTo Jump2
            Else
                GoTo Jump2
            End If

' Reached after the master rows are filled, or directly from the base-charge skip.
Jump:
            '単価計算フラグ→得意先品別単価
            If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokHin Then
                ' The customer-product price that matches the rental kind fills the T_H_TNK row,
                ' makes it visible, and takes the focus when it is nonzero.
                WW_Rc = Read_M54_TOKSK_HIN_TNK(PI_UriTnkArg.TOKSK_CD, PI_HinCd, WW_MstTnk, WW_ErrMsg)
                If WW_Rc = 0 Then
                    With m_FK08Info
                        ' A kind with no case here leaves the row hidden even when the table row
                        ' exists.
                        Select Case PI_HinSyuBnr
                            Case genmHinSyuBnr.Rent_Ikkatu  '一括
                                With .Rows(rowId_Uri_Rental.T_H_TNK)
                                    .IsVisible = True
                                    With .TrkTnk
                                        '売上単価（得意先品別単価）
                                        .Kin = WW_MstTnk.TRK_TNK_NUKI_RENT
                                        .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                        .CanSelect = True
                                        If WW_MstTnk.TRK_TNK_NUKI_RENT <> 0 Then
                                            m_FK08Info.InitRowIdx = rowId_Uri_Rental.T_H_TNK
                                            m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                                        End If
                                    End With
                                End With

                            Case genmHinSyuBnr.Rent_HigimeIkkatu, genmHinSyuBnr.Rent_Higime ' 秤日一括／秤日
                                With .Rows(rowId_Uri_Rental.T_H_TNK)
                                    .IsVisible = True
                                    With .TrkTnk
                                        '売上単価（得意先品別単価）
                                        .Kin = WW_MstTnk.TRK_TNK_NUKI_HI
                                        .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                        .CanSelect = True
                                        If WW_MstTnk.TRK_TNK_NUKI_HI <> 0 Then
                                            m_FK08Info.InitRowIdx = rowId_Uri_Rental.T_H_TNK
                                            m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                                        End If
                                    End With
                                End With

                            Case genmHinSyuBnr.Rent_TukigimeOnly, genmHinSyuBnr.Rent_TukigimeHiwariNew '月次のみ/月次秤日融通
                                With .Rows(rowId_Uri_Rental.T_H_TNK)
                                    .IsVisible = True
                                    With .TrkTnk
                                        '売上単価（得意先品別単価）
                                        .Kin = WW_MstTnk.TRK_TNK_NUKI_TUKI
                                        .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                        .CanSelect = True
                                        If WW_MstTnk.TRK_TNK_NUKI_TUKI <> 0 Then
                                            m_FK08Info.InitRowIdx = rowId_Uri_Rental.T_H_TNK
                                            m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                                        End If
                                    End With
                                End With

                            Case genmHinSyuBnr.SystemUse '基本
                                If Not PI_KihonFl Then
                                    GoTo Jump1
                                End If
                                With .Rows(rowId_Uri_Rental.T_H_TNK)
                                    .IsVisible = True
                                    With .TrkTnk
                                        '売上単価（得意先品別単価）
                                        .Kin = WW_MstTnk.TRK_TNK_NUKI_KIHON
                                        .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)
                                        .CanSelect = True
                                        If WW_MstTnk.TRK_TNK_NUKI_KIHON <> 0 Then
                                            m_FK08Info.InitRowIdx = rowId_Uri_Rental.T_H_TNK
                                            m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                                        End If
                                    End With
                                End With
                        End Select
                    End With
                ElseIf WW_Rc <> 15 Then
                    ' A read failure other than 15 shows the reader's message through Finally and
                    ' returns -255.
                    GoTo Jump2
                End If
            End If

' Every path that reaches the dialog passes here, including the base-charge skips.
Jump1:
            WW_frm = New FRM_FK08

            ' An aborted form is not shown; -255 is returned and Finally disposes it.
            If WW_frm.DialogResult = DialogResult.Abort Then
                GoTo Jump2
            End If

            WW_frm.ShowDialog(PI_OwnerForm)
            WW_frm.Dispose()
            WW_frm = Nothing

            ' As on the retail side, the outcome comes from m_FK08Info: 0 with the chosen price,
            ' or 100 with PO_UriTnk left at 0.
            If m_FK08Info.IsSelected Then
                WW_RtnCd = 0
                PO_UriTnk = m_FK08Info.SelectedTnk
            Else
                WW_RtnCd = 100
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            ' Disposes any form left after an exception or abort; a Dispose failure is ignored so
            ' the message can still be shown.
            If WW_frm IsNot Nothing Then
                Try
                    WW_frm.Dispose()
                    WW_frm = Nothing
                Catch ex As Exception
                    '処理無し
                End Try
            End If
            If Not WW_ErrMsg = "" Then MessageBox.Show(WW_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
Jump2:

        Return WW_RtnCd
    End Function
#End Region

#Region "ShowSirTnkBox (標準仕入単価を計算して表示する)"
    ''' <summary>
    ''' 標準仕入単価を計算して表示する
    ''' </summary>
    Public Function ShowSirTnkBox(ByRef PI_OwnerForm As Form, ByVal PI_SirTnkArg As gtypFK08SirTnkArg,
                                  ByVal PI_HinCd As String, ByRef PO_SirTnk As Decimal) As Integer

        Const FANCTION_NAME As String = "ShowSirTnkBox"
        ' Same return codes as the sales dialogs.
        Dim WW_RtnCd As Integer = -255
        Dim WW_ErrMsg As String = ""

        Dim WW_Rc As Integer
        Dim WW_MstTnk As New typMstTnk()
        ' Always True here and copied into the three master rows, while
        ' m_FK08Info.IsUseTkaKakeRate follows the product's Need flag.
        Dim WW_IsUseTkaKakeRate As Boolean = True

        Dim WW_frm As FRM_FK08 = Nothing

        Try
            PO_SirTnk = Nothing

            ' No supplier code or name is stored; TokskCd and TokskRm remain empty from
            ' Initialize.
            With m_FK08Info
                '仕入用として初期化
                .Initialize(FK08TnkType.Sir)

                '仕入先情報の格納
                .TKA_KAKE_RATE = PI_SirTnkArg.TKA_KAKE_RATE
                .KNG_HSU_FL = PI_SirTnkArg.KNG_HSU_FL
            End With

            '商品マスタの検索
            WW_Rc = FK02.FK02_Search_Hin(PI_HinCd, False, New FK02.gtypSearchCondHin(), FK02.FK02Siyokbn.SiyoAll)
            ' Product found: the three master rows are filled, rounded with the supplier's mode,
            ' and made selectable.
            If WW_Rc = 0 Then

                If FK02.gusrFK02_Hin.KAKERITU_YOUHI = genmKakerituYouhi.Need Then
                    m_FK08Info.IsUseTkaKakeRate = True
                End If

                With m_FK08Info.Rows(rowId_Sir.HURI_TNK).TrkTnk
                    '仕入単価（標準売上単価）
                    .Kin = FK02.gusrFK02_Hin.HURI_TNK_NUKI
                    .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                    .IsUseTkaKakeRate = WW_IsUseTkaKakeRate
                    .CanSelect = True
                End With

                With m_FK08Info.Rows(rowId_Sir.HSIR_TNK).TrkTnk
                    '仕入単価（標準仕入単価）
                    .Kin = FK02.gusrFK02_Hin.HSIR_TNK_NUKI
                    .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                    .IsUseTkaKakeRate = WW_IsUseTkaKakeRate
                    .CanSelect = True
                End With

                With m_FK08Info.Rows(rowId_Sir.HGEN_TNK).TrkTnk
                    '仕入単価（標準原価単価）
                    .Kin = FK02.gusrFK02_Hin.HGEN_TNK_NUKI
                    .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                    .IsUseTkaKakeRate = WW_IsUseTkaKakeRate
                    .CanSelect = True
                End With

                ' The starting row follows the supplier's price kind; an unknown kind keeps row 0,
                ' the standard sale row.
                Select Case PI_SirTnkArg.TKA_SYURUI
                    Case genmSirskTkaSyurui.HyojunUri   '売上
                        m_FK08Info.InitRowIdx = rowId_Sir.HURI_TNK
                        m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                    Case genmSirskTkaSyurui.HyojunSir   '仕入
                        m_FK08Info.InitRowIdx = rowId_Sir.HSIR_TNK
                        m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                    Case genmSirskTkaSyurui.HyojunGenka '原価
                        m_FK08Info.InitRowIdx = rowId_Sir.HGEN_TNK
                        m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                    Case Else
                End Select

            ElseIf WW_Rc = 15 Then
                ' A missing product shows this message through Finally and returns -255.
                WW_ErrMsg = "商品マスタに存在しない商品コードのため、" & vbCrLf & "単価計算ダイアログを表示できません。"
                GoTo Jump1
            Else
                GoTo Jump1
            End If

            '単価計算フラグ→仕入先品別単価
            If PI_SirTnkArg.SIRHIN_TANKA_KBN >= genmSirhinTankaKbn.SirHin Then
                ' Like the customer-product row on the sales side, a nonzero supplier-product
                ' price overrides the starting row, and a 15 leaves the row hidden.
                WW_Rc = Read_M55_SIRSK_HIN_TNK(PI_SirTnkArg.SIRSK_CD, PI_HinCd, WW_MstTnk, WW_ErrMsg)
                If WW_Rc = 0 Then
                    With m_FK08Info.Rows(rowId_Sir.S_H_TNK)
                        .IsVisible = True
                        With .TrkTnk
                            '仕入単価（仕入先品別単価）
                            .Kin = WW_MstTnk.TRK_TNK_NUKI
                            .Kin = Com07.COM07_RoundDecimal(.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
                            .CanSelect = True
                            If WW_MstTnk.TRK_TNK_NUKI <> 0 Then
                                m_FK08Info.InitRowIdx = rowId_Sir.S_H_TNK
                                m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                            End If
                        End With
                    End With

                ElseIf WW_Rc <> 15 Then
                    ' A read failure shows the reader's message through Finally and returns -255.
                    GoTo Jump1
                End If
            End If

            WW_frm = New FRM_FK08

            ' An aborted form is not shown and is disposed in Finally.
            If WW_frm.DialogResult = DialogResult.Abort Then
                GoTo Jump1
            End If

            WW_frm.ShowDialog(PI_OwnerForm)
            WW_frm.Dispose()
            WW_frm = Nothing

            ' 0 with the chosen price when the dialog recorded a selection, otherwise 100 with
            ' PO_SirTnk at 0.
            If m_FK08Info.IsSelected Then
                WW_RtnCd = 0
                PO_SirTnk = m_FK08Info.SelectedTnk
            Else
                WW_RtnCd = 100
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If WW_frm IsNot Nothing Then
                Try
                    WW_frm.Dispose()
                    WW_frm = Nothing
                Catch ex As Exception
                    '処理無し
                End Try
            End If
            If Not WW_ErrMsg = "" Then MessageBox.Show(WW_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
Jump1:

        Return WW_RtnCd
    End Function
#End Region

#End Region

#Region "単価等の参照"

    ''' <summary>
    ''' (機能)得意先商品別売上単価マスター（M54_TOKSK_HIN_TNK）の読込み
    ''' (返値)0:正常終了、15:該当データなし、以外エラー
    ''' </summary>
    ''' <param name="PI_TokskCd">[IN]読み込み対象得意先コード</param>
    ''' <param name="PI_HinCd">[IN]読み込み対象商品コード</param>
    ''' <param name="PO_Struct">[IN/OUT]読み込んだデータを格納する構造体</param>
    ''' <param name="PO_ErrMsg">[IN/OUT]データベース操作に失敗した場合の、エラー詳細情報</param>
    Private Function Read_M54_TOKSK_HIN_TNK(ByVal PI_TokskCd As String, ByVal PI_HinCd As String,
                                          ByRef PO_Struct As typMstTnk, ByRef PO_ErrMsg As String) As Integer

        Const FANCTION_NAME As String = "Read_M54_TOKSK_HIN_TNK"
        ' Return code: 0 when a row is read, 15 when ExecuteAdapter reports Inv, -255 on any other
        ' failure with PO_ErrMsg set.
        Dim WW_RtnCd As Integer = -255

        Dim WW_Rc As Com01Def.Com01Err
        Dim WW_SQL As String
        Dim WW_DS As DataSet = Nothing

        Try
            ' Cleared first, so callers can treat a non-empty PO_ErrMsg as a failure of this read.
            PO_ErrMsg = ""

            '構造体の初期化
            PO_Struct.Initialize()

            'SQL文の作成
            WW_SQL = ""
            ' Query keyed by customer code, product code and the company code gstrKaiCd. Single
            ' quotes in the two codes are doubled so they stay inside the SQL string literals.
            WW_SQL &= "SELECT "
            WW_SQL &= " THT.URI_TNK_NUKI, "
            WW_SQL &= " THT.URI_TNK_NUKI_RENT, "
            WW_SQL &= " THT.URI_TNK_NUKI_HI, "
            WW_SQL &= " THT.URI_TNK_NUKI_TUKI, "
            WW_SQL &= " THT.URI_TNK_NUKI_KIHON "
            WW_SQL &= "FROM"
            WW_SQL &= " M54_TOKSK_HIN_TNK AS THT "
            WW_SQL &= "WHERE "
            WW_SQL &= " THT.TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND "
            WW_SQL &= " THT.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            WW_SQL &= " THT.KAISYA_CD = '" & gstrKaiCd & "' "

            'データの読み込み(複数行あり)
            WW_DS = New DataSet
            ' ExecuteAdapter fills WW_DS. Any result other than Nml stops here, and Inv is mapped
            ' to 15, which every caller treats as having no customer-specific price.
            WW_Rc = gcnnMain.ExecuteAdapter(WW_SQL, WW_DS, "")
            If WW_Rc <> Com01Def.Com01Err.Nml Then
                If WW_Rc = Com01Def.Com01Err.Inv Then
                    WW_RtnCd = 15
                Else
                    PO_ErrMsg = "得意先別商品単価マスタの読み込みに失敗しました。"
                End If
                ' The jump leaves the Try, so Finally still disposes the DataSet.
                GoTo Jump
            End If

            ' Only the first returned row is used. Each column is converted to Decimal on
            ' assignment, so a DBNull value would throw, end in the Catch, and return -255 with
            ' the exception text.
            With WW_DS.Tables(0).Rows(0)
                PO_Struct.TRK_TNK_NUKI = .Item("URI_TNK_NUKI")
                PO_Struct.TRK_TNK_NUKI_RENT = .Item("URI_TNK_NUKI_RENT")
                PO_Struct.TRK_TNK_NUKI_HI = .Item("URI_TNK_NUKI_HI")
                PO_Struct.TRK_TNK_NUKI_TUKI = .Item("URI_TNK_NUKI_TUKI")
                PO_Struct.TRK_TNK_NUKI_KIHON = .Item("URI_TNK_NUKI_KIHON")
            End With

            WW_RtnCd = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' The exception text goes back through PO_ErrMsg; this reader shows nothing itself,
            ' and its callers display the text.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            Try
                ' Disposal errors are ignored so they cannot replace the return code already
                ' decided.
                If WW_DS IsNot Nothing Then
                    WW_DS.Dispose()
                    WW_DS = Nothing
                End If
            Catch ex As Exception
                '処理無し
            End Try

        End Try
' Jumps here keep -255, or 15 for the Inv case.
Jump:

        Return WW_RtnCd
    End Function
#End Region

#Region "仕入単価の参照"

    ''' <summary>
    ''' 標準仕入単価を計算して返す
    ''' </summary>
    Public Function GetSirTnk(ByVal PI_SirTnkArg As gtypFK08SirTnkArg, ByVal PI_HinCd As String,
                              ByRef PO_SirTnk As Decimal,
                              Optional PI_KakerituYouhi As genmKakerituYouhi = genmKakerituYouhi.NotNeed) As Integer

        Const FANCTION_NAME As String = "GetSirTnk"
        Dim WW_RcHin As Integer
        ' Returns 0 with the price, or -255 on failure; a product missing from the master returns
        ' 0 with price 0.
        Dim WW_RtnCd As Integer = -255
        Dim WW_ErrMsg As String = ""

        Dim WW_Rc As Integer
        Dim WW_MstTnk As New typMstTnk()
        ' Starts at 100 percent, so the master price passes unchanged when the rate is not
        ' applied.
        Dim WW_Rate As Integer = 100
        Dim WW_UseTkaKakeRate As Boolean = True
        Dim WW_IsFindTnk As Boolean = False
        Dim WW_FindInMst As Boolean = False

        Dim WW_SIR_TANKA As Decimal = Nothing '仕入単価

        Try
            ' Cleared so failures return 0.
            PO_SirTnk = Nothing

            If IsNothing(PI_KakerituYouhi) Then
                '商品マスタの検索
                WW_RcHin = FK02.FK02_Search_Hin(PI_HinCd, False, New FK02.gtypSearchCondHin(), FK02.FK02Siyokbn.SiyoAll)
                If WW_RcHin = 0 AndAlso FK02.gusrFK02_Hin.KAKERITU_YOUHI = genmKakerituYouhi.NotNeed Then
                    WW_UseTkaKakeRate = False
                End If
                WW_FindInMst = True
            ElseIf PI_KakerituYouhi = genmKakerituYouhi.NotNeed Then
                WW_UseTkaKakeRate = False
            End If

            ' With the default NotNeed the rate stays 100; a caller passing Need applies the
            ' supplier rate. Example: Need, rate 90 and HSIR_TNK_NUKI 2000 give 2000 × 90 / 100 =
            ' 1800.
            If WW_UseTkaKakeRate = True Then
                WW_Rate = PI_SirTnkArg.TKA_KAKE_RATE
            End If

            '単価計算フラグ→仕入先品別単価
            If PI_SirTnkArg.SIRHIN_TANKA_KBN >= genmSirhinTankaKbn.SirHin AndAlso
                WW_IsFindTnk = False Then
                ' A supplier-product price is used exactly as stored, with no rate, and takes
                ' precedence over the master.
                WW_Rc = Read_M55_SIRSK_HIN_TNK(PI_SirTnkArg.SIRSK_CD, PI_HinCd, WW_MstTnk, WW_ErrMsg)
                If WW_Rc = 0 Then
                    WW_SIR_TANKA = WW_MstTnk.TRK_TNK_NUKI '単価(税抜)
                    WW_IsFindTnk = True
                ElseIf WW_Rc <> 15 Then
                    ' A read failure other than 15 shows the reader's message through Finally and
                    ' returns -255.
                    GoTo Jump1
                End If
            End If

            If WW_IsFindTnk = False Then

                '仕入単価(標準売上単価)取得
                If WW_FindInMst = False Then
                    '商品マスタの検索
                    WW_RcHin = FK02.FK02_Search_Hin(PI_HinCd, False, New FK02.gtypSearchCondHin(), FK02.FK02Siyokbn.SiyoAll)
                End If

                ' Master fallback with the column chosen by TKA_SYURUI. A kind outside the three
                ' cases leaves the price at 0 and still returns 0.
                If WW_RcHin = 0 Then

                    '料率計算
                    Select Case PI_SirTnkArg.TKA_SYURUI
                        Case genmSirskTkaSyurui.HyojunUri   '売上
                            WW_SIR_TANKA = (FK02.gusrFK02_Hin.HURI_TNK_NUKI * WW_Rate) / 100
                        Case genmSirskTkaSyurui.HyojunSir   '仕入
                            WW_SIR_TANKA = (FK02.gusrFK02_Hin.HSIR_TNK_NUKI * WW_Rate) / 100

                        Case genmSirskTkaSyurui.HyojunGenka '原価
                            WW_SIR_TANKA = (FK02.gusrFK02_Hin.HGEN_TNK_NUKI * WW_Rate) / 100
                    End Select
                    WW_IsFindTnk = True

                ElseIf WW_RcHin = 15 Then
                    ' A product missing from the master gives price 0 and return code 0.
                    WW_SIR_TANKA = 0
                    WW_IsFindTnk = True
                Else
                    ' Other search failures return -255 without a message.
                    GoTo Jump1
                End If
            End If

            '金額端数処理
            WW_SIR_TANKA = Com07.COM07_RoundDecimal(WW_SIR_TANKA, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

            ' The price was rounded (line above) with gKetaTANKA_SYOSU_DISP places and the
            ' supplier's KNG_HSU_FL before being returned.
            PO_SirTnk = WW_SIR_TANKA

            WW_RtnCd = 0

        Catch ex As Exception
            ' On an exception, -255 is returned and Finally shows the message.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If Not WW_ErrMsg = "" Then MessageBox.Show(WW_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
Jump1:

        Return WW_RtnCd
    End Function
#End Region

#Region "Read_M55_SIRSK_HIN_TNK (仕入先品別仕入単価マスター（M55_SIRSK_HIN_TNK）の読込み)"
    ''' <summary>
    ''' (機能)仕入先品別仕入単価マスター（M55_SIRSK_HIN_TNK）の読込み
    ''' </summary>
    ''' <param name="PI_SirskCd">[IN]読み込み対象仕入先コード</param>
    ''' <param name="PI_HinCd">[IN]読み込み対象商品コード</param>
    ''' <param name="PO_Struct">[IN/OUT]読み込んだデータを格納する構造体</param>
    ''' <param name="PO_ErrMsg">[IN/OUT]データベース操作に失敗した場合の、エラー詳細情報</param>
    Private Function Read_M55_SIRSK_HIN_TNK(ByVal PI_SirskCd As String, ByVal PI_HinCd As String,
                                          ByRef PO_Struct As typMstTnk, ByRef PO_ErrMsg As String) As Integer

        Const FANCTION_NAME As String = "Read_M55_SIRSK_HIN_TNK"
        ' Return code: 0 when a row is read, 15 on Inv, -255 otherwise with PO_ErrMsg set.
        Dim WW_RtnCd As Integer = -255

        Dim WW_Rc As Com01Def.Com01Err
        Dim WW_SQL As String
        Dim WW_DS As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '構造体の初期化
            PO_Struct.Initialize()

            'SQL文の作成
            WW_SQL = ""
            ' Only the purchase price column is selected. It lands in TRK_TNK_NUKI, and the other
            ' typMstTnk fields stay 0 from Initialize.
            WW_SQL &= "SELECT "
            WW_SQL &= " SHT.SIR_TNK_NUKI "
            WW_SQL &= "FROM"
            WW_SQL &= " M55_SIRSK_HIN_TNK AS SHT "
            WW_SQL &= "WHERE "
            WW_SQL &= " SHT.SIRSK_CD = '" & Replace(PI_SirskCd, "'", "''") & "' AND "
            WW_SQL &= " SHT.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            WW_SQL &= " SHT.KAISYA_CD = '" & gstrKaiCd & "' "

            'データの読み込み(複数行あり)
            WW_DS = New DataSet
            ' As in Read_M54_TOKSK_HIN_TNK, Inv becomes 15, and any other non-Nml result sets the
            ' message and returns -255.
            WW_Rc = gcnnMain.ExecuteAdapter(WW_SQL, WW_DS, "")
            If WW_Rc <> Com01Def.Com01Err.Nml Then
                If WW_Rc = Com01Def.Com01Err.Inv Then
                    WW_RtnCd = 15
                Else
                    PO_ErrMsg = "仕入先別商品単価マスタの読み込みに失敗しました。"
                End If
                GoTo Jump
            End If

            ' The first row only; a DBNull value would throw on conversion and return -255 through
            ' the Catch.
            PO_Struct.TRK_TNK_NUKI = WW_DS.Tables(0).Rows(0).Item("SIR_TNK_NUKI")

            WW_RtnCd = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Exception text is returned in PO_ErrMsg for the caller to show.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            Try
                If WW_DS IsNot Nothing Then
                    WW_DS.Dispose()
                    WW_DS = Nothing
                End If
            Catch ex As Exception
                '処理無し
            End Try

        End Try
Jump:

        Return WW_RtnCd
    End Function
#End Region

#Region "FK08_GetLastSirTnk"
    ''' <summary>
    ''' Returns the tax-excluded price of the newest qualifying purchase line for a product, or the
    ''' product's standard purchase price when there is none or it is 0. The result is rounded to
    ''' the calculation decimal places. Errors come back in PO_ErrMsg and nothing is shown.
    ''' </summary>
    Public Function FK08_GetLastSirTnk(ByVal PI_HinCd As String, ByVal PI_GenkaKjnYmd As String,
                                        ByRef PO_LastSirTnk As Decimal, ByRef PO_ErrMsg As String) As Integer

        Const FANCTION_NAME As String = "FK08_GetLastSirTnk"
        ' 0 on success, including the Inv case where the price stays 0; -255 with PO_ErrMsg on
        ' other failures.
        Dim WW_RtnCd As Integer = -255

        Dim WW_Rc As Com01Def.Com01Err
        Dim WW_DS As DataSet = Nothing
        Dim WW_Sql As System.Text.StringBuilder
        Dim WW_TANKA As Decimal

        Try
            ' Both outputs are cleared first, so the Inv path returns price 0 and an empty
            ' message.
            PO_LastSirTnk = 0
            PO_ErrMsg = ""

            WW_Sql = New System.Text.StringBuilder
            WW_Sql.Length = 0

            ' The outer query reads the product row from M52_HIN. ISNULL turns a missing last
            ' purchase into 0 so the fallback after the query can detect it.
            WW_Sql.AppendLine("SELECT ")
            WW_Sql.AppendLine("M52.HIN_CD, ")
            WW_Sql.AppendLine("ISNULL(LST_T.TANKA_ZEIOFF,0) AS TANKA_ZEIOFF , ")
            WW_Sql.AppendLine("M52.HSIR_TNK_NUKI ")
            WW_Sql.AppendLine("FROM M52_HIN AS M52 ")
            '最終入庫単価を取得するクエリをLEFT JOIN
            WW_Sql.AppendLine("LEFT JOIN ")
            WW_Sql.AppendLine("( ")
            ' TOP 1 together with the ORDER BY at the end of the subquery keeps only the newest
            ' line: latest slip date, then highest slip number, line number and detail sequence.
            WW_Sql.AppendLine("SELECT TOP 1 ")
            ' Company and product codes are emitted as constant columns so the outer LEFT JOIN can
            ' match the subquery's single row to the M52 row.
            WW_Sql.AppendLine(" '" & gstrKaiCd & "' AS KAISYA_CD, ")
            WW_Sql.AppendLine(" '" & Replace(Trim(PI_HinCd), "'", "''") & "' AS HIN_CD, ")
            WW_Sql.AppendLine(" SB.TANKA_ZEIOFF ")
            WW_Sql.AppendLine("FROM ")
            WW_Sql.AppendLine(" D31_SIR_HD AS SH ")
            WW_Sql.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            WW_Sql.AppendLine("  (SH.KAISYA_CD = SB.KAISYA_CD AND ")
            WW_Sql.AppendLine("   SH.DATA_NO = SB.DATA_NO) ")
            WW_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            WW_Sql.AppendLine("  (SB.KAISYA_CD = DN.KAISYA_CD AND ")
            WW_Sql.AppendLine("   SB.DENKU_CD = DN.DENKU_CD) ")
            WW_Sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            WW_Sql.AppendLine("  (SB.KAISYA_CD = HS.KAISYA_CD AND ")
            WW_Sql.AppendLine("   SB.HIN_SYU_CD = HS.HIN_SYU_CD) ")
            WW_Sql.AppendLine(" INNER JOIN M42_SIRSK AS SR ON ")
            WW_Sql.AppendLine("  (SH.KAISYA_CD = SR.KAISYA_CD AND ")
            WW_Sql.AppendLine("   SH.SIRSK_CD = SR.SIRSK_CD) ")
            WW_Sql.AppendLine("WHERE ")
            WW_Sql.AppendLine(" SB.HIN_CD = '" & Replace(Trim(PI_HinCd), "'", "''") & "' AND ")
            ' Only lines whose product type has no classification or classification None, and
            ' whose voucher kind does not have TANKA_UPD_FL set to NoUpdate, count here.
            WW_Sql.AppendLine(" ((HS.HIN_SYU_BNR IS NULL) OR (HS.HIN_SYU_BNR = " & FKDef.genmHinSyuBnr.None & ")) AND ")
            WW_Sql.AppendLine(" DN.TANKA_UPD_FL <> " & genmTankaUpdFl.NoUpdate & " AND ")
            ' A blank reference date means no date limit; otherwise only slips dated on or before
            ' the value returned by Com06.Com06_99toDD count.
            If Trim(PI_GenkaKjnYmd) <> "" Then
                WW_Sql.AppendLine(" SH.DEN_YMD <= '" & Com06.Com06_99toDD(PI_GenkaKjnYmd) & "' AND ")
            End If
            ' Both the subquery and the outer query are limited to the company in gstrKaiCd.
            WW_Sql.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            WW_Sql.AppendLine("ORDER BY ")
            WW_Sql.AppendLine(" SH.DEN_YMD DESC, SH.DATA_NO DESC, SB.LINE_NO DESC, SB.MEI_SEQ DESC ")
            WW_Sql.AppendLine(") AS LST_T ON ")
            WW_Sql.AppendLine("LST_T.HIN_CD =M52.HIN_CD AND ")
            WW_Sql.AppendLine("LST_T.KAISYA_CD=M52.KAISYA_CD ")
            WW_Sql.AppendLine("WHERE ")
            WW_Sql.AppendLine("M52.HIN_CD = '" & Replace(Trim(PI_HinCd), "'", "''") & "' AND ")
            WW_Sql.AppendLine("M52.KAISYA_CD = '" & gstrKaiCd & "' ")

            'データの読み込み
            WW_DS = New DataSet

            WW_Rc = gcnnMain.ExecuteAdapter(WW_Sql.ToString, WW_DS, "")
            ' An Inv result returns 0 with the price still 0 and no message; any other non-Nml
            ' result returns -255 with the message below.
            If WW_Rc <> Com01Def.Com01Err.Nml Then
                If WW_Rc = Com01Def.Com01Err.Inv Then
                    WW_RtnCd = 0
                    GoTo Jump
                End If
                PO_ErrMsg = "最終仕入単価の取得に失敗しました。" & vbCrLf & "（仕入データ、伝区マスタ、仕入先マスタの読み込みエラー）"
                GoTo Jump
            End If

            ' Example: when the last purchase is at 0, or there is none, TANKA_ZEIOFF is 0, so
            ' HSIR_TNK_NUKI (say 320.5) is used instead.
            With WW_DS.Tables(0).Rows(0)
                WW_TANKA = .Item("TANKA_ZEIOFF")
                If WW_TANKA = 0 Then
                    WW_TANKA = .Item("HSIR_TNK_NUKI")
                End If
            End With
            ' Rounded to gKetaTANKA_SYOSU_CALC places in UpDown mode, not with a partner's
            ' rounding flag as elsewhere in this module.
            WW_TANKA = Com07.COM07_RoundDecimal(WW_TANKA, gKetaTANKA_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False)
            PO_LastSirTnk = WW_TANKA

            WW_RtnCd = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Exception text goes back in PO_ErrMsg, and -255 is returned.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            Try
                ' The DataSet is disposed on every path, and disposal errors are ignored.
                If WW_DS IsNot Nothing Then
                    WW_DS.Dispose()
                    WW_DS = Nothing
                End If
            Catch ex As Exception
                '処理なし
            End Try

        End Try
Jump:

        Return WW_RtnCd
    End Function
#End Region

End Module
