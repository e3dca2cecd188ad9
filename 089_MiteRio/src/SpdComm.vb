' Shared helpers for spread grid controls: fixed row colours, key remapping that switches off
' built-in Tab, F2–F4 and Esc handling (plus the arrow keys for hierarchical views), builders that
' register named cell styles, and typed getters and setters for cell values. Each cell's
' editability and skip behaviour is kept as a two-bit integer in its Tag. The SetCellState family
' writes that integer and paints the back colour, the GetCellState family decodes it, and
' SubSearchNextCell uses the decoding to find the next editable, non-skippable cell. Dates pass
' through GetCellValue_Date and SetCellValue_Date as eight-digit yyyyMMdd strings, while the cell
' itself holds yyyy/MM/dd. The style builders report failure through a return code and an
' error-message out parameter instead of throwing.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
''' <summary>
''' Every member of a Module is shared, and none keeps per-grid state. Each helper acts only on the
''' spread, view, sheet or cell passed to it. The exceptions are the two row colour fields below and
''' the unfucusBackColor and lockedBackColor values that the state setters paint with.
''' </summary>
Public Module SpdComm

#Region "行の背景色"
    ''' <summary>
    ''' These fields are public and writable, so any code may read them for row painting or replace
    ''' them. Being module fields, a replacement is seen by every later reader in the program.
    ''' </summary>
    Public spdDeathRowBackColor As Color = Color.LightGray '死亡個体行
    Public spdLossRowBackColor As Color = Color.FromArgb(152, 200, 225) '抹消個体行
#End Region

    ''' <summary>
    '''フォーカスインディケータを変更
    ''' </summary>
    ''' <param name="PI_Spd">対象スプレッド</param>
    ''' <remarks></remarks>
    Public Sub SetFocusIndicator(ByRef PI_Spd As FpSpread)

        ' Replaces the control's current focus renderer with a solid blue frame one pixel wide.
        ' Only spreads passed to this call change.
        PI_Spd.FocusRenderer = New SolidFocusIndicatorRenderer(Color.Blue, 1)

    End Sub

    ''' <summary>
    ''' スプレッドの入力マップを変更する
    ''' </summary>
    ''' <param name="PI_Spd">対象スプレッド</param>
    ''' <remarks></remarks>
    Public Sub ChangeInputmap(ByRef PI_Spd As FpSpread, ParamArray PI_KilledKeys() As System.Windows.Forms.Keys)

#Region "入力マップの変更"

        '設定と同時に入力マップの設定呼出し,引数・スプレッドsubから受取り
        If IsNothing(PI_Spd) = True Then Exit Sub

#Region "編集セル選択時の動作を設定"
        ' デフォルトの場合、スプレッドでシートを指定すると、編集セル選択時の動作を設定できる。
        Dim im As FarPoint.Win.Spread.InputMap = PI_Spd.GetInputMap(InputMapMode.WhenAncestorOfFocused)
        ' [Tab]キー押下時の動作
        im.Put(New Keystroke(Keys.Tab, Keys.None), SpreadActions.None)
        ' [Shift]+[Tab]キー押下時の動作
        im.Put(New Keystroke(Keys.Tab, Keys.Shift), SpreadActions.None)
        ' [F2]キー押下時の動作
        im.Put(New Keystroke(Keys.F2, Keys.None), SpreadActions.None)
        ' [F3]キー押下時の動作
        im.Put(New Keystroke(Keys.F3, Keys.None), SpreadActions.None)
        ' [F4]キー押下時の動作
        im.Put(New Keystroke(Keys.F4, Keys.None), SpreadActions.None)
        ' [Esc]キー押下時の動作
        im.Put(New Keystroke(Keys.Escape, Keys.None), SpreadActions.None)

        ' Each extra key from the ParamArray is disabled only in its unmodified form, because the
        ' Keystroke pairs it with Keys.None. Shift or Ctrl combinations of that key keep their
        ' default behaviour. The guard covers an explicit Nothing passed in place of the array as
        ' well as a call with no extra keys.
        If PI_KilledKeys IsNot Nothing _
            AndAlso PI_KilledKeys.Length > 0 Then
            Dim ii As Integer
            For ii = 0 To PI_KilledKeys.Length - 1
                im.Put(New Keystroke(PI_KilledKeys(ii), Keys.None), SpreadActions.None)
            Next ii
        End If

#End Region

#Region "非編集セル選択時の動作を設定"
        ' デフォルトの場合、スプレッドでシートを指定すると、非編集セル選択時の動作を設定できる。
        im = PI_Spd.GetInputMap(InputMapMode.WhenFocused)
        ' [Tab]キー押下時の動作
        im.Put(New Keystroke(Keys.Tab, Keys.None), SpreadActions.None)
        ' [Shift]+[Tab]キー押下時の動作
        im.Put(New Keystroke(Keys.Tab, Keys.Shift), SpreadActions.None)
        ' [F2]キー押下時の動作
        im.Put(New Keystroke(Keys.F2, Keys.None), SpreadActions.None)
        ' [F3]キー押下時の動作
        im.Put(New Keystroke(Keys.F3, Keys.None), SpreadActions.None)
        ' [F4]キー押下時の動作
        im.Put(New Keystroke(Keys.F4, Keys.None), SpreadActions.None)
        ' [Esc]キー押下時の動作
        im.Put(New Keystroke(Keys.Escape, Keys.None), SpreadActions.None)

        ' The same extra keys are applied again, this time to the WhenFocused map. They are then
        ' inert both while a child of the spread such as the cell editor holds focus and while the
        ' grid itself does. Without either loop, the key would stay active in one of the two
        ' states.
        If PI_KilledKeys IsNot Nothing _
            AndAlso PI_KilledKeys.Length > 0 Then
            Dim ii As Integer
            For ii = 0 To PI_KilledKeys.Length - 1
                im.Put(New Keystroke(PI_KilledKeys(ii), Keys.None), SpreadActions.None)
            Next ii
        End If
#End Region

#End Region

    End Sub

    ''' <summary>
    '''フォーカスインディケータを変更
    ''' </summary>
    ''' <param name="PI_SpdView">対象スプレッド子枠</param>
    ''' <remarks></remarks>
    Public Sub SetFocusIndicator(ByRef PI_SpdView As SpreadView)

        ' Same solid blue one-pixel renderer as the FpSpread overload, applied to a single
        ' SpreadView. In a hierarchical grid, each child view has to be passed in separately.
        PI_SpdView.FocusRenderer = New SolidFocusIndicatorRenderer(Color.Blue, 1)

    End Sub

    ''' <summary>
    ''' スプレッドの入力マップを変更する
    ''' </summary>
    ''' <param name="PI_SpdView">対象スプレッド子枠</param>
    ''' <param name="PI_Operationmode">スプレッド動作モード</param>
    ''' <remarks></remarks>
    Public Sub ChangeInputmap_Child(ByRef PI_SpdView As SpreadView, ByVal PI_Operationmode As OperationMode)

#Region "入力マップの変更"

        '設定と同時に入力マップの設定呼出し,引数・スプレッドsubから受取り
        If IsNothing(PI_SpdView) = True Then Exit Sub

#Region "編集セル選択時の動作を設定"
        ' デフォルトの場合、スプレッドでシートを指定すると、編集セル選択時の動作を設定できる。
        Dim im As FarPoint.Win.Spread.InputMap = PI_SpdView.GetInputMap(InputMapMode.WhenAncestorOfFocused, PI_Operationmode)
        ' [Tab]キー押下時の動作
        im.Put(New Keystroke(Keys.Tab, Keys.None), SpreadActions.None)
        ' [Shift]+[Tab]キー押下時の動作
        im.Put(New Keystroke(Keys.Tab, Keys.Shift), SpreadActions.None)
        ' [F2]キー押下時の動作
        im.Put(New Keystroke(Keys.F2, Keys.None), SpreadActions.None)
        ' [F3]キー押下時の動作
        im.Put(New Keystroke(Keys.F3, Keys.None), SpreadActions.None)
        ' [F4]キー押下時の動作
        im.Put(New Keystroke(Keys.F4, Keys.None), SpreadActions.None)
        ' [Esc]キー押下時の動作
        im.Put(New Keystroke(Keys.Escape, Keys.None), SpreadActions.None)
        ' [↑]キー押下時の動作
        im.Put(New Keystroke(Keys.Up, Keys.None), SpreadActions.None)
        ' [↓]キー押下時の動作
        im.Put(New Keystroke(Keys.Down, Keys.None), SpreadActions.None)


#End Region

#Region "非編集セル選択時の動作を設定"
        ' デフォルトの場合、スプレッドでシートを指定すると、非編集セル選択時の動作を設定できる。
        im = PI_SpdView.GetInputMap(InputMapMode.WhenFocused, PI_Operationmode)
        ' [Tab]キー押下時の動作
        im.Put(New Keystroke(Keys.Tab, Keys.None), SpreadActions.None)
        ' [ Shift]+[Tab]キー押下時の動作
        im.Put(New Keystroke(Keys.Tab, Keys.Shift), SpreadActions.None)
        ' [F2]キー押下時の動作
        im.Put(New Keystroke(Keys.F2, Keys.None), SpreadActions.None)
        ' [F3]キー押下時の動作
        im.Put(New Keystroke(Keys.F3, Keys.None), SpreadActions.None)
        ' [F4]キー押下時の動作
        im.Put(New Keystroke(Keys.F4, Keys.None), SpreadActions.None)
        ' [Esc]キー押下時の動作
        im.Put(New Keystroke(Keys.Escape, Keys.None), SpreadActions.None)
        ' [↑]キー押下時の動作
        im.Put(New Keystroke(Keys.Up, Keys.None), SpreadActions.None)
        ' [↓]キー押下時の動作
        im.Put(New Keystroke(Keys.Down, Keys.None), SpreadActions.None)
#End Region

#End Region

    End Sub

    ''' <summary>
    ''' スプレッドの入力マップを変更する
    ''' </summary>
    ''' <param name="PI_Spd">対象スプレッド</param>
    ''' <param name="PI_Operationmode">スプレッド動作モード</param>
    ''' <remarks></remarks>
    Public Sub ChangeInputmap_Parent(ByRef PI_Spd As FpSpread, ByVal PI_Operationmode As OperationMode)

#Region "入力マップの変更"

        '設定と同時に入力マップの設定呼出し,引数・スプレッドsubから受取り
        If IsNothing(PI_Spd) = True Then Exit Sub

#Region "編集セル選択時の動作を設定"
        ' デフォルトの場合、スプレッドでシートを指定すると、編集セル選択時の動作を設定できる。
        Dim im As FarPoint.Win.Spread.InputMap = PI_Spd.GetInputMap(InputMapMode.WhenAncestorOfFocused, PI_Operationmode)
        ' [Tab]キー押下時の動作
        im.Put(New Keystroke(Keys.Tab, Keys.None), SpreadActions.None)
        ' [Shift]+[Tab]キー押下時の動作
        im.Put(New Keystroke(Keys.Tab, Keys.Shift), SpreadActions.None)
        ' [F2]キー押下時の動作
        im.Put(New Keystroke(Keys.F2, Keys.None), SpreadActions.None)
        ' [F3]キー押下時の動作
        im.Put(New Keystroke(Keys.F3, Keys.None), SpreadActions.None)
        ' [F4]キー押下時の動作
        im.Put(New Keystroke(Keys.F4, Keys.None), SpreadActions.None)
        ' [Esc]キー押下時の動作
        im.Put(New Keystroke(Keys.Escape, Keys.None), SpreadActions.None)
        ' [↑]キー押下時の動作
        im.Put(New Keystroke(Keys.Up, Keys.None), SpreadActions.None)
        ' [↓]キー押下時の動作
        im.Put(New Keystroke(Keys.Down, Keys.None), SpreadActions.None)

#End Region

#Region "非編集セル選択時の動作を設定"
        ' デフォルトの場合、スプレッドでシートを指定すると、非編集セル選択時の動作を設定できる。
        im = PI_Spd.GetInputMap(InputMapMode.WhenFocused, PI_Operationmode)

        ' [Tab]キー押下時の動作
        im.Put(New Keystroke(Keys.Tab, Keys.None), SpreadActions.None)
        ' [ Shift]+[Tab]キー押下時の動作
        im.Put(New Keystroke(Keys.Tab, Keys.Shift), SpreadActions.None)
        ' [F2]キー押下時の動作
        im.Put(New Keystroke(Keys.F2, Keys.None), SpreadActions.None)
        ' [F3]キー押下時の動作
        im.Put(New Keystroke(Keys.F3, Keys.None), SpreadActions.None)
        ' [F4]キー押下時の動作
        im.Put(New Keystroke(Keys.F4, Keys.None), SpreadActions.None)
        ' [Esc]キー押下時の動作
        im.Put(New Keystroke(Keys.Escape, Keys.None), SpreadActions.None)
        ' [↑]キー押下時の動作
        im.Put(New Keystroke(Keys.Up, Keys.None), SpreadActions.None)
        ' [↓]キー押下時の動作
        im.Put(New Keystroke(Keys.Down, Keys.None), SpreadActions.None)
#End Region


#End Region

    End Sub

#Region "Cell属性追加"

    ''' <summary>
    ''' スプレッドにセルタイプチェックボックスの共通スタイルを追加
    ''' </summary>
    ''' <param name="P_Spd">対象スプレッド</param>
    ''' <param name="PI_StyleName">共通スタイル名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_Locked">Locked</param>
    ''' <param name="PI_HAlign">水平位置</param>
    ''' <param name="PI_VAlign">垂直位置</param>
    ''' <returns>0:正常　-255:例外エラー</returns>
    ''' <remarks></remarks>
    Public Function AddNamedStyle_CheckBox( _
         ByRef P_Spd As FpSpread _
        , ByVal PI_StyleName As String _
        , ByRef PO_ErrMsg As String _
        , Optional ByVal PI_Locked As Boolean = False _
        , Optional ByVal PI_HAlign As FarPoint.Win.Spread.CellHorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center _
        , Optional ByVal PI_VAlign As FarPoint.Win.Spread.CellVerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center) As Integer

        ' RtnCd starts at the error code -255 and becomes 0 only after NamedStyles.Add returns. An
        ' exception at any step before that, including the Add itself, leaves the caller with -255
        ' and a filled PO_ErrMsg instead of an exception.
        Dim RtnCd As Integer = -255
        Try

            Dim typeCheckBox As FarPoint.Win.Spread.CellType.CheckBoxCellType
            Dim namedStyleTyp As FarPoint.Win.Spread.NamedStyle

            ' The message is cleared before any work, so a successful call hands back an empty
            ' string. Callers can test either the return code or PO_ErrMsg.
            PO_ErrMsg = ""

            ' A fresh cell type instance is created on every call, so two styles built here never
            ' share one cell type object.
            typeCheckBox = New FarPoint.Win.Spread.CellType.CheckBoxCellType
            With typeCheckBox
                ' ThreeState False limits the box to checked and unchecked. That matches
                ' SetCellValue_Boolean and GetCellValue_Boolean, which exchange a plain Boolean.
                .ThreeState = False
            End With

            ' The style is filled in completely before it is added, so the spread only receives it
            ' once every property has been set.
            namedStyleTyp = New FarPoint.Win.Spread.NamedStyle(PI_StyleName)
            With namedStyleTyp
                .CellType = typeCheckBox
                .HorizontalAlignment = PI_HAlign
                .Locked = PI_Locked
                .VerticalAlignment = PI_VAlign
                .VisualStyles = FarPoint.Win.VisualStyles.On
            End With

            ' Registering under PI_StyleName lets cells or columns pick up this combination of
            ' cell type, alignment and lock state by name later.
            P_Spd.NamedStyles.Add(namedStyleTyp)

            RtnCd = 0

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the method that creates it, which here is this
            ' function. The message is therefore the exception text, a blank line, the declaring
            ' type's name, and this function's name.
            Dim stk As New StackTrace
            Dim fram As StackFrame = stk.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & fram.GetMethod().ReflectedType.ToString & vbNewLine & fram.GetMethod().Name
        Finally
            '★終了処理

        End Try

        Return RtnCd

    End Function

    ''' <summary>
    ''' スプレッドにセルタイプテキストの共通スタイルを追加
    ''' </summary>
    ''' <param name="P_Spd">対象スプレッド</param>
    ''' <param name="PI_StyleName">共通スタイル名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_MaxLength">MaxLength</param>
    ''' <param name="PI_Locked">Locked</param>
    ''' <param name="PI_HAlign">水平位置</param>
    ''' <param name="PI_VAlign">垂直位置</param>
    ''' <param name="PI_BackGroundImageFullPath">背景イメージ画像ファイのフルパス</param>
    ''' <returns>0:正常　-255:例外エラー</returns>
    ''' <remarks></remarks>
    Public Function AddNamedStyle_Text( _
                ByRef P_Spd As FpSpread _
                , ByVal PI_StyleName As String _
                , ByRef PO_ErrMsg As String _
                , Optional ByVal PI_MaxLength As Integer = 255 _
                , Optional ByVal PI_Locked As Boolean = True _
                , Optional ByVal PI_HAlign As FarPoint.Win.Spread.CellHorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left _
                , Optional ByVal PI_VAlign As FarPoint.Win.Spread.CellVerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center _
                , Optional ByVal PI_BackGroundImageFullPath As String = "") As Integer

        ' Same return-code pattern as AddNamedStyle_CheckBox. The result is -255 unless every step
        ' succeeds, including loading the optional background image.
        Dim RtnCd As Integer = -255
        Try

            Dim namedStyleTyp As FarPoint.Win.Spread.NamedStyle
            Dim typImage As FarPoint.Win.Spread.CellType.TextCellType

            PO_ErrMsg = ""

            ' With the default arguments this gives a locked, left-aligned, single-line text cell;
            ' callers change those through the optional parameters.
            typImage = New FarPoint.Win.Spread.CellType.TextCellType
            With typImage
                .AcceptsArrowKeys = FarPoint.Win.SuperEdit.AcceptsArrowKeys.Both
                .CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
                .CharacterSet = CharacterSet.AllIME
                .DropDownButton = False
                ' MaxLength is passed through unchanged. When the caller omits it, the default of
                ' 255 characters applies.
                .MaxLength = PI_MaxLength
                .Multiline = False
                ' Trim makes a path of only spaces count as blank, so no image is loaded for it. A
                ' non-blank path is read at once by Image.FromFile, which throws if the file is
                ' missing or is not an image. Control then jumps to the Catch, the function
                ' returns -255, and the style is not added.
                If PI_BackGroundImageFullPath.Trim() <> "" Then
                    ' RenderStyle.Stretch scales the picture to the cell's size rather than tiling
                    ' it.
                    .BackgroundImage = New FarPoint.Win.Picture(Image.FromFile(PI_BackGroundImageFullPath, True), FarPoint.Win.RenderStyle.Stretch)
                End If

            End With


            ' The text cell type is attached only here, after all its own properties, including
            ' the optional image, have been set.
            namedStyleTyp = New FarPoint.Win.Spread.NamedStyle(PI_StyleName)
            With namedStyleTyp
                .CellType = typImage
                .HorizontalAlignment = PI_HAlign
                .Locked = PI_Locked
                .VerticalAlignment = PI_VAlign
            End With

            P_Spd.NamedStyles.Add(namedStyleTyp)

            RtnCd = 0

        Catch ex As Exception
            Dim stk As New StackTrace
            Dim fram As StackFrame = stk.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & fram.GetMethod().ReflectedType.ToString & vbNewLine & fram.GetMethod().Name
        Finally
            '★終了処理

        End Try

        Return RtnCd

    End Function

    ''' <summary>
    ''' スプレッドにセルタイプ日付の共通スタイルを追加
    ''' </summary>
    ''' <param name="P_Spd">対象スプレッド</param>
    ''' <param name="PI_StyleName">共通スタイル名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_DateTimeFormat">DateTimeFormat</param>
    ''' <param name="PI_Locked">Locked</param>
    ''' <param name="PI_HAlign">水平位置</param>
    ''' <param name="PI_VAlign">垂直位置</param>
    ''' <returns>0:正常　-255:例外エラー</returns>
    ''' <remarks></remarks>
    Public Function AddNamedStyle_DateTime( _
                         ByRef P_Spd As FpSpread _
                        , ByVal PI_StyleName As String _
                        , ByRef PO_ErrMsg As String _
                        , Optional ByVal PI_DateTimeFormat As FarPoint.Win.Spread.CellType.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDate _
                        , Optional ByVal PI_Locked As Boolean = True _
                        , Optional ByVal PI_HAlign As FarPoint.Win.Spread.CellHorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center _
                        , Optional ByVal PI_VAlign As FarPoint.Win.Spread.CellVerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center) As Integer

        ' Same return-code pattern as the other builders: -255 with a message on any exception, 0
        ' once the style has been added.
        Dim RtnCd As Integer = -255
        Try

            Dim namedStyleTyp As FarPoint.Win.Spread.NamedStyle
            Dim typDateTime As FarPoint.Win.Spread.CellType.DateTimeCellType

            PO_ErrMsg = ""

            ' The date type is configured for typing only. Both its drop-down button and its spin
            ' button are turned off.
            typDateTime = New FarPoint.Win.Spread.CellType.DateTimeCellType
            With typDateTime
                .AcceptsArrowKeys = FarPoint.Win.SuperEdit.AcceptsArrowKeys.Both
                .DateDefault = Nothing
                ' The entry and display pattern is always the ten-character yyyy/MM/dd layout.
                ' SetCellValue_Date writes values in this layout, and GetCellValue_Date parses it
                ' by fixed character positions in its ten-character branch.
                .DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
                .DropDownButton = False
                ' EditorValue String keeps the cell's value as text rather than a DateTime object.
                ' The string-length checks in GetCellValue_Date work on that text form.
                .EditorValue = FarPoint.Win.Spread.CellType.DateTimeEditorValue.String
                .SpinButton = False
                .TimeDefault = Nothing
                .UserDefinedFormat = "yyyy/MM/dd"
            End With

            namedStyleTyp = New FarPoint.Win.Spread.NamedStyle(PI_StyleName)
            With namedStyleTyp
                .CellType = typDateTime
                .HorizontalAlignment = PI_HAlign
                .Locked = PI_Locked
                .VerticalAlignment = PI_VAlign
            End With

            P_Spd.NamedStyles.Add(namedStyleTyp)


            RtnCd = 0

        Catch ex As Exception
            Dim stk As New StackTrace
            Dim fram As StackFrame = stk.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & fram.GetMethod().ReflectedType.ToString & vbNewLine & fram.GetMethod().Name
        Finally
            '★終了処理
        End Try

        Return RtnCd

    End Function

    ''' <summary>
    ''' スプレッドにセルタイプCurrencyの共通スタイルを追加
    ''' </summary>
    ''' <param name="P_Spd">対象スプレッド</param>
    ''' <param name="PI_StyleName">共通スタイル名</param>
    ''' <param name="PI_DecimalPlaces">小数点位置</param>
    ''' <param name="PI_MinimumValue">最小値</param>
    ''' <param name="PI_MaximumValue">最大値</param>
    ''' <param name="PI_ShowSeparator">3桁区切り表示有無</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_FixedPoint">小数点固定有無</param>
    ''' <param name="PI_NegativeRed">負の数を赤色表示有無</param>
    ''' <param name="PI_Locked">Locked</param>
    ''' <param name="PI_HAlign">水平位置</param>
    ''' <param name="PI_VAlign">垂直位置</param>
    ''' <param name="PI_LeadingZero">先頭ゼロ追加有無</param>
    ''' <returns>0:正常　-255:例外エラー</returns>
    ''' <remarks></remarks>
    Public Function AddNamedStyle_Currency( _
                     ByRef P_Spd As FpSpread _
                    , ByVal PI_StyleName As String _
                    , ByVal PI_DecimalPlaces As Integer _
                    , ByVal PI_MinimumValue As Double _
                    , ByVal PI_MaximumValue As Double _
                    , ByVal PI_ShowSeparator As Boolean _
                    , ByRef PO_ErrMsg As String _
                    , Optional ByVal PI_FixedPoint As Boolean = True _
                    , Optional ByVal PI_NegativeRed As Boolean = True _
                    , Optional ByVal PI_Locked As Boolean = True _
                    , Optional ByVal PI_HAlign As FarPoint.Win.Spread.CellHorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right _
                    , Optional ByVal PI_VAlign As FarPoint.Win.Spread.CellVerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center _
                    , Optional ByVal PI_LeadingZero As FarPoint.Win.Spread.CellType.LeadingZero = FarPoint.Win.Spread.CellType.LeadingZero.No) As Integer

        ' Same return-code pattern as the other builders: the result becomes 0 only after the
        ' style has been added.
        Dim RtnCd As Integer = -255
        Try

            Dim namedStyleTyp As FarPoint.Win.Spread.NamedStyle
            Dim typCurrency As FarPoint.Win.Spread.CellType.CurrencyCellType

            PO_ErrMsg = ""

            ' DecimalPlaces, FixedPoint, LeadingZero, NegativeRed and the minimum and maximum
            ' bounds all come straight from the caller; only separators, symbol and buttons are
            ' fixed here.
            typCurrency = New FarPoint.Win.Spread.CellType.CurrencyCellType
            With typCurrency
                .AcceptsArrowKeys = FarPoint.Win.SuperEdit.AcceptsArrowKeys.Both
                .DecimalPlaces = PI_DecimalPlaces
                ' The decimal mark is pinned to "." rather than taken from the machine's regional
                ' settings.
                .DecimalSeparator = "."
                .DropDownButton = False
                .FixedPoint = PI_FixedPoint
                .LeadingZero = PI_LeadingZero
                .MaximumValue = PI_MaximumValue
                .MinimumValue = PI_MinimumValue
                .NegativeRed = PI_NegativeRed
                ' With no currency symbol, the cell shows a plain formatted number.
                .ShowCurrencySymbol = False
                .ShowSeparator = PI_ShowSeparator
                ' The separator string follows the flag. With ShowSeparator True, 1234567 is
                ' grouped as 1,234,567. With it False, the separator string is emptied as well as
                ' hidden.
                If PI_ShowSeparator = True Then
                    .Separator = ","
                Else
                    .Separator = ""
                End If
                .SpinButton = False

            End With

            ' The named style wraps the currency type with the caller's alignment and lock state.
            ' Numbers default to right alignment and locked.
            namedStyleTyp = New FarPoint.Win.Spread.NamedStyle(PI_StyleName)
            With namedStyleTyp
                .CellType = typCurrency
                .HorizontalAlignment = PI_HAlign
                .Locked = PI_Locked
                .VerticalAlignment = PI_VAlign
            End With

            P_Spd.NamedStyles.Add(namedStyleTyp)

            RtnCd = 0

        Catch ex As Exception
            Dim stk As New StackTrace
            Dim fram As StackFrame = stk.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & fram.GetMethod().ReflectedType.ToString & vbNewLine & fram.GetMethod().Name
        Finally
            '★終了処理

        End Try

        Return RtnCd

    End Function

    ''' <summary>
    ''' スプレッドにセルタイプボタンの共通スタイルを追加
    ''' </summary>
    ''' <param name="P_Spd">対象スプレッド</param>
    ''' <param name="PI_StyleName">共通スタイル名</param>
    ''' <param name="PI_HyojiText">ボタン表示名称</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_Locked">Locked</param>
    ''' <param name="PI_HAlign">水平位置</param>
    ''' <param name="PI_VAlign">垂直位置</param>
    ''' <returns>0:正常　-255:例外エラー</returns>
    ''' <remarks></remarks>
    Public Function AddNamedStyle_Button( _
                    ByRef P_Spd As FpSpread _
                    , ByVal PI_StyleName As String _
                    , ByVal PI_HyojiText As String _
                    , ByRef PO_ErrMsg As String _
                    , Optional ByVal PI_Locked As Boolean = False _
                    , Optional ByVal PI_HAlign As FarPoint.Win.Spread.CellHorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center _
                    , Optional ByVal PI_VAlign As FarPoint.Win.Spread.CellVerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center) As Integer

        ' Same return-code pattern as the other builders, so a failure never escapes as an
        ' exception.
        Dim RtnCd As Integer = -255
        Try

            Dim namedStyleTyp As FarPoint.Win.Spread.NamedStyle
            Dim typButton As FarPoint.Win.Spread.CellType.ButtonCellType

            PO_ErrMsg = ""

            ' Here the NamedStyle is created before the button type is configured. The order has
            ' no effect, because the cell type is attached only in the second With block.
            typButton = New FarPoint.Win.Spread.CellType.ButtonCellType
            namedStyleTyp = New FarPoint.Win.Spread.NamedStyle(PI_StyleName)

            With typButton
                .Text = PI_HyojiText
                ' The button face is RGB 51, 153, 153 with white text. The nested CType calls only
                ' pass each component through Byte back to Integer.
                .ButtonColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
                .TextColor = System.Drawing.Color.White
                .UseVisualStyleBackColor = True
            End With

            ' Unlike the text, date and currency builders, this one defaults to unlocked, like the
            ' check box, so the button can be clicked.
            With namedStyleTyp
                .CellType = typButton
                .HorizontalAlignment = PI_HAlign
                .Locked = PI_Locked
                .VerticalAlignment = PI_VAlign
                .VisualStyles = FarPoint.Win.VisualStyles.On
            End With

            P_Spd.NamedStyles.Add(namedStyleTyp)

            RtnCd = 0

        Catch ex As Exception
            Dim stk As New StackTrace
            Dim fram As StackFrame = stk.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & fram.GetMethod().ReflectedType.ToString & vbNewLine & fram.GetMethod().Name
        Finally
            '★終了処理

        End Try

        Return RtnCd

    End Function

#End Region

#Region "CellValue設定"

    ''' <summary>
    ''' セル値設定(String専用)
    ''' </summary>
    ''' <param name="P_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <param name="PI_Value">設定する値</param>
    ''' <param name="PO_IsUpd">値更新されたかのフラグ(True;更新有り)</param>
    ''' <remarks></remarks>
    Public Sub SetCellValue_String(ByRef P_Sheet As SheetView _
                           , ByVal PI_Row As Integer _
                           , ByVal PI_Col As Integer _
                           , ByVal PI_Value As String _
                           , Optional ByRef PO_IsUpd As Boolean = False)

        '初期化
        PO_IsUpd = False

        ' The current value is compared as a String. An empty cell holds Nothing, and in Visual
        ' Basic Nothing compares equal to "", so writing "" into an empty cell is not counted as
        ' an update. A cell holding the number 5 compared with "5" also counts as equal and keeps
        ' its numeric value.
        With P_Sheet.Cells(PI_Row, PI_Col)
            If CType(.Value, String) = PI_Value Then

            Else
                .Value = PI_Value
                ' PO_IsUpd is True only when a write actually happened, so callers can skip change
                ' handling when the value is identical.
                PO_IsUpd = True
            End If
        End With

    End Sub

    ''' <summary>
    ''' セル値設定(Date[yyyyMMdd]専用)
    ''' </summary>
    ''' <param name="P_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <param name="PI_yyyyMMdd">設定する値</param>
    ''' <param name="PO_IsUpd">値更新されたかのフラグ(True;更新有り)</param>
    ''' <remarks></remarks>
    Public Sub SetCellValue_Date(ByRef P_Sheet As SheetView _
                           , ByVal PI_Row As Integer _
                           , ByVal PI_Col As Integer _
                           , ByVal PI_yyyyMMdd As String _
                           , Optional ByRef PO_IsUpd As Boolean = False)

        ' wPI_Val stays empty unless the input is a real date. Any invalid input therefore clears
        ' the cell instead of being stored.
        Dim wPI_Val As String = ""

        '初期化
        PO_IsUpd = False

        ' Three checks run in order: exactly eight characters, numeric, and, with slashes
        ' inserted, a date that IsDate accepts. For example, "12345678" becomes "1234/56/78",
        ' which IsDate rejects, so wPI_Val stays empty; a valid yyyyMMdd string becomes
        ' yyyy/MM/dd. AndAlso stops at the first failing test, so a non-numeric string never
        ' reaches the Integer conversion.
        If PI_yyyyMMdd.Length() = 8 _
           AndAlso IsNumeric(PI_yyyyMMdd) = True _
           AndAlso IsDate(Format(CType(PI_yyyyMMdd, Integer), "####/##/##")) = True Then
            wPI_Val = Format(CType(PI_yyyyMMdd, Integer), "####/##/##")
        End If

        ' The comparison is made in the eight-digit form. GetCellValue_Date reduces the current
        ' cell to yyyyMMdd, or to "" when it holds no date, and the slashes are stripped from the
        ' new value. For an invalid input, "" is compared with the cell: a cell holding a date is
        ' cleared and flagged as updated, and an empty cell is left alone.
        If GetCellValue_Date(P_Sheet, PI_Row, PI_Col) = wPI_Val.Replace("/", "") Then

        Else
            ' The cell receives the slashed ten-character form, the same yyyy/MM/dd layout that
            ' AddNamedStyle_DateTime uses.
            P_Sheet.Cells(PI_Row, PI_Col).Value = wPI_Val
            PO_IsUpd = True
        End If

    End Sub

    ''' <summary>
    ''' セル値設定(Integer専用)
    ''' </summary>
    ''' <param name="P_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <param name="PI_Value">設定する値</param>
    ''' <param name="PO_IsUpd">値更新されたかのフラグ(True;更新有り)</param>
    ''' <remarks></remarks>
    Public Sub SetCellValue_Integer(ByRef P_Sheet As SheetView _
                       , ByVal PI_Row As Integer _
                       , ByVal PI_Col As Integer _
                       , ByVal PI_Value As Integer _
                       , Optional ByRef PO_IsUpd As Boolean = False)

        '初期化
        PO_IsUpd = False

        With P_Sheet.Cells(PI_Row, PI_Col)
            ' IsNumeric guards the conversion, so an empty or non-numeric cell always counts as
            ' different and is overwritten. A numeric cell is converted with CType, which rounds
            ' halves to even. A cell holding 2.5 therefore equals a new value of 2 and is not
            ' rewritten.
            If IsNumeric(.Value) = True _
               AndAlso CType(.Value, Integer) = PI_Value Then

            Else
                .Value = PI_Value
                PO_IsUpd = True
            End If
        End With

    End Sub

    ''' <summary>
    ''' セル値設定(Decimal専用)
    ''' </summary>
    ''' <param name="P_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <param name="PI_Value">設定する値</param>
    ''' <param name="PO_IsUpd">値更新されたかのフラグ(True;更新有り)</param>
    ''' <remarks></remarks>
    Public Sub SetCellValue_Decimal(ByRef P_Sheet As SheetView _
                       , ByVal PI_Row As Integer _
                       , ByVal PI_Col As Integer _
                       , ByVal PI_Value As Decimal _
                       , Optional ByRef PO_IsUpd As Boolean = False)

        '初期化
        PO_IsUpd = False

        With P_Sheet.Cells(PI_Row, PI_Col)
            ' Same guard as the Integer version, but the comparison is done as Decimal with no
            ' rounding. A cell holding 2.50 equals 2.5 and is left as it is.
            If IsNumeric(.Value) = True _
               AndAlso CType(.Value, Decimal) = PI_Value Then

            Else
                .Value = PI_Value
                PO_IsUpd = True
            End If
        End With

    End Sub

    ''' <summary>
    ''' セル値設定(Boolean専用)
    ''' </summary>
    ''' <param name="P_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <param name="PI_Value">設定する値</param>
    ''' <param name="PO_IsUpd">値更新されたかのフラグ(True;更新有り)</param>
    ''' <remarks></remarks>
    Public Sub SetCellValue_Boolean( _
        ByRef P_Sheet As SheetView _
        , ByVal PI_Row As Integer _
        , ByVal PI_Col As Integer _
        , ByVal PI_Value As Boolean _
        , Optional ByRef PO_IsUpd As Boolean = False)

        '初期化
        PO_IsUpd = False


        With P_Sheet.Cells(PI_Row, PI_Col)

            ' CType turns an empty cell into False, so setting False on an empty cell counts as no
            ' change and the cell stays empty, while setting True writes. A numeric cell converts
            ' as zero for False and anything else for True.
            If CType(.Value, Boolean) = PI_Value Then

            Else
                .Value = PI_Value
                PO_IsUpd = True
            End If
        End With

    End Sub

    ''' <summary>
    ''' セル値取得(String専用)
    ''' </summary>
    ''' <param name="PI_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Public Function GetCellValue_String(ByRef PI_Sheet As SheetView _
                           , ByVal PI_Row As Integer _
                           , ByVal PI_Col As Integer) As String

        '初期化
        Dim retVal As String = ""

        With PI_Sheet.Cells(PI_Row, PI_Col)

            ' An empty cell returns Nothing, not the "" the variable started with, because CType
            ' of Nothing to String is Nothing. Non-string values come back in their string form.
            retVal = CType(.Value, String)
        End With

        Return retVal

    End Function

    ''' <summary>
    ''' セル値取得(Date[yyyyMMdd]専用)
    ''' </summary>
    ''' <param name="PI_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Public Function GetCellValue_Date(ByRef PI_Sheet As SheetView _
                           , ByVal PI_Row As Integer _
                           , ByVal PI_Col As Integer) As String

        '初期化
        Dim retVal As String = ""

        With PI_Sheet.Cells(PI_Row, PI_Col)

            ' Nothing and an empty string both give an empty result, and so does a value that
            ' is neither a date IsDate accepts nor eight digits forming a valid yyyyMMdd date.
            If .Value Is Nothing _
                Or CType(.Value, String) = "" Then

                'セル値が取得出来ないか空白
            Else

                If IsDate(.Value) = False _
                    AndAlso Not (CType(.Value, String).Length = 8 _
                        AndAlso IsNumeric(.Value) = True _
                        AndAlso IsDate(Format(CType(.Value, Integer), "####/##/##")) = True) Then
                    'セル値が日付に変換できない

                Else

                    ' The branch is picked by text length. Eight characters are read by position
                    ' as yyyyMMdd. Ten characters are read as a four-digit year, month and day,
                    ' with one separator character after the fourth and seventh. Any other length
                    ' that passed the check above returns "".
                    Select Case CType(.Value, String).Length
                        Case 8
                            ' Building a Date from the pieces and formatting it with InvariantInfo
                            ' gives eight ASCII digits whatever the current culture.
                            Dim wDateTime As DateTime = New Date _
                                        (CType(CType(.Value, String).Substring(0, 4), Integer) _
                                        , CType(CType(.Value, String).Substring(4, 2), Integer) _
                                        , CType(CType(.Value, String).Substring(6, 2), Integer))

                            retVal = wDateTime.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                        ' Taking characters 0–3, 5–6 and 8–9 skips the separators, so any
                        ' single-character separator is accepted, and the result is emitted
                        ' without them.
                        Case 10
                            'セル値が日付に変換できる

                            Dim wDateTime As DateTime = New Date _
                                        (CType(CType(.Value, String).Substring(0, 4), Integer) _
                                        , CType(CType(.Value, String).Substring(5, 2), Integer) _
                                        , CType(CType(.Value, String).Substring(8, 2), Integer))

                            retVal = wDateTime.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                        Case Else

                    End Select

                End If


            End If
        End With

        ' Callers can rely on the result being either "" or eight digits, which is how
        ' SetCellValue_Date compares old and new dates.
        Return retVal

    End Function

    ''' <summary>
    ''' セル値取得(Boolean専用)
    ''' </summary>
    ''' <param name="PI_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Public Function GetCellValue_Boolean( _
                         ByRef PI_Sheet As SheetView _
                        , ByVal PI_Row As Integer _
                        , ByVal PI_Col As Integer) As Boolean

        '初期化
        Dim retVal As Boolean = False

        With PI_Sheet.Cells(PI_Row, PI_Col)

            ' Nothing converts to False and a number converts as non-zero = True. A string must be
            ' a Boolean literal or a number to convert.
            retVal = CType(.Value, Boolean)

        End With

        Return retVal

    End Function

    ''' <summary>
    ''' セル値取得(Decimal専用)
    ''' </summary>
    ''' <param name="PI_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Public Function GetCellValue_Decimal( _
                        ByRef PI_Sheet As SheetView _
                       , ByVal PI_Row As Integer _
                       , ByVal PI_Col As Integer) As Decimal

        '初期化
        Dim retVal As Decimal = 0.0


        With PI_Sheet.Cells(PI_Row, PI_Col)

            ' Empty or non-numeric cells return 0 instead of raising. The check accepts numeric
            ' strings as well as numbers.
            If IsNumeric(.Value) = True Then
                retVal = CType(.Value, Decimal)
            End If

        End With

        Return retVal

    End Function

    ''' <summary>
    ''' セル値取得(Integer専用)
    ''' </summary>
    ''' <param name="PI_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Public Function GetCellValue_Integer( _
                        ByRef PI_Sheet As SheetView _
                       , ByVal PI_Row As Integer _
                       , ByVal PI_Col As Integer) As Integer

        '初期化
        Dim retVal As Integer = 0

        With PI_Sheet.Cells(PI_Row, PI_Col)

            If IsNumeric(.Value) = True Then
                ' CType to Integer rounds halves to the nearest even value, so 3.5 gives 4 and 2.5
                ' gives 2.
                retVal = CType(.Value, Integer)
            End If
        End With

        Return retVal

    End Function

#End Region

#Region "セル状態設定・取得"
    ''' <summary>
    ''' 表示状態
    ''' </summary>
    ''' <remarks></remarks>
    Enum genmCellState
        ''' <summary>
        ''' The values are the bit combinations of enmCellStateBit: bit 1 means editable and bit 2
        ''' means not skippable, so 3 means both. SetCellState stores these values in the cell Tag
        ''' directly, and the getters decode them bit by bit, so this numbering must stay aligned
        ''' with enmCellStateBit.
        ''' </summary>
        UnEditable_Skip = 0
        Editable_Skip = 1
        UnEditable_NoSkip = 2
        Editable_NoSkip = 3
    End Enum

    ''' <summary>
    ''' 表示状態(bit表現)
    ''' </summary>
    ''' <remarks></remarks>
    Enum enmCellStateBit
        ''' <summary>
        ''' Single flags kept in the cell Tag. The per-flag setters change one bit and preserve the
        ''' other.
        ''' </summary>
        Editable = 1
        NoSkip = 2
    End Enum

    ''' <summary>
    ''' 表示状態設定(Editable)
    ''' </summary>
    ''' <param name="P_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <param name="PI_Editable">設定する値(True:編集可)</param>
    ''' <remarks></remarks>
    Public Sub SetCellState_Editable( _
        ByRef P_Sheet As SheetView _
        , ByVal PI_Row As Integer _
        , ByVal PI_Col As Integer _
        , ByVal PI_Editable As Boolean)

        Dim worksts As Integer
        Dim NoSkip As Boolean
        Dim RtnSts As Integer = 0

        ' A Tag that is missing or not numeric is read as 0, meaning not editable and skippable. A
        ' cell that was never given a state starts from that default.
        If IsNumeric(P_Sheet.Cells(PI_Row, PI_Col).Tag) = True Then
            worksts = CType(P_Sheet.Cells(PI_Row, PI_Col).Tag, Integer)
        Else
            worksts = 0
        End If

        '保持
        NoSkip = (worksts And enmCellStateBit.NoSkip) = enmCellStateBit.NoSkip

        If PI_Editable = True Then
            RtnSts = RtnSts Or enmCellStateBit.Editable
        End If

        ' Only the two known bits are rebuilt, starting from 0, so any other bits in the old Tag
        ' are dropped. Example: a Tag of 2 (no skip) becomes 3 with PI_Editable True and stays 2
        ' with False.
        If NoSkip = True Then
            RtnSts = RtnSts Or enmCellStateBit.NoSkip
        End If

        ' Unlike SetCellState_Skip, this setter also repaints the back colour, because the colour
        ' shows editability.
        With P_Sheet.Cells(PI_Row, PI_Col)
            .Tag = RtnSts
            If PI_Editable = True Then
                .BackColor = unfucusBackColor
            Else
                .BackColor = lockedBackColor
            End If
        End With

    End Sub

    ''' <summary>
    ''' 表示状態設定(Skip)
    ''' </summary>
    ''' <param name="P_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <param name="PI_Skip">設定する値(False:スキップ不可)</param>
    ''' <remarks></remarks>
    Public Sub SetCellState_Skip( _
        ByRef P_Sheet As SheetView _
        , ByVal PI_Row As Integer _
        , ByVal PI_Col As Integer _
        , ByVal PI_Skip As Boolean)

        Dim worksts As Integer
        Dim Editable As Boolean
        Dim RtnSts As Integer = 0

        If IsNumeric(P_Sheet.Cells(PI_Row, PI_Col).Tag) = True Then
            worksts = CType(P_Sheet.Cells(PI_Row, PI_Col).Tag, Integer)
        Else
            worksts = 0
        End If

        '保持
        Editable = (worksts And enmCellStateBit.Editable) = enmCellStateBit.Editable

        If Editable = True Then
            RtnSts = RtnSts Or enmCellStateBit.Editable
        End If

        ' Skip is stored inverted: the bit being set means the cell must not be skipped. Example:
        ' a Tag of 1 (editable) becomes 3 with PI_Skip False and stays 1 with PI_Skip True.
        If PI_Skip = False Then
            RtnSts = RtnSts Or enmCellStateBit.NoSkip
        End If


        ' Only the Tag changes here; the back colour is left as it was.
        With P_Sheet.Cells(PI_Row, PI_Col)
            .Tag = RtnSts
        End With

    End Sub

    ''' <summary>
    ''' 表示状態設定(対象セル)
    ''' </summary>
    ''' <param name="P_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <param name="PI_CellState">設定する値</param>
    ''' <remarks></remarks>
    Public Sub SetCellState( _
                ByRef P_Sheet As SheetView _
                , ByVal PI_Row As Integer _
                , ByVal PI_Col As Integer _
                , ByVal PI_CellState As genmCellState)

        With P_Sheet.Cells(PI_Row, PI_Col)
            ' The enum value replaces the whole Tag. The back colour then follows bit 1 alone:
            ' Editable_Skip (1) and Editable_NoSkip (3) get unfucusBackColor, and the even values
            ' 0 and 2 get lockedBackColor.
            .Tag = PI_CellState
            '必要なら設定
            If (PI_CellState And genmCellState.Editable_Skip) = genmCellState.Editable_Skip Then
                '編集可
                .BackColor = unfucusBackColor
            Else
                '編集不可
                .BackColor = lockedBackColor
            End If
        End With

    End Sub

    ''' <summary>
    ''' 表示状態設定(対象セル)
    ''' </summary>
    ''' <param name="PI_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <param name="PI_Row2">対象行2(To行)</param>
    ''' <param name="PI_Col2">対象列2(To列)</param>
    ''' <param name="PI_CellState">設定する値</param>
    ''' <remarks></remarks>
    Public Sub SetCellState( _
                ByRef PI_Sheet As SheetView _
                , ByVal PI_Row As Integer _
                , ByVal PI_Col As Integer _
                , ByVal PI_Row2 As Integer _
                , ByVal PI_Col2 As Integer _
                , ByVal PI_CellState As genmCellState)

        ' Range form: every cell between the corners (PI_Row, PI_Col) and (PI_Row2, PI_Col2)
        ' receives the same Tag and back colour in one assignment. The bit test is the same as in
        ' the single-cell overload.
        With PI_Sheet.Cells(PI_Row, PI_Col, PI_Row2, PI_Col2)
            .Tag = PI_CellState
            '必要なら設定
            If (PI_CellState And genmCellState.Editable_Skip) = genmCellState.Editable_Skip Then
                '編集可
                .BackColor = unfucusBackColor
            Else
                '編集不可
                .BackColor = lockedBackColor
            End If
        End With

    End Sub

    ''' <summary>
    ''' 表示状態取得(Editable)
    ''' </summary>
    ''' <param name="PI_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Public Function GetCellState_Editable( _
        ByRef PI_Sheet As SheetView _
        , ByVal PI_Row As Integer _
        , ByVal PI_Col As Integer) As Boolean

        Dim worksts As Integer
        Dim RtnSts As Boolean = False

        ' Same default as the setters: a non-numeric or missing Tag counts as 0, so such a cell
        ' reports not editable.
        If IsNumeric(PI_Sheet.Cells(PI_Row, PI_Col).Tag) = True Then
            worksts = CType(PI_Sheet.Cells(PI_Row, PI_Col).Tag, Integer)
        Else
            worksts = 0
        End If

        '保持
        If (worksts And enmCellStateBit.Editable) = enmCellStateBit.Editable Then
            RtnSts = True
        End If

        Return RtnSts

    End Function

    ''' <summary>
    ''' 表示状態取得(Skip)
    ''' </summary>
    ''' <param name="PI_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Public Function GetCellState_Skip( _
        ByRef PI_Sheet As SheetView _
        , ByVal PI_Row As Integer _
        , ByVal PI_Col As Integer) As Boolean

        Dim worksts As Integer
        ' Starts at True, so a cell with no numeric Tag counts as skippable; only the NoSkip bit
        ' turns the result to False.
        Dim RtnSts As Boolean = True

        If IsNumeric(PI_Sheet.Cells(PI_Row, PI_Col).Tag) = True Then
            worksts = CType(PI_Sheet.Cells(PI_Row, PI_Col).Tag, Integer)
        Else
            worksts = 0
        End If

        '保持
        If (worksts And enmCellStateBit.NoSkip) = enmCellStateBit.NoSkip Then
            RtnSts = False
        End If

        Return RtnSts

    End Function

    ''' <summary>
    ''' 表示状態取得
    ''' </summary>
    ''' <param name="PI_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Public Function GetCellState( _
                        ByRef PI_Sheet As SheetView _
                        , ByVal PI_Row As Integer _
                        , ByVal PI_Col As Integer) As genmCellState

        Dim worksts As Integer

        ' The result starts at 0 and each bit found is ORed in. A Tag of 3 decodes to
        ' Editable_NoSkip. A Tag of 6 (bits 2 and 4) decodes to UnEditable_NoSkip, because bits
        ' beyond the two known ones are ignored.
        Dim RtnSts As genmCellState = genmCellState.UnEditable_Skip


        If IsNumeric(PI_Sheet.Cells(PI_Row, PI_Col).Tag) = True Then
            worksts = CType(PI_Sheet.Cells(PI_Row, PI_Col).Tag, Integer)
        Else
            worksts = 0
        End If

        '保持
        If (worksts And enmCellStateBit.Editable) = enmCellStateBit.Editable Then
            RtnSts = RtnSts Or genmCellState.Editable_Skip
        End If
        'enmCellStateBit.NoSkip
        If (worksts And enmCellStateBit.NoSkip) = enmCellStateBit.NoSkip Then
            RtnSts = RtnSts Or genmCellState.UnEditable_NoSkip
        End If

        Return RtnSts

    End Function

#End Region

#Region "セル矩形エリア情報"

    ''' <summary>
    ''' 画面表示上のセル矩形エリア情報を取得
    ''' </summary>
    ''' <param name="PI_Spd">対象スプレッド</param>
    ''' <param name="PI_Sheet">対象シート</param>
    ''' <param name="PI_Row">対象行</param>
    ''' <param name="PI_Col">対象列</param>
    ''' <remarks></remarks>
    Public Function GetCellRectangle(ByRef PI_Spd As FpSpread _
                           , ByRef PI_Sheet As SheetView _
                           , ByVal PI_Row As Integer _
                           , ByVal PI_Col As Integer) As System.Drawing.Rectangle

        Dim wf_ColHeaderView As Integer = 0
        Dim wf_RowHeaderView As Integer = 0
        Dim RtnRectangle As Drawing.Rectangle = New Rectangle()

        With PI_Sheet
            ' Cells in frozen rows or frozen columns lie in the frozen viewport, addressed by
            ' index -1. Otherwise index 0 is used. Rows and columns are decided separately, so a
            ' cell can be frozen in one direction only.
            If PI_Row < .FrozenRowCount Then
                wf_ColHeaderView = -1
            End If
            If PI_Col < .FrozenColumnCount Then
                wf_RowHeaderView = -1
            End If
        End With

        RtnRectangle = PI_Spd.GetCellRectangle(wf_ColHeaderView, wf_RowHeaderView, PI_Row, PI_Col)

        ' The spread returns coordinates relative to itself. Adding Left and Top moves them into
        ' the coordinate space of the spread's parent. For example, a cell at (10, 20) in a spread
        ' placed at (100, 50) gives (110, 70), which suits placing another control on the same
        ' parent over the cell.
        RtnRectangle.X = RtnRectangle.X + PI_Spd.Left
        RtnRectangle.Y = RtnRectangle.Y + PI_Spd.Top

        Return RtnRectangle

    End Function

#End Region

#Region "次のCell座標取得"

    ''' <summary>
    ''' 　次のCell座標取得
    ''' </summary>
    ''' <param name="PI_Sheet">対象シート</param>
    ''' <param name="PI_Row">現在行</param>
    ''' <param name="PI_Col">現在列</param>
    ''' <param name="PO_NextRow">次の行</param>
    ''' <param name="PO_NextCol">次の列</param>
    ''' <remarks></remarks>
    Public Sub SubSearchNextCell( _
                         ByRef PI_Sheet As SheetView _
                        , ByVal PI_Row As Integer _
                        , ByVal PI_Col As Integer _
                        , ByRef PO_NextRow As Integer _
                        , ByRef PO_NextCol As Integer)

        Dim wI As Integer
        Dim wJ As Integer
        ' -1 marks "nothing found". The outputs are overwritten at SearchEnd only when a match has
        ' set NextCol.
        Dim NextRow As Integer = -1
        Dim NextCol As Integer = -1

        ' The outputs default to the start cell, so when no later cell qualifies, the caller gets
        ' its own position back.
        PO_NextRow = PI_Row
        PO_NextCol = PI_Col

        With PI_Sheet

            ' Start coordinates outside the sheet return -1, -1. NextCol stays -1 in that case, so
            ' the step at SearchEnd leaves those values as they are.
            If PI_Row < 0 Or PI_Col < 0 _
                Or .RowCount <= PI_Row Or .ColumnCount <= PI_Col Then
                '存在しない行・列
                PO_NextRow = -1
                PO_NextCol = -1
            Else

                'Rowが最後のときは次のRowのLeftからチェックを始める
                For wJ = PI_Col + 1 To .ColumnCount - 1
                    ' First pass: the rest of the current row to the right of PI_Col, visible
                    ' columns only.
                    If PI_Sheet.Columns(wJ).Visible = True Then
                        ' Only the exact state Editable_NoSkip (3) is a target. Editable cells
                        ' that may be skipped are passed over just like locked ones.
                        If GetCellState(PI_Sheet, PI_Row, wJ) = genmCellState.Editable_NoSkip Then
                            NextRow = PI_Row
                            NextCol = wJ
                            ' GoTo leaves the loop at once and goes straight to assigning the
                            ' outputs.
                            GoTo SearchEnd
                        End If
                    End If
                Next wJ

                ' Second pass: each later visible row, scanned from column 0. The search never
                ' wraps back to row 0. Example on a three-row, four-column sheet starting at (0,
                ' 2): it checks (0, 3), then (1, 0) to (1, 3), then (2, 0) to (2, 3).
                For wI = PI_Row + 1 To .RowCount - 1
                    If PI_Sheet.Rows(wI).Visible = True Then
                        For wJ = 0 To .ColumnCount - 1
                            If PI_Sheet.Columns(wJ).Visible = True Then
                                If GetCellState(PI_Sheet, wI, wJ) = genmCellState.Editable_NoSkip Then
                                    NextRow = wI
                                    NextCol = wJ
                                    GoTo SearchEnd
                                End If
                            End If
                        Next wJ
                    End If

                Next wI

            End If
        End With

SearchEnd:
        If NextCol >= 0 Then
            '次のCellが存在するとき
            PO_NextRow = NextRow
            PO_NextCol = NextCol
        End If

    End Sub

#End Region

#Region "対象行の文字色を設定"

    ''' <summary>
    '''　対象行の文字色を設定
    ''' </summary>
    ''' <param name="svSheetView">対象シート</param>
    ''' <param name="intRow">対象行</param>
    ''' <param name="intCol">対象列</param>
    ''' <param name="color">設定する色</param>
    ''' <remarks></remarks>
    Public Sub SetSprForeColor _
        (ByRef svSheetView As SheetView _
         , ByVal intRow As Integer _
         , ByVal intCol As Integer _
         , ByVal color As System.Drawing.Color)

        ' Sets ForeColor on the one cell at intRow, intCol. Colouring a whole row takes one call
        ' per column.
        With svSheetView

            '文字色変更
            .Cells(intRow, intCol).ForeColor = color

        End With

    End Sub

#End Region

#Region "同一シート名ののシートが無いチェック"

    ''' <summary>
    ''' 同一シート名ののシートが無いチェック
    ''' <para>ワークシート名にはコロンを含むことができる要注意</para>
    ''' </summary>
    ''' <param name="PI_Spd">対象スプレッド</param>
    ''' <param name="PI_NewShtName">比較対象シート名</param>
    ''' <param name="PI_Repeat">再帰処理フラグ</param>
    ''' <param name="PI_No">連番</param>
    ''' <returns>同一シート名があった場合は戻り値の末尾に"_連番"を付加する</returns>
    ''' <remarks></remarks>
    Public Function CheckSameSheetNm _
        (ByRef PI_Spd As FpSpread _
         , ByVal PI_NewShtName As String _
         , Optional ByVal PI_Repeat As Boolean = False _
         , Optional ByVal PI_No As Integer = 0) As String

        Dim RtnShtName As String
        Dim wSheet As FarPoint.Win.Spread.SheetView

        ' A Nothing spread or an empty name comes back unchanged, with no check made.
        If PI_Spd Is Nothing Then Return PI_NewShtName
        If PI_NewShtName = "" Then Return PI_NewShtName

        If PI_Repeat = True Then
            ' In a recursive call, a number below 1 ends the search and returns the base name
            ' without a suffix.
            If PI_No < 1 Then Return PI_NewShtName
        End If

        If PI_Repeat = False Then
            RtnShtName = PI_NewShtName
        Else
            ' The suffix is always added to the original base name, never to an already-suffixed
            ' one. The candidates are therefore Name, Name_1, Name_2, and so on.
            RtnShtName = PI_NewShtName & "_" & CType(PI_No, String)
        End If

        For Each wSheet In PI_Spd.Sheets

            ' UCase on both sides makes the comparison case-insensitive, so "Data" clashes with
            ' "DATA".
            If UCase(wSheet.SheetName) = UCase(RtnShtName) Then

                ' On a clash the next number is tried by recursion, which scans every sheet again.
                ' Example: with sheets "Data" and "data_1", asking for "Data" tries "Data", then
                ' "Data_1", and returns "Data_2". Recursion depth grows with the number of
                ' consecutive suffixes already taken.
                RtnShtName = CheckSameSheetNm(PI_Spd, PI_NewShtName, True, PI_No + 1)
                Exit For

            End If

        Next wSheet

        ' The result is the first candidate that matched no sheet name, or the input itself when
        ' one of the early exits applied.
        Return RtnShtName

    End Function

#End Region

End Module
