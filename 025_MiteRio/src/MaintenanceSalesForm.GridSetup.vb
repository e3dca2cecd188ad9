' Prepares a form built on FRM_COM01_001 for use: named cell styles and a column layout for a
' FarPoint Spread grid, keyboard shortcuts, header-panel sizing, screen modes and an in-cell
' editor overlay. Each Function starts its result at -255 and sets 0 only after its last step
' succeeds. On an exception or a failed helper it keeps -255 and leaves any text in the ByRef
' PO_ErrMsg, while the Subs with a Try show a message box instead. SetSpdInfo fills m_SpdInfo with
' each field's column, row within the column and style, and SpdInitialize reads that same
' structure to size the sheet and hide columns, so SetSpdInfo has to run first. SubChangeMode
' switches group visibility and the F6 button for the four handled modes, and ShowEditor records
' the target cell in m_curRow and m_curCol before SetEditor chooses an editor to lay over it.
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class MaintenanceSalesForm
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   クラス内定数定義
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
#Region "クラス内定数定義"

    '--------------------------------------------------------------------------------------------
    '   Spreadセルスタイル定義
    '--------------------------------------------------------------------------------------------
#Region "Spreadセルスタイル定義"

#End Region

#End Region
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   クラス内変数宣言
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
#Region "クラス内変数宣言"

    '表示モード

#End Region

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   クラス内関数定義(初期化系)
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
#Region "クラス内関数定義(初期化系)"

    ''' <summary>
    ''' SPREAD定型設定（共通スタイル定義）
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了, 0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        ' The result stays -255 unless every style below is added; any helper returning nonzero
        ' leaves the Try through Exit Try and skips the success assignment, so the caller sees
        ' failure along with whatever PO_ErrMsg holds after that helper, which receives it by
        ' reference.
        SpdMakeNamedStyle = -255
        Try
            PO_ErrMsg = ""

            ' Styles are registered on Spread under constant names and referred to later by those
            ' names; SetSpdInfo uses C_STYLENAME_TEXT as a field and blank-cell style and
            ' C_STYLENAME_INTEGER for RowNO.
            If SpdComm.AddNamedStyle_CheckBox(Spread, C_STYLENAME_CHK, PO_ErrMsg, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' The three text styles differ only in horizontal alignment (left, center, right); all
            ' pass 255 and center vertically.
            If SpdComm.AddNamedStyle_Text(Spread, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(Spread, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(Spread, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, "") <> 0 Then Exit Try

            ' A single date style, centered both ways and using the LongDate format.
            If SpdComm.AddNamedStyle_DateTime(Spread, C_STYLENAME_YMD, PO_ErrMsg, CellType.DateTimeFormat.LongDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' The amount style allows values from -99999999999 to 99999999999 with no decimal
            ' places; apart from that range, it differs from C_STYLENAME_INTEGER only in the
            ' Boolean passed just before PO_ErrMsg.
            If SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_INTEGER, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then Exit Try
            ' C_STYLENAME_INTEGER_HIDE_ZERO repeats the integer style's range and zero decimals,
            ' but passes False as the first Boolean after PO_ErrMsg and LeadingZero.No instead of
            ' LeadingZero.Yes.
            If SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, False, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.No) <> 0 Then Exit Try

            ' These three take their decimal places from FK01 globals, read at the moment this
            ' method runs; SUR and JUR are limited to plus or minus 9999999 and TANKA to plus or
            ' minus 999999999.
            If SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then Exit Try

            ' Reached only when every AddNamedStyle call above returned 0.
            SpdMakeNamedStyle = 0
        Catch ex As Exception
            ' GetFrame(0) of a StackTrace created here is this method's own frame, so the message
            ' is the exception text followed by the class name and the method name on separate
            ' lines; every Catch in this file builds its message the same way.
            Dim currentFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString & vbCrLf & currentFrame.GetMethod().Name
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' スプレッド項目情報の設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了, 0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        ' Fills m_SpdInfo in two passes: the visible fields from TypeCheck through Roots, then the
        ' hidden fields starting at RowNO, which go into columns to the right of the visible ones.
        SetSpdInfo = -255
        Try
            PO_ErrMsg = ""

            '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            '   一覧情報の設定
            '   ①共通項目（一覧内条件分岐しない項目）
            '　 ②一覧範囲（列）の設定
            '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            '①
            With m_SpdInfo
                .DanSuu = C_SPD_SINGLE_ONELINE
                .ColCnt_Dsp = 0
                .ColCnt_All = 0
                .FldCnt_Dsp = ColumnId.Roots + 1  '列数は画面上の項目数と一致している
                ' FldCnt_All counts up to RowNO, so Fld is indexed directly by ColumnId values;
                ' the layout relies on Roots being the last visible id and RowNO the highest id
                ' overall.
                .FldCnt_All = ColumnId.RowNO + 1
                ReDim .Fld(.FldCnt_All - 1)
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""
            End With

            '②
            Dim intColCntDsp, intRetuNum As Integer
            With m_SpdInfo
                ' Every visible field first gets the same defaults (displayed, IsSkip set, not
                ' editable on a new row), and the Select below adds only its column, row within
                ' the column, style and new-row value.
                For LP As Integer = ColumnId.TypeCheck To ColumnId.Roots

                    'デフォルト設定
                    With .Fld(LP)
                        .Initialize()
                        ' Nm is the enum member's name as text, so renaming a ColumnId member
                        ' changes the stored name.
                        .Nm = CType(LP, ColumnId).ToString
                        .IsDisp = True
                        .IsSkip = True
                        .CanEditAsNewRow = False
                    End With

                    '各列ごとに設定
                    Select Case CType(LP, ColumnId)
                        ' Each visible field's column index Retu equals its own ColumnId value and
                        ' Dan is 0, so fields appear left to right in enum order in the first
                        ' sub-row; all currently use the left-aligned text style and an empty
                        ' new-row value.
                        Case ColumnId.TypeCheck
                            With .Fld(LP)
                                .Retu = ColumnId.TypeCheck
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            End With
                        Case ColumnId.Denpy_NO
                            With .Fld(LP)
                                .Retu = ColumnId.Denpy_NO
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            End With
                        Case ColumnId.Uriage_No
                            With .Fld(LP)
                                .Retu = ColumnId.Uriage_No
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            End With
                        Case ColumnId.DATE_HEN1
                            With .Fld(LP)
                                .Retu = ColumnId.DATE_HEN1
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            End With
                        Case ColumnId.NO
                            With .Fld(LP)
                                .Retu = ColumnId.NO
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            End With
                        Case ColumnId.Hin_Cd
                            With .Fld(LP)
                                .Retu = ColumnId.Hin_Cd
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            End With
                        Case ColumnId.Hnnm
                            With .Fld(LP)
                                .Retu = ColumnId.Hnnm
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            End With
                        Case ColumnId.Irsu
                            With .Fld(LP)
                                .Retu = ColumnId.Irsu
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            End With
                        Case ColumnId.Unit_CD
                            With .Fld(LP)
                                .Retu = ColumnId.Unit_CD
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            End With
                        Case ColumnId.TANKA
                            With .Fld(LP)
                                .Retu = ColumnId.TANKA
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            End With
                        Case ColumnId.Roots
                            With .Fld(LP)
                                .Retu = ColumnId.Roots
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            End With
                        ' Reached only if an id between TypeCheck and Roots has no Case above,
                        ' such as a member added to ColumnId; the message is returned and the
                        ' result stays -255.
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf &
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select

                    '画面上に見えている範囲の列数を取得
                    If .Fld(LP).Retu + .Fld(LP).ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Fld(LP).Retu + .Fld(LP).ColSpan
                        m_SpdInfo.ColCnt_All = .Fld(LP).Retu + .Fld(LP).ColSpan
                    End If

                Next

                ' Hidden fields start at the first column past the visible area; intRetuNum begins
                ' at -1 so the first hidden field gets Dan 0 in that column, and each later one
                ' would reset Dan to 0 and move one column further right.
                intColCntDsp = m_SpdInfo.ColCnt_Dsp
                intRetuNum = -1
                ' The range contains only RowNO, so this loop runs once; with ColCnt_Dsp at 11,
                ' RowNO lands in column 11 with Dan 0.
                For LP As Integer = ColumnId.RowNO To ColumnId.RowNO
                    intRetuNum += 1
                    If intRetuNum > 0 Then
                        intRetuNum = 0
                        intColCntDsp += 1
                    End If

                    'デフォルト設定
                    With .Fld(LP)
                        .Initialize()
                        .Nm = CType(LP, ColumnId).ToString
                        .Retu = intColCntDsp
                        .Dan = intRetuNum
                        ' Hidden fields are marked not displayed, and SpdInitialize hides every
                        ' column from ColCnt_Dsp onward.
                        .IsDisp = False
                        .IsSkip = True
                        .CanEditAsNewRow = False
                    End With

                    '各項目ごとに設定
                    If LP = ColumnId.RowNO Then
                        With .Fld(LP)
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0
                        End With
                    Else
                        PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf &
                                    "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                        Exit Try
                    End If

                    '隠し項目も含めた場合の列数を取得
                    If .Fld(LP).Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Fld(LP).Retu + 1
                    End If
                Next
            End With

            SetSpdInfo = 0
        Catch ex As Exception
            Dim currentFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString & vbCrLf & currentFrame.GetMethod().Name
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' フォーム内のコントロールにショートカットのセット
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了, 0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        SetShortcutsAll = -255
        Dim listIgnore As New List(Of String)
        Try
            PO_ErrMsg = ""

            '設定対象外．Shift or Ctrl + F6-9に設定している検索画面を呼び出すのをグローバルにやる事とした

            listIgnore.Clear()

            ' The ignore list is passed as an empty array, so CtlDef.SetShortcuts receives no
            ' control names to skip.
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, listIgnore.ToArray, False)

            SetShortcutsAll = 0
        Catch ex As Exception
            Dim currentFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString & vbCrLf & currentFrame.GetMethod().Name
        End Try
        Exit Function
    End Function


#End Region

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   クラス内関数定義(単票系)
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
#Region "クラス内関数定義(単票系)"

    ''' <summary>
    ''' 伝票機能に依存した画面項目表示設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了, 0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        ' Looks up the product named by FK01.gstrSEIBI_HIN_CD, stores it in MDL_Main.g_SeibiHin,
        ' then writes FK01.gstrKIKAKU_TITLE into the grid's column header.
        DispSetting_By_DenpyoKinou = -255
        Try
            PO_ErrMsg = ""

            'AppSessionで取得した製品コードをもとに製品情報を取得
            If Not FK01.gstrSEIBI_HIN_CD = "" Then
                MDL_Main.g_SeibiHin.Initialize()
                FK02.gusrFK02_Hin.Initialize()

                Dim typSearchCond As FK02.gtypSearchCondHin = Nothing
                ' A nonzero result from FK02_Search_Hin ends the method with -255; on success the
                ' found record is read from FK02.gusrFK02_Hin rather than from a return value.
                If FK02.FK02_Search_Hin(FK01.gstrSEIBI_HIN_CD, False, typSearchCond, FK02.FK02Siyokbn.SiyoAll) <> 0 Then Exit Try

                MDL_Main.g_SeibiHin = FK02.gusrFK02_Hin
            End If
            ' Header row 0, column 4 receives the title whether or not a product code was set.
            spd1_Main.ColumnHeader.Cells(0, 4).Value = FK01.gstrKIKAKU_TITLE

            DispSetting_By_DenpyoKinou = 0
        Catch ex As Exception
            Dim currentFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString & vbCrLf & currentFrame.GetMethod().Name
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' ヘッダ情報パネルの表示でスペースが発生している場合に詰める
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了, 0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        ' Hides header sub-panels that have no visible child, then resizes HeaderGroup to fit the
        ' panels that remain visible.
        ShrinkHeaderPanel = -255
        Dim objCtl As New Control
        Dim objChildCtl As New Control
        Dim blnChildVisible As Boolean
        Dim maxbottom As Integer
        Try
            PO_ErrMsg = ""

            '情報項目がすべて非表示のパネルは非表示にする
            For Each objCtl In HeaderPanel.Controls
                ' Matching on the exact type name means only controls whose runtime class is named
                ' Panel are treated; derived panel classes and other containers keep their
                ' visibility and are left out of the height calculation.
                If objCtl.GetType.Name = "Panel" Then
                    blnChildVisible = False
                    ' Control.Visible reads False while any parent is hidden, so this check
                    ' reflects the children's own settings only when HeaderPanel and its ancestors
                    ' are shown at call time; a panel with no children at all is hidden.
                    For Each objChildCtl In objCtl.Controls
                        If objChildCtl.Visible Then
                            blnChildVisible = True
                            Exit For
                        End If
                    Next
                    ' Visibility is set in both directions, so a panel hidden by an earlier call
                    ' is shown again once one of its children becomes visible.
                    If Not blnChildVisible Then
                        objCtl.Visible = False
                    Else
                        objCtl.Visible = True
                    End If
                End If
            Next

            '枠の高さを調整
            maxbottom = 0
            ' Only visible panels are measured, so hidden panels do not keep the group tall.
            For Each objCtl In HeaderPanel.Controls
                If objCtl.GetType.Name = "Panel" AndAlso objCtl.Visible Then
                    With objCtl
                        ' maxbottom ends as the lowest bottom edge among visible panels; with
                        ' panels ending at 40 and 120 it is 120.
                        If .Top + .Height > maxbottom Then
                            maxbottom = .Top + .Height
                        End If
                    End With
                End If
            Next
            ' The group height is that bottom edge plus a fixed 37, so the example gives 157; with
            ' no visible panel the height is 37.
            Me.HeaderGroup.Height = maxbottom + 37

            ShrinkHeaderPanel = 0
        Catch ex As Exception
            Dim currentFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString & vbCrLf & currentFrame.GetMethod().Name
        End Try
        Exit Function
    End Function

#End Region

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   クラス内関数定義(スプレッド系)
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
#Region "クラス内関数定義(スプレッド系)"

    ''' <summary>
    ''' スプレッド初期設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了, 0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        ' Applies control-wide settings to Spread and sheet settings to spd1_Main, then sizes the
        ' sheet and hides columns from m_SpdInfo, so SetSpdInfo must have filled it first.
        SpdInitialize = -255
        Dim intLP As Integer        'Loop用

        Dim blnColDispInit() As Boolean
        Dim intColIdxFrom, intColIdxTo As Integer
        Try
            PO_ErrMsg = ""

            'シートタブは表示しない
            Spread.TabStripPolicy = TabStripPolicy.Never

            'グリッドのドッキングはフォームいっぱいとする
            Spread.Dock = DockStyle.Fill

            '選択セルに色を付ける
            SpdComm.SetFocusIndicator(Spread)

            'キーマップ変更（SPREADの標準機能を殺す）
            '　Ctrl + C
            SpdComm.ChangeInputmap(Spread)

            '複数セル行選択は無効
            Spread.SelectionBlockOptions = SelectionBlockOptions.None

            ' Settings from here on apply to the sheet spd1_Main, while those above apply to the
            ' Spread control as a whole.
            With spd1_Main
                '行列参照スタイル：R1C1形式参照を使用する
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                'データ範囲選択ポリシー：セル単位
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single

                'データ範囲選択動作：セル単位
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

                '処理モード：標準
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                'デフォルトの行設定：高さ20pixel
                .Rows.Default.Height = 20

                '行ヘッダーのサイズ変更バー不可
                .Rows(-1).Resizable = False

                '列ヘッダーのサイズ変更バー不可
                .ColumnHeader.Rows(-1).Resizable = False

                '列数設定
                .ColumnCount = m_SpdInfo.ColCnt_All
                ' Columns from ColCnt_Dsp through ColCnt_All - 1 hold hidden fields; with 11 and
                ' 12 that is column 11 alone, where RowNO sits.
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                '表示に使っていない列は非表示にする
                ReDim blnColDispInit(m_SpdInfo.ColCnt_Dsp - 1)

                For intLP = 0 To blnColDispInit.Length - 1
                    blnColDispInit(intLP) = False
                Next

                ' Only the visible-field ids are scanned; a field with IsDisp False leaves its
                ' columns unmarked, so they are hidden below.
                For intFld As Integer = ColumnId.TypeCheck To ColumnId.Roots
                    With m_SpdInfo.Fld(intFld)
                        If .IsDisp Then
                            intColIdxFrom = .Retu
                            intColIdxTo = .Retu + .ColSpan - 1
                            For intLP = intColIdxFrom To intColIdxTo
                                blnColDispInit(intLP) = True
                            Next
                        End If
                    End With
                Next

                ' Columns in the display range that no displayed field covers are hidden; no
                ' column is made visible here, so one hidden by an earlier call stays hidden.
                For intLP = 0 To blnColDispInit.Length - 1
                    If blnColDispInit(intLP) = False Then
                        spd1_Main.Columns(intLP).Visible = False
                    End If
                Next

            End With

            SpdInitialize = 0
        Catch ex As Exception
            Dim currentFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString & vbCrLf & currentFrame.GetMethod().Name
        End Try
        Exit Function
    End Function

#End Region

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   クラス内関数定義(画面共通系)
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
#Region "クラス内関数定義(画面共通系)"

    ''' <summary>
    ''' 画面のモード切替
    ''' </summary>
    ''' <param name="PI_Mode">表示モード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Errors from an unknown mode or from an exception are both gathered in strErrmsg and
        ' shown once in the Finally block.
        Dim strErrmsg As String = ""
        Try
            With Me
                ' Each case sets Enabled and Visible on the key group, header group, body group
                ' and history panel, plus the two maintenance labels, so their state depends only
                ' on the mode passed and not on the mode before it.
                Select Case PI_Mode
                    '================================================================================================================================================================================================================================
                    'データ無し
                    Case MyMode.InitErr
                        ' InitErr hides and disables all four groups and both labels and puts F6
                        ' out of use.
                        With .grpKey
                            .Enabled = False
                            .Visible = False
                        End With
                        With .HeaderGroup
                            .Enabled = False
                            .Visible = False
                        End With
                        With .BodyGroup
                            .Enabled = False
                            .Visible = False
                        End With
                        With .HistoryPanel
                            .Enabled = False
                            .Visible = False
                        End With
                        .MaintenancePageIdLabel.Visible = False
                        .MaintenanceComputerNameLabel.Visible = False

                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                        '================================================================================================================================================================================================================================
                        '検索キー入力
                    Case MyMode.KeyInp
                        ' KeyInp shows only the key group and re-enables the input controls inside
                        ' pnlKey, which the two display modes disable.
                        With .grpKey
                            .Enabled = True
                            .Visible = True
                        End With
                        SetChildCtrlEnabled(.pnlKey, True)
                        With .HeaderGroup
                            .Enabled = False
                            .Visible = False
                        End With
                        With .BodyGroup
                            .Enabled = False
                            .Visible = False
                        End With
                        With .HistoryPanel
                            .Enabled = False
                            .Visible = False
                        End With
                        .MaintenancePageIdLabel.Visible = False
                        .MaintenanceComputerNameLabel.Visible = False

                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                        '================================================================================================================================================================================================================================
                        '履歴表示
                    Case MyMode.RirekiDsp
                        ' RirekiDsp shows every group and both labels, locks the key inputs, and
                        ' is the only mode that puts F6 into use.
                        With .grpKey
                            .Enabled = True
                            .Visible = True
                        End With
                        SetChildCtrlEnabled(.pnlKey, False)
                        With .HeaderGroup
                            .Enabled = True
                            .Visible = True
                        End With
                        With .BodyGroup
                            .Enabled = True
                            .Visible = True
                        End With
                        With .HistoryPanel
                            .Enabled = True
                            .Visible = True
                        End With
                        .MaintenancePageIdLabel.Visible = True
                        .MaintenanceComputerNameLabel.Visible = True

                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)

                        '================================================================================================================================================================================================================================
                        '部分入力
                    Case MyMode.QuickDsp
                        ' QuickDsp matches RirekiDsp except that the history panel is hidden and
                        ' F6 stays out of use.
                        With .grpKey
                            .Enabled = True
                            .Visible = True
                        End With
                        SetChildCtrlEnabled(.pnlKey, False)
                        With .HeaderGroup
                            .Enabled = True
                            .Visible = True
                        End With
                        With .BodyGroup
                            .Enabled = True
                            .Visible = True
                        End With
                        With .HistoryPanel
                            .Enabled = False
                            .Visible = False
                        End With
                        .MaintenancePageIdLabel.Visible = True
                        .MaintenanceComputerNameLabel.Visible = True

                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                        '================================================================================================================================================================================================================================
                    Case Else
                        ' An unknown mode changes no control and is reported together with its
                        ' numeric value.
                        strErrmsg = "入力パラメータが不正です。" & vbCrLf &
                                    "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

                End Select
            End With

            '変更できた場合に更新
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim currentFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString & vbCrLf & currentFrame.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 入力コントロールのロック/解除を一括で設定する
    ''' </summary>
    ''' <param name="PI_Container">コントロールコンテナ（PnlやGrpなど）</param>
    ''' <param name="PI_ChildEnabled">child enabled status</param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        ' Walks the container's direct children: only the listed input control types and plain
        ' Buttons are switched, and Panel or GroupBox children are entered recursively, so labels
        ' and unlisted types keep their state; the container's own Enabled is not touched.
        For Each objCtl As Control In PI_Container.Controls
            ' TypeName gives the exact runtime class name, so a class derived from one of these
            ' types is not matched.
            Select Case TypeName(objCtl)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    objCtl.Enabled = PI_ChildEnabled

                Case "Panel", "GroupBox"
                    If objCtl.HasChildren Then
                        SetChildCtrlEnabled(objCtl, PI_ChildEnabled)
                    End If

                Case Else
                    'DO NOTHING
            End Select
        Next
    End Sub

    ''' <summary>
    ''' 汎用テキストコントロールのAllowDropプロパティを設定する
    ''' </summary>
    ''' <param name="PI_Container">コントロールコンテナ（PnlやGrpなど）</param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        ' Accepts several containers at once; nested Panel or GroupBox controls are handled by a
        ' recursive call that passes that single control as the array.
        Dim intMax_cnt As Integer = PI_Container.Length - 1

        For intLP As Integer = 0 To intMax_cnt
            For Each objCtl As Control In PI_Container(intLP).Controls
                ' Select Case True with TypeOf tests also matches derived types, unlike the name
                ' match in SetChildCtrlEnabled.
                Select Case True
                    Case TypeOf objCtl Is Ctl_GcColorText
                        ' AllowDrop is turned on only for text controls whose first side button is
                        ' shown; controls without side buttons, or with it set to NotShown, are
                        ' left as they are, and nothing here sets it back to False.
                        If CType(objCtl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso CType(objCtl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                            CType(objCtl, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If

                    Case TypeOf objCtl Is Panel, TypeOf objCtl Is GroupBox
                        If objCtl.HasChildren Then
                            InitChildCtrlAllowDrop(objCtl)
                        End If

                    Case Else
                        'DO NOTHING
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' スプレッドのセル上にエディタを表示するサブルーティン
    ''' </summary>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, Optional ByVal PI_EditorFocus As Boolean = True, Optional ByVal PI_AutoSansyo As Boolean = False)
        ' Moves the Spread's active cell to the given position and lays the editor chosen by
        ' SetEditor over it.
        Dim strErrmsg As String = ""
        Try
            ' Row and column are stored before SetEditor runs, and m_curEditor is cleared so that
            ' only an editor assigned during this call passes the Nothing check below.
            m_curCol = PI_Col
            m_curRow = PI_Row
            m_curEditor = Nothing

            ' ShowSetumei is called only when the editor is to take focus.
            If PI_EditorFocus Then
                Me.ShowSetumei("", PI_Row, PI_Col)
            End If

            'アクティブなセルにする
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                ' Reached only with a non-negative row and column; the cell becomes active and is
                ' scrolled into view by the nearest edge, while negative values skip this but
                ' still reach SetEditor.
                With Spread
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With
            End If

            'スプレッドのセル上でキー入力を行った場合は入力モードでスプレッドを表示する
            SetEditor()

            'コントロールをスプレッド上に表示
            If m_curEditor Is Nothing Then Exit Try
            ' Reached only when SetEditor assigned an editor; ResizeEditor runs before Show, and
            ' BringToFront then keeps the editor above the Spread.
            ResizeEditor()
            m_curEditor.Show()
            m_curEditor.BringToFront()

            ' With PI_EditorFocus False the editor is still shown, but focus stays where it was.
            If PI_EditorFocus Then
                m_curEditor.Focus()
            End If

        Catch ex As Exception
            Dim currentFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString & vbCrLf & currentFrame.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
