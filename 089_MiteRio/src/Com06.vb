''' <summary>
''' Shared helpers for Shift_JIS byte-length string cutting, splitting and joining, yyyymmdd date
''' checks and conversions, rental-period day and month counts, display formatting, null handling
''' and character-set checks. The module holds no state except the message-box caption constant, so
''' each method stands on its own. Com06_StrCut is the base that Com06_SubStr and Com06_StrToArray
''' build on. The day-count methods turn yyyymmdd text into yyyy/mm/dd with ToYMDFormat before
''' calling IsDate and converting to Date. Most Com06_ methods catch every exception, show it in a
''' MessageBox captioned with C_MODULE_NAME and return a default value instead of throwing, so a
''' caller sees only a blank or zero result.
''' </summary>
Public Module Com06
#Region "　宣言部"
    ''' <summary>
    ''' This is the caption of every error MessageBox the Com06_ functions show, so a user can tell
    ''' which module reported the problem.
    ''' </summary>
    Const C_MODULE_NAME As String = "MDL_COM06"
#End Region

#Region "　日付"
    Public Enum Com06JogaiZeiSyutuHou
        IkkatuZeikomiSyutu = 0
    End Enum

    ''' <summary>
    ''' Selects the text layout that the Com06_ToDate(String, DATESTR_TYPE) overload parses. YMD
    ''' strips slashes and reads yyyymmdd, SLASH_YMD reads yyyy/mm/dd by fixed positions, and ALL
    ''' also reads a "hh:mm:ss" time part. Passing one of these values picks that overload rather
    ''' than the Boolean one.
    ''' </summary>
    Public Enum DATESTR_TYPE As Integer
        YMD = 0
        SLASH_YMD = 1
        ALL = 2
    End Enum
#End Region

#Region "　列挙"

    ''' <summary>
    ''' These are the output layouts for ToYMDFormat, which always reads a yyyymmdd string. JP uses
    ''' 年月日, DOT and SLASH use those separators, the 2 variants drop the century, and YM, MD and M
    ''' keep only those parts. For example, "20240229" gives "24/02/29" for SLASH_2YMD and "02月29日"
    ''' for JP_MD.
    ''' </summary>
    Public Enum FORMAT_DATE_TYPE
        JP_YMD
        JP_2YMD
        JP_YM
        JP_MD
        JP_M
        DOT_YMD
        DOT_2YMD
        DOT_YM
        DOT_MD
        SLASH_YMD
        SLASH_2YMD
        SLASH_YM
        SLASH_MD
    End Enum
#End Region


#Region "　関数定義部"



#Region "Com06_StrCut"
    '-----------------------------------------------------------------------
    '機能：文字列を指定されたバイト長さに切り出す
    '      （全角文字は２バイト、　半角文字は１バイトの計算による。）
    '      （日本語以外の漢字は正常に動作しない(SJIS対応の為)
    '戻値：切り出された文字列
    '
    '引数：PI_Str        :対象の文字列
    '      PI_LenB       :切り出す長さ(バイト数・1以上)
    '      PI_LR         :桁詰め方向(L:左より切り出し、R:右より切り出し)
    '      PI_AddBlanks  :対象文字列がPI_LenBに満たない場合スペース
    '                     埋めするか・・・True:Yes False:No
    '
    '備考：
    '      [引数設定例]
    '       MosNo = Com06_StrCut(Trim(MosNo), 9, "R", True)
    '       →ex)"1234567890"の場合"234567890"が返ります
    '       Serial = Com06_StrCut(Serial, 10, "L", True)
    '       →ex)"ABCD"の場合"ABCD      "が返ります
    '-----------------------------------------------------------------------
    Public Function Com06_StrCut(ByVal PI_Str As String, _
                                     ByVal PI_LenB As Integer, _
                                     ByVal PI_LR As String, _
                                     Optional ByVal PI_AddBlanks As Boolean = False) As String

        ' The result is built one character at a time, re-measuring the Shift_JIS byte count after
        ' each addition. A double-byte character that would cross the limit is therefore left out
        ' rather than split, and the result can be one byte short. For example, "あいう" with 5 and
        ' "L": "あい" is 4 bytes, and adding "う" would make 6, so "あい" is returned, or "あい " when
        ' PI_AddBlanks pads the missing byte.
        Dim iLoop As Integer            'ループカウンタ
        Dim iStrLen As Integer          '元の文字列のバイト数
        Dim iAddBCount As Integer       'スペース埋めするカウント数
        Dim sRtnStr As String = ""      '返値
        Dim sWkStr As String            '編集中の文字列
        Dim sErrMsg As String = ""      'Msg.Boxに表示するメッセージ
        ' Shift_JIS counts Japanese full-width characters as two bytes and ASCII and half-width
        ' katakana as one byte, which is the width every byte length in this module relies on.
        Dim enc As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Try
            'ローカル変数の初期化
            sWkStr = ""

            ' The Do ... Loop runs exactly once. It exists only so a failed check can Exit Do
            ' straight to the end, leaving sRtnStr as "" and sErrMsg set for the Finally block.
            Do
                If PI_LenB < 1 Then
                    'エラーメッセージ設定
                    sErrMsg = "区切り長の指定が許容範囲(1以上)外です"
                    Exit Do
                End If

                ' The text is upper-cased before the check, so "l" and "r" are accepted as well.
                ' Only the local ByVal copy changes.
                PI_LR = UCase(PI_LR)
                If PI_LR <> "L" And PI_LR <> "R" Then
                    'エラーメッセージ設定
                    sErrMsg = "桁詰め方向の指定が不正です。LまたはRを指定してください"
                    Exit Do
                End If

                'バイト数の取得
                iStrLen = enc.GetByteCount(PI_Str)

                ' The character loop is needed only when the string is longer than the limit; a
                ' string that already fits is kept whole and may still be padded below.
                If iStrLen > PI_LenB Then
                    If PI_LR = "L" Then
                        '桁詰め方向が左詰の場合
                        For iLoop = 0 To PI_Str.Length - 1
                            'バイト数がPI_Lenと同等かチェック
                            If enc.GetByteCount(sWkStr & PI_Str(iLoop)) > PI_LenB Then
                                Exit For
                            Else
                                sWkStr = sWkStr & PI_Str(iLoop)
                            End If
                        Next
                    Else
                        '桁詰め方向が右詰の場合
                        For iLoop = PI_Str.Length - 1 To 0 Step -1
                            'バイト数がPI_Lenと同等かチェック
                            If enc.GetByteCount(PI_Str(iLoop) & sWkStr) > PI_LenB Then
                                Exit For
                            Else
                                sWkStr = PI_Str(iLoop) & sWkStr
                            End If
                        Next
                    End If
                Else
                    sWkStr = PI_Str
                End If

                'スペース埋め  
                If PI_AddBlanks = True Then
                    ' Padding is measured in bytes, not characters, so "あ" padded to 3 bytes gets
                    ' one space. Left-cut results are padded on the right and right-cut results on
                    ' the left.
                    iAddBCount = enc.GetByteCount(sWkStr)
                    If iAddBCount < PI_LenB Then
                        If PI_LR = "L" Then
                            sWkStr = sWkStr & Space(PI_LenB - iAddBCount)
                        Else
                            sWkStr = Space(PI_LenB - iAddBCount) & sWkStr
                        End If
                    End If
                End If

                sRtnStr = sWkStr


                Exit Do
            Loop

        Catch ex As Exception
            ' Frame 0 of a StackTrace started at depth 0 is this method itself, so the message
            ' names this module type and method. The Finally block then shows the message and ""
            ' is returned.
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                ' Validation errors and exceptions share this MessageBox, and the caller gets no
                ' exception. A "" result can therefore mean either an error or an input that was
                ' empty.
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return sRtnStr

    End Function
#End Region

#Region "Com06_SubStr"
    '-----------------------------------------------------------------------
    '機能：文字列を指定されたバイト長さに切り出す
    '      （全角文字は２バイト、　半角文字は１バイトの計算による。）
    '      （日本語以外の漢字は正常に動作しない(SJIS対応の為)
    '戻値：切り出された文字列
    '
    '引数：PI_Str        :対象の文字列
    '      PI_LenB       :切り出し長さ(バイト数・1～9999)
    '      PI_StartB     :切り出し開始バイト位置
    '
    '備考：
    '      [引数設定例]
    '       Str = Com06_SubStr(Str, 4, 6)
    '       →ex)"1234567890"の場合、１～３バイト目を除き、４～９バイト目の"456789"を返す。
    '-----------------------------------------------------------------------
    Public Function Com06_SubStr(ByVal PI_Str As String, _
                                 ByVal PI_StartB As Integer, _
                                 ByVal PI_LenB As Integer) As String

        ' Byte positions are 1-based, and the start position comes before the length in the
        ' signature. Two passes through Com06_StrCut do the work: the first measures the first
        ' PI_StartB-1 bytes, and the second cuts PI_LenB bytes from what remains. For example,
        ' "1234567890", 4, 6 gives the prefix "123" and the rest "4567890", which is cut to
        ' "456789".
        Dim iLastPos As Integer
        Dim sRtnStr As String = ""      '返値
        Dim sFstCutStr As String        '1回目の切出し文字
        Dim sSecCutStr As String = ""   '2回目の切出し文字
        Dim sCutStr As String           '編集中の文字列
        Dim sErrMsg As String = ""      'Msg.Boxに表示するメッセージ
        Dim enc As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Try
            ' Each range check jumps to Finally with Exit Try, so a failed check leaves sRtnStr as
            ' "" and shows its message.
            If PI_StartB < 1 Or PI_StartB > 9999 Then
                'エラーメッセージ設定
                sErrMsg = "切り出し開始バイト位置が許容範囲(1～9999)を超えています"
                Exit Try
            End If

            ' A start position past the last byte is rejected. A start position equal to the byte
            ' count is allowed and yields at most the final character.
            If PI_StartB > enc.GetByteCount(PI_Str) Then
                'エラーメッセージ設定
                sErrMsg = "切り出し開始バイト位置が対象の文字列のバイト数未満です"
                Exit Try
            End If


            If PI_LenB < 1 Or PI_LenB > 9999 Then
                'エラーメッセージ設定
                sErrMsg = "切り出し長さ(バイト数)の指定が許容範囲(1～9999)を超えています"
                Exit Try
            End If

            '１回目の切り出し（開始位置に一番近い文字列を取得）
            If PI_StartB = 1 Then
                sFstCutStr = ""
                iLastPos = 0

            Else
                ' The prefix is cut with padding on. If a double-byte character straddles the
                ' start position, StrCut stops before it and pads a space, so the prefix no longer
                ' equals Left of the same character count. In that case one byte is taken off the
                ' length. For example, "あいう" with start 2: the prefix is " " while Left gives "あ",
                ' so they differ and PI_LenB drops by one.
                sFstCutStr = Com06_StrCut(PI_Str, PI_StartB - 1, "L", True)
                iLastPos = sFstCutStr.Length        '１回目の切り出し終端位置
                If Left(PI_Str, iLastPos) <> sFstCutStr Then
                    PI_LenB = PI_LenB - 1
                End If

            End If

            '２回目の切り出し（取得文字列がPI_Lenbと同長になるまで取得する）
            sCutStr = Microsoft.VisualBasic.Right(PI_Str, PI_Str.Length - sFstCutStr.Length)
            ' The second cut is not padded, so the result is shorter than PI_LenB bytes when the
            ' string runs out first.
            sSecCutStr = Com06_StrCut(sCutStr, PI_LenB, "L", False)

            sRtnStr = sSecCutStr

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Try
                enc = Nothing
            Catch ex As Exception
            End Try
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return sRtnStr

    End Function
#End Region

#Region "Com06_StrToArray"
    '-----------------------------------------------------------------------
    '機能：文字列を指定サイズで分割し配列に格納する。
    '引数：PI_String     :対象の文字列
    '      PI_Lengs      :区切り長さ
    '      PO_Array      :格納用配列
    '
    '戻値：処理結果(0：正常, -10：区切り長エラー, -50：切り出しエラー, -255：未処理)
    '
    '備考：
    '      [引数設定例]
    '        strAry(0) = ""
    '        hr = Com06_StrToArray("1234567890", 4, strAry)
    '            strAry(1) = 1234
    '            strAry(2) = 5678
    '            strAry(3) = 90
    '-----------------------------------------------------------------------
    Public Function Com06_StrToArray(ByVal PI_String As String, _
                                     ByVal PI_Lengs As Integer, _
                                     ByRef PO_Array() As String) As Integer


        ' Pieces are stored from index 1 up to UBound, and index 0 stays unused. The return code
        ' starts at -255 and becomes 0 on success, -10 for a bad length, or -50 when a piece
        ' cannot be cut.
        Dim iChk As Integer                 '返値
        Dim iArrayCnt As Integer            '配列の要素数
        Dim iLen As Integer                 '残りの文字数
        Dim iLoop As Integer                '配列の添字
        Dim iCutSize As Integer             '切り出されたサイズ
        Dim sWkStr As String                '編集中の文字列
        Dim sCutStr As String               '切り出した文字列
        Dim sErrMsg As String = ""          'Msg.Boxに表示するメッセージ

        iChk = -255                         '返値（-255：未処理）

        Dim enc As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Try
            ' The caller's array is discarded at once, so after any rejection the caller holds a
            ' one-element array with nothing in it.
            ReDim PO_Array(0)

            Do
                ' A length of 0 is allowed and means no splitting; a negative length or one above
                ' 300 is rejected.
                If PI_Lengs < 0 Or PI_Lengs > 300 Then
                    iChk = -10
                    sErrMsg = "区切り長の指定が許容範囲を超えています"
                    Exit Do
                End If

                ' With 1-byte pieces a double-byte character could never fit, so StrCut would
                ' return "". Comparing the byte count with the character count refuses such mixed
                ' strings up front.
                If PI_Lengs = 1 Then
                    If enc.GetByteCount(PI_String) <> Len(PI_String) Then
                        iChk = -10
                        sErrMsg = "全角文字が混在する場合は区切り長を1バイトに指定することはできません"
                        Exit Do
                    End If
                End If

                'PI_Lengs が 文字列長を超えている場合、配列に設定して正常終了
                'PI_Lengs が 0 だった場合、当関数では文字列を分割しないため
                If enc.GetByteCount(PI_String) <= PI_Lengs Or PI_Lengs = 0 Then
                    ReDim PO_Array(1)
                    PO_Array(1) = PI_String
                    iChk = 0
                    Exit Do
                End If

                sWkStr = PI_String
                iLen = Len(PI_String)               '文字列の長さを取得
                ' Slots are added 10 at a time. iArrayCnt is reset to 0 after the first ReDim, so
                ' the first pass regrows to 10 with Preserve. iLoop starts at its default of 0 and
                ' is incremented before use, so the first piece lands at index 1.
                iArrayCnt = 10
                ReDim PO_Array(iArrayCnt)
                iArrayCnt = 0

                Do While iLen > 0
                    iLoop = iLoop + 1
                    If iLoop > iArrayCnt Then
                        iArrayCnt = iArrayCnt + 10
                        ReDim Preserve PO_Array(iArrayCnt)
                    End If

                    sCutStr = Com06_StrCut(sWkStr, PI_Lengs, "L", False)
                    ' An empty cut means not even one character fits in PI_Lengs bytes. Exit Try
                    ' then returns -50 without a message, leaving the array partly filled.
                    If sCutStr = "" Then
                        iChk = -50
                        Exit Try
                    End If
                    ' The remaining length is counted in characters: each piece removes
                    ' Len(sCutStr) characters through Mid. For "1234567890" with 4, the pieces are
                    ' 4, 4 and 2 characters, and iLen goes 10, 6, 2, 0.
                    iCutSize = Len(sCutStr)

                    iLen = iLen - iCutSize
                    sWkStr = Microsoft.VisualBasic.Mid(sWkStr, iCutSize + 1)
                    PO_Array(iLoop) = sCutStr

                Loop

                ' The spare slots are trimmed off, so UBound equals the number of pieces.
                ReDim Preserve PO_Array(iLoop)

                iChk = 0

                Exit Do

            Loop

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Com06_StrToArray = iChk

    End Function
#End Region


#Region "Com06_StrToList"
    ''' <summary>
    ''' Splits on the whole separator string, trims each piece and drops blank pieces. For example,
    ''' "a, ,b ," with "," gives {"a","b"}. On an exception the message is shown and the items
    ''' collected so far are returned.
    ''' </summary>
    Public Function Com06_StrToList(PI_String As String, PI_Separater As String) As List(Of String)
        Dim rtn As New List(Of String)
        Dim ary() As String
        Dim sErrMsg As String = ""
        Try
            rtn.Clear()
            ary = Split(PI_String, PI_Separater)
            For i As Integer = 0 To ary.Length - 1
                If Not ary(i).Trim = "" Then
                    rtn.Add(ary(i).Trim)
                End If
            Next
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function
#End Region

#Region "Com06_ListToStr"
    ''' <summary>
    ''' Joins trimmed items with the separator. The first item is always written even when blank,
    ''' while later blank items are skipped. For example, {" a ","","b"} gives "a,b" and {"","b"}
    ''' gives ",b". Nothing or an empty list gives "".
    ''' </summary>
    Public Function Com06_ListToStr(PI_List As List(Of String), PI_Separater As String) As String
        Dim rtn As String = ""
        Dim sErrMsg As String = ""
        Try
            If Not IsNothing(PI_List) Then
                If PI_List.Count > 0 Then
                    rtn = PI_List(0).Trim
                    For i As Integer = 1 To PI_List.Count - 1
                        If Not PI_List(i).Trim = "" Then
                            rtn = rtn & PI_Separater & PI_List(i).Trim
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function
#End Region

#Region "Com06_CheckYmd"
    '-----------------------------------------------------------------------------
    '機能：年月日チェック
    '戻値：チェック結果(0：正常, 10：正常(月末指定), </> 0：ｴﾗｰ(-20：その他エラー))
    '
    '引数：PI_Ymd          :対象年月日(yyyymmdd)
    '
    '機能説明：
    '-----------------------------------------------------------------------------
    Function Com06_CheckYmd(ByVal PI_Ymd As String) As Integer

        ' The result stays -20 unless the trimmed input is exactly 8 characters and forms a date.
        ' Day "99" is the month-end notation and returns 10 when the year and month alone are
        ' valid. For example, "20240299" gives 10, "20240229" gives 0, and "20240230" gives -20.
        Dim iChk As Integer                 '返値
        Dim sErrMsg As String = ""          'Msg.Boxに表示するメッセージ

        iChk = -20 '初期値

        Try

            PI_Ymd = Trim(PI_Ymd)

            If Len(PI_Ymd) <> 8 Then
            Else
                ' Slashes are inserted so IsDate reads year, month and day in that order.
                ' Left(..., 8) of the slashed text is "yyyy/mm/", and appending "01" tests the
                ' month on its own.
                PI_Ymd = Left(PI_Ymd, 4) & "/" & Mid(PI_Ymd, 5, 2) & "/" & Mid(PI_Ymd, 7, 2)

                If Microsoft.VisualBasic.Right(PI_Ymd, 2) = "99" Then
                    If IsDate(Left(PI_Ymd, 8) & "01") Then
                        iChk = 10
                    End If
                Else
                    If IsDate(PI_Ymd) Then
                        iChk = 0
                    End If
                End If
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iChk

    End Function
#End Region

#Region "Com06_DDto99"
    ''' <summary>
    ''' Turns a yyyymmdd date that is the last day of its month into "99" form. Other valid dates
    ''' pass through unchanged, an input already ending in "99" is returned as is, and an invalid
    ''' date yields eight spaces. For example, "20240229" gives "20240299" and "20240215" stays
    ''' "20240215".
    ''' </summary>
    Public Function Com06_DDto99(ByVal PI_Ymd As String) As String
        Dim rtnymd As String = ""   '返値
        Dim sErrMsg As String = ""          'Msg.Boxに表示するメッセージ
        Try
            rtnymd = Space(8)
            If Right(PI_Ymd, 2) = "99" Then
                rtnymd = PI_Ymd
            ElseIf PI_Ymd = "99991231" Then
                rtnymd = "99991299"
            Else
                PI_Ymd = Left(PI_Ymd, 4) & "/" & Mid(PI_Ymd, 5, 2) & "/" & Mid(PI_Ymd, 7, 2)
                If IsDate(PI_Ymd) Then
                    ' Month-end is detected by adding one day and checking for day "01". Invariant
                    ' formatting makes "dd" two ASCII digits whatever the current culture.
                    If DateAdd("d", 1, PI_Ymd).ToString("dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) = "01" Then
                        PI_Ymd = Left(PI_Ymd, 8) & "99"
                    End If
                Else
                    ' For an invalid date, Exit Try leaves rtnymd as the eight spaces set above.
                    Exit Try
                End If
                rtnymd = Replace(PI_Ymd, "/", "")
            End If
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtnymd

    End Function
#End Region

#Region "Com06_99toDD"
    ''' <summary>
    ''' Reverses Com06_DDto99 by replacing a "99" day with the real last day of that month. Strings
    ''' not ending in "99" are returned unchanged without any check. For example, "20240299" becomes
    ''' 2024/02/01, plus one month is 2024/03/01, minus one day is 2024/02/29, giving "20240229".
    ''' </summary>
    Public Function Com06_99toDD(ByVal PI_Ymd As String) As String
        Dim rtnymd As String = ""   '返値
        Dim rtndate As Date
        Dim sErrMsg As String = ""          'Msg.Boxに表示するメッセージ
        Try
            rtnymd = Space(8)
            If Right(PI_Ymd, 2) <> "99" Then
                rtnymd = PI_Ymd
            Else
                Try
                    ' A bad year or month returns eight spaces without a message. The outer
                    ' Finally still runs, but sErrMsg is empty.
                    rtndate = New Date(CInt(Left(PI_Ymd, 4)), CInt(Mid(PI_Ymd, 5, 2)), 1)
                Catch ex As Exception
                    Return rtnymd
                End Try
                ' Adding a month and then subtracting a day gives the month length, leap years
                ' included, with no table.
                rtndate = rtndate.AddMonths(1)
                rtndate = rtndate.AddDays(-1)
                PI_Ymd = rtndate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                rtnymd = PI_Ymd
            End If
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtnymd

    End Function
#End Region

#Region "Com06_DayFmt"
    '初期表示時の日付フォーマット関数

    Public Function Com06_DayFmt(ByVal PI_Ymd As String) As String
        ' Inserts slashes: 8 characters give yyyy/mm/dd, 6 give yyyy/mm, and anything else gives
        ' "". Nothing is validated, so "20241399" gives "2024/13/99". The length is taken after
        ' Trim, but the substrings come from the untrimmed value.
        Dim rtnymd As String = ""   '返値
        Dim sErrMsg As String = ""          'Msg.Boxに表示するメッセージ
        Try
            Select Case Trim(PI_Ymd).Length
                Case 8
                    rtnymd = PI_Ymd.Substring(0, 4) & "/" & PI_Ymd.Substring(4, 2) & "/" & PI_Ymd.Substring(6, 2)
                Case 6
                    rtnymd = PI_Ymd.Substring(0, 4) & "/" & PI_Ymd.Substring(4, 2)
                Case Else
                    rtnymd = ""
            End Select
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtnymd
    End Function
#End Region

#Region "Com06_DayFmt2 "

    ''' <summary>
    ''' Same length rule as Com06_DayFmt, with Japanese markers: "20240229" gives "2024年02月29日" and
    ''' "202402" gives "2024年02月".
    ''' </summary>
    Public Function Com06_DayFmt2(ByVal PI_Ymd As String) As String
        Dim rtnymd As String = ""   '返値
        Dim sErrMsg As String = ""          'Msg.Boxに表示するメッセージ
        Try
            Select Case Trim(PI_Ymd).Length
                Case 8
                    rtnymd = PI_Ymd.Substring(0, 4) & "年" & PI_Ymd.Substring(4, 2) & "月" & PI_Ymd.Substring(6, 2) & "日"
                Case 6
                    rtnymd = PI_Ymd.Substring(0, 4) & "年" & PI_Ymd.Substring(4, 2) & "月"
                Case Else
                    rtnymd = ""
            End Select
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtnymd
    End Function

#End Region

#Region " Com06_DaySlashOff "
    ''' <summary>
    ''' Reverses Com06_DayFmt by keeping characters at fixed positions, without checking what the
    ''' separators are. For example, "2024/02/29" gives "20240229" and "2024/02" gives "202402";
    ''' other lengths give "".
    ''' </summary>
    Function Com06_DaySlashOff(ByVal PI_Ymd As String) As String
        Dim rtnymd As String = ""   '返値
        Dim sErrMsg As String = ""          'Msg.Boxに表示するメッセージ
        Try
            Select Case Trim(PI_Ymd).Length
                Case 10
                    rtnymd = PI_Ymd.Substring(0, 4) & PI_Ymd.Substring(5, 2) & PI_Ymd.Substring(8, 2)
                Case 7
                    rtnymd = PI_Ymd.Substring(0, 4) & PI_Ymd.Substring(5, 2)
                Case Else
                    rtnymd = ""
            End Select
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtnymd
    End Function

#End Region

#Region " Com06_ToDate "
    ''' <summary>
    ''' True reads yyyy/mm/dd at positions 0, 5 and 8, and False reads yyyymmdd. A blank or
    ''' wrong-length input returns 2000/01/01. Non-numeric or impossible parts throw inside New
    ''' Date, show a message and also return 2000/01/01.
    ''' </summary>
    Function Com06_ToDate(PI_Ymd As String, PI_SparateAri As Boolean) As Date
        Dim rtn As New Date(2000, 1, 1)
        Dim sErrMsg As String = ""          'Msg.Boxに表示するメッセージ
        Try
            If PI_SparateAri = True Then
                'yyyy/mm/dd形式指定
                If Trim(PI_Ymd) <> "" And Trim(PI_Ymd).Length = 10 Then
                    rtn = New Date(CInt(PI_Ymd.Substring(0, 4)), CInt(PI_Ymd.Substring(5, 2)), CInt(PI_Ymd.Substring(8, 2)))
                Else
                End If
            Else
                'yyyymmdd形式指定
                If Trim(PI_Ymd) <> "" And Trim(PI_Ymd).Length = 8 Then
                    rtn = New Date(CInt(PI_Ymd.Substring(0, 4)), CInt(PI_Ymd.Substring(4, 2)), CInt(PI_Ymd.Substring(6, 2)))
                Else
                End If
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function

#End Region

#Region "Caluculate Method"

#Region "Com06_CorrespondingDay"

    '-----------------------------------------------------------------------------
    '機能：対当日（月末日）を取得する
    '戻値：対当日（月末日）
    '
    '引数：PI_Ymd          :対象年月日(yyyymmdd)
    '
    '機能説明：
    '-----------------------------------------------------------------------------
    Function Com06_CorrespondingDay(ByVal PI_Ymd As String) As String

        ' Returns the last day of the one-month period that starts on the given date. That is the
        ' same day next month minus one, or the clamped date AddMonths gives when next month lacks
        ' that day. For example, "20240115" gives "20240214", "20240131" gives "20240229", and
        ' "20240101" gives "20240131". An invalid input gives eight spaces.
        Dim rtnymd As String = ""   '返値
        Dim sErrMsg As String = ""          'Msg.Boxに表示するメッセージ

        Dim workDate As Date
        Dim workLastDay As String = ""
        Dim workYear As String = ""
        Dim workMonth As String = ""
        Dim workDay As String = ""

        Try
            rtnymd = Space(8)

            ' 9999/12/31 is special-cased because AddMonths would pass the largest Date value; it
            ' maps to the month-end notation "99991299".
            If PI_Ymd = "99991231" Then
                rtnymd = "99991299"
                Exit Try
            End If


            workYear = Left(PI_Ymd, 4)
            workMonth = Mid(PI_Ymd, 5, 2)
            workDay = Mid(PI_Ymd, 7, 2)
            PI_Ymd = workYear & "/" & workMonth & "/" & workDay

            If Not IsDate(PI_Ymd) Then
                Exit Try
            End If

            workDate = CDate(PI_Ymd)
            workDate = workDate.AddMonths(1)

            '入力された締日が1日の場合、当月月末日を求める。
            If workDay = "01" Then
                PI_Ymd = workDate.AddDays(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Else
                '対当日の日付（dd）を取得する。
                workLastDay = Mid(Format(workDate, "yyyyMMdd"), 7, 2)

                '対当日が存在する場合、1日を減算し返す。
                If workLastDay = workDay Then
                    PI_Ymd = workDate.AddDays(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                Else
                    PI_Ymd = workDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                End If
            End If

            rtnymd = PI_Ymd

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtnymd

    End Function
#End Region

#Region "Com06_ForSql"
    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a quoted SQL literal: "it's" becomes
    ''' "it''s". Nothing becomes "", and other characters are left unchanged. Lower-casing, when
    ''' asked for, happens after the quotes are doubled.
    ''' </summary>
    Public Function Com06_ForSql(PI_Item As String, Optional PI_ToLower As Boolean = False) As String
        If PI_Item Is Nothing Then PI_Item = ""
        Dim rtn As String = PI_Item
        rtn = rtn.Replace("'", "''")
        If PI_ToLower Then
            rtn = rtn.ToLower
        End If
        Return rtn
    End Function
#End Region

#End Region

#Region "Com06_CalcSiyoNissu"
    ''' <summary>
    ''' Days of use are the inclusive days from PI_FromYMD to PI_ToYmd minus the off-days in that
    ''' range, floored at zero. PI_OffYmd is a space-separated list of yyyymmdd dates compared as
    ''' strings, which orders correctly because they are fixed-width digits. For example, 20240101
    ''' to 20240110 with off-days "20240105 20240120" gives 10 - 1 = 9. A date listed twice is
    ''' counted twice.
    ''' </summary>
    Public Function Com06_CalcSiyoNissu(ByVal PI_FromYMD As String, _
                                        ByVal PI_ToYmd As String, _
                                        ByVal PI_OffYmd As String, _
                                        ByVal PI_DefaultNissu As Decimal, _
                                        ByVal PI_Type As Integer) As Decimal
        Dim rtn As Decimal = 0
        Dim siyoNissu As Decimal = 0        '総使用日数
        Dim offDay() As String
        Dim offCnt As Integer = 0
        Dim sErrMsg As String = ""
        Try
            ' An empty off-day list becomes a single "" entry. A "" entry, whether from this or
            ' from a double space, never lies between non-empty From and To strings, so it counts
            ' nothing.
            If PI_OffYmd = "" Then
                offDay = New String(0) {""}
            Else
                offDay = PI_OffYmd.Split(" ")
            End If
            ' Type 0 with no end date returns PI_DefaultNissu unchanged. Any other type with no
            ' end date shows a message and returns 0.
            If PI_Type = 0 Then
                If PI_ToYmd = "" Then
                    siyoNissu = PI_DefaultNissu
                    rtn = siyoNissu
                    Exit Try
                End If
            Else
                If PI_ToYmd = "" Then
                    'エラーメッセージ設定
                    sErrMsg = "期間Toが指定されていません"
                    Exit Try
                End If
            End If
            For i As Integer = 0 To offDay.Length - 1
                If PI_FromYMD <= offDay(i) And offDay(i) <= PI_ToYmd Then
                    offCnt = offCnt + 1
                End If
            Next
            ' A DATESTR_TYPE argument binds to the enum overload, which strips "/" and reads
            ' yyyymmdd. That overload does not catch, so a bad date lands in this method's Catch
            ' and 0 is returned.
            Dim fromDate As Date = Com06_ToDate(PI_FromYMD, DATESTR_TYPE.YMD)
            Dim toDate As Date = Com06_ToDate(PI_ToYmd, DATESTR_TYPE.YMD)
            siyoNissu = CInt(DateDiff(DateInterval.Day, fromDate, toDate) + 1) - offCnt
            If siyoNissu < 0 Then
                siyoNissu = 0
            End If

            rtn = siyoNissu
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function
#End Region

#Region "Com06_CalcNobeNissu"
    ''' <summary>
    ''' Counts the days from start to end inclusive. The result is 0 for a blank, invalid or
    ''' reversed pair. Both dates go through ToYMDFormat to yyyy/mm/dd so IsDate can check them and
    ''' the fixed-width strings compare in date order. For example, 20240101 to 20240131 gives 31,
    ''' and equal dates give 1.
    ''' </summary>
    Public Sub Com06_CalcNobeNissu(ByVal PI_StartYmd As String, _
                               ByVal PI_EndYmd As String, _
                               ByRef PO_NobeNissu As Decimal)
        Dim sErrMsg As String = ""
        Dim DD As Date
        Dim SD As Date
        Dim strSdate As String
        Dim strDdate As String
        Try
            '延べ日数
            PO_NobeNissu = 0

            If PI_StartYmd.Trim = "" OrElse PI_EndYmd.Trim = "" Then
                Exit Sub
            Else
                strSdate = ToYMDFormat(PI_StartYmd, FORMAT_DATE_TYPE.SLASH_YMD)
                strDdate = ToYMDFormat(PI_EndYmd, FORMAT_DATE_TYPE.SLASH_YMD)
                If IsDate(strSdate) AndAlso IsDate(strDdate) AndAlso strSdate <= strDdate Then
                    ' The already-validated yyyy/mm/dd text is converted to Date by VB's implicit
                    ' string-to-Date conversion.
                    SD = strSdate
                    DD = strDdate
                Else
                    Exit Sub
                End If
            End If

            ' For a DateDiff difference, DateInterval.DayOfYear counts days just as
            ' DateInterval.Day does.
            PO_NobeNissu = DateDiff(DateInterval.DayOfYear, SD, DD) + 1

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>延べ日数と、月極・日割の月数・日数</summary>
    Public Sub Com06_CalcNobeNissu(ByVal PI_StartYmd As String, ByVal PI_EndYmd As String, ByRef PO_NobeNissu As Decimal, ByRef PO_Tukisu As Decimal, ByRef PO_Nissu As Decimal)
        ' The two calculations run independently on the same dates, and each resets its own
        ' outputs, so a rejected range yields zeros in every output.
        Com06_CalcNobeNissu(PI_StartYmd, PI_EndYmd, PO_NobeNissu)
        Com06_CalcNissu_TukigimeKotei(PI_StartYmd, PI_EndYmd, PO_Tukisu, PO_Nissu)
    End Sub
#End Region

#Region "Com06_CalcYoteiNissu"
    '--------------------------------------------------------
    '予定使用月数及び使用日数算出
    '--------------------------------------------------------
    Public Sub Com06_CalcYoteiNissu(ByVal PI_HinSyuBnr As genmHinSyuBnr, _
                                ByVal PI_StartYmd As String, _
                                ByVal PI_EndYmd As String, _
                                ByRef PO_Tukisu As Decimal, _
                                ByRef PO_Nissu As Decimal, _
                                ByRef PO_NobeNissu As Decimal, _
                                ByVal PI_Simebi As Integer)
        ' The total day count is always filled in, and the split then depends on PI_HinSyuBnr. The
        ' daily and lump-sum types get days only, Rent_TukigimeOnly gets months only, and
        ' Rent_TukigimeHiwariNew gets months plus leftover days. Any other value keeps months and
        ' days at 0.
        Dim sErrMsg As String = ""
        Dim DD As Date
        Dim SD As Date

        Try

            Dim strSdate As String
            Dim strDdate As String

            Dim wkDate2 As String
            Dim uCnt As Integer
            Dim wkDD As Date
            Dim wkSD As Date

            ' All outputs are cleared first, so every early Exit Sub leaves zeros.
            PO_Tukisu = 0
            PO_Nissu = 0
            PO_NobeNissu = 0

            If PI_StartYmd.Trim = "" OrElse PI_EndYmd.Trim = "" Then
                Exit Sub
            Else
                strSdate = ToYMDFormat(PI_StartYmd, FORMAT_DATE_TYPE.SLASH_YMD)
                strDdate = ToYMDFormat(PI_EndYmd, FORMAT_DATE_TYPE.SLASH_YMD)
                If IsDate(strSdate) AndAlso IsDate(strDdate) AndAlso strSdate <= strDdate Then
                    SD = strSdate
                    DD = strDdate
                Else
                    Exit Sub
                End If
            End If

            PO_NobeNissu = DateDiff(DateInterval.DayOfYear, SD, DD) + 1

            Select Case PI_HinSyuBnr
                ' These three types are counted purely in days: 20240101 to 20240110 gives 0
                ' months and 10 days.
                Case genmHinSyuBnr.Rent_Ikkatu, genmHinSyuBnr.Rent_Higime, genmHinSyuBnr.Rent_HigimeIkkatu
                    PO_Tukisu = 0
                    PO_Nissu = PO_NobeNissu
                    Exit Sub
            End Select

            If PI_HinSyuBnr = genmHinSyuBnr.Rent_TukigimeOnly Then
                '月極の場合
                PO_Nissu = 0
                ' With no closing day, the count is the calendar month difference plus one when
                ' the end day is on or after the start day. For example, 20240115 to 20240314
                ' gives 2, and 20240115 to 20240315 gives 3.
                If PI_Simebi = 0 Then
                    uCnt = DateDiff(DateInterval.Month, SD, DD)
                    If SD.Day <= DD.Day Then
                        uCnt = uCnt + 1
                    End If
                    PO_Tukisu = uCnt
                Else

                    ' With a closing day, the count starts at 1 for the opening period. One is
                    ' added for each closing date strictly after the start and strictly before the
                    ' end. Closing dates are yyyymm plus a two-digit PI_Simebi, passed through
                    ' Com06_99toDD so that 99 means month-end. For example, start 20240110, end
                    ' 20240320, day 20: 20240120 and 20240220 count, and 20240320 ends the loop,
                    ' so the result is 3.
                    PO_Tukisu = 1
                    wkDate2 = Com06_99toDD(PI_StartYmd.Substring(0, 6) & PI_Simebi.ToString("00"))

                    ' This is a string comparison against the raw PI_EndYmd, so the end date must
                    ' be yyyymmdd without slashes for the order to hold.
                    Do While wkDate2 < PI_EndYmd
                        If PI_StartYmd < wkDate2 Then
                            PO_Tukisu = PO_Tukisu + 1
                        End If
                        ' December rolls over to January of the next year. Because & binds more
                        ' loosely than +, the year is incremented before concatenation, so
                        ' 20241220 becomes 20250120.
                        If wkDate2.Substring(4, 2) = "12" Then
                            wkDate2 = CInt(wkDate2.Substring(0, 4)) + 1 & "01" & PI_Simebi.ToString("00")
                        Else
                            wkDate2 = wkDate2.Substring(0, 4) & (CInt(wkDate2.Substring(4, 2)) + 1).ToString("00") & PI_Simebi.ToString("00")
                        End If
                        wkDate2 = Com06_99toDD(wkDate2)
                    Loop

                End If

            ElseIf PI_HinSyuBnr = genmHinSyuBnr.Rent_TukigimeHiwariNew Then
                '月極・日割の場合
                uCnt = DateDiff(DateInterval.Month, SD, DD)
                ' uCnt is the month difference, plus one when the end day is after the start day.
                ' wkSD is the start shifted by uCnt months, and wkDD, the day before it, is where
                ' uCnt whole months would end. The Select below then settles months and leftover
                ' days.
                If SD.Day < DD.Day Then
                    uCnt = uCnt + 1
                End If
                wkSD = DateAdd(DateInterval.Month, uCnt, SD)
                wkDD = DateAdd(DateInterval.DayOfYear, -1, wkSD)
                ' If DD equals wkDD there are exact months: 20240115 to 20240314 gives 2 months
                ' and 0 days. If DD is before wkDD, one month is taken back: 20240115 to 20240320
                ' gives uCnt 3, then 2 months plus 03/15 to 03/20, 6 days. Otherwise, as when
                ' AddMonths clamps: 20240131 to 20240229 gives wkSD 02/29, so 1 month and 1 day.
                Select Case DD
                    Case wkDD
                        PO_Tukisu = uCnt
                        PO_Nissu = 0
                    Case Is < wkDD
                        uCnt = uCnt - 1
                        PO_Tukisu = uCnt
                        ' With no whole month, the days equal the full inclusive count: 20240115
                        ' to 20240120 gives 0 months and 6 days.
                        If uCnt = 0 Then
                            PO_Nissu = PO_NobeNissu
                        Else
                            wkSD = DateAdd(DateInterval.Month, uCnt, SD)
                            PO_Nissu = DateDiff(DateInterval.DayOfYear, wkSD, DD) + 1
                        End If
                    Case Else
                        PO_Tukisu = uCnt
                        PO_Nissu = DateDiff(DateInterval.DayOfYear, wkSD, DD) + 1
                End Select
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "Com06_CalcNissu_TukigimeKotei"
    ''' <summary>
    ''' Splits a period into months and leftover days by the same rule as the Rent_TukigimeHiwariNew
    ''' branch of Com06_CalcYoteiNissu, without any type switch. The total day count stays local and
    ''' is used only when there is no whole month. Blank, invalid or reversed dates give zeros.
    ''' </summary>
    Public Sub Com06_CalcNissu_TukigimeKotei(ByVal PI_StartYmd As String, _
                                ByVal PI_EndYmd As String, _
                                ByRef PO_Tukisu As Decimal, _
                                ByRef PO_Nissu As Decimal)
        Dim sErrMsg As String = ""
        Dim DD As Date
        Dim SD As Date
        Dim strSdate As String
        Dim strDdate As String

        Dim uCnt As Integer
        Dim wkDD As Date
        Dim wkSD As Date
        Dim totalNobeNissu As Decimal = 0

        Try
            PO_Tukisu = 0
            PO_Nissu = 0

            If PI_StartYmd.Trim = "" OrElse PI_EndYmd.Trim = "" Then
                Exit Sub
            Else
                strSdate = ToYMDFormat(PI_StartYmd, FORMAT_DATE_TYPE.SLASH_YMD)
                strDdate = ToYMDFormat(PI_EndYmd, FORMAT_DATE_TYPE.SLASH_YMD)
                If IsDate(strSdate) AndAlso IsDate(strDdate) AndAlso strSdate <= strDdate Then
                    SD = strSdate
                    DD = strDdate
                Else
                    Exit Sub
                End If
            End If

            totalNobeNissu = DateDiff(DateInterval.DayOfYear, SD, DD) + 1

            '月極・日割の場合
            uCnt = DateDiff(DateInterval.Month, SD, DD)
            If SD.Day < DD.Day Then
                uCnt = uCnt + 1
            End If
            wkSD = DateAdd(DateInterval.Month, uCnt, SD)
            wkDD = DateAdd(DateInterval.DayOfYear, -1, wkSD)
            Select Case DD
                Case wkDD
                    PO_Tukisu = uCnt
                    PO_Nissu = 0
                Case Is < wkDD
                    uCnt = uCnt - 1
                    PO_Tukisu = uCnt
                    If uCnt = 0 Then
                        PO_Nissu = totalNobeNissu
                    Else
                        wkSD = DateAdd(DateInterval.Month, uCnt, SD)
                        PO_Nissu = DateDiff(DateInterval.DayOfYear, wkSD, DD) + 1
                    End If
                Case Else
                    PO_Tukisu = uCnt
                    PO_Nissu = DateDiff(DateInterval.DayOfYear, wkSD, DD) + 1
            End Select

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "CalcNissu_UriSir"
    ''' <summary>
    ''' Splits a period by type. Rent_Ikkatu and the two Higime types get days only.
    ''' Rent_TukigimeOnly gets the calendar month count, where one is added when the end day is on
    ''' or after the start day, with no closing-day option. Rent_TukigimeHiwariNew uses the same
    ''' month-and-day split as Com06_CalcNissu_TukigimeKotei. All three outputs, the optional
    ''' PO_TotalSiyoNissu included, are reset to 0 first.
    ''' </summary>
    Public Sub CalcNissu_UriSir(ByVal PI_HinSyuBnr As genmHinSyuBnr, _
                                ByVal PI_StartYmd As String, _
                                ByVal PI_EndYmd As String, _
                                ByRef PO_Tukisu As Decimal, _
                                ByRef PO_Nissu As Decimal, _
                                Optional ByRef PO_TotalSiyoNissu As Decimal = 0)
        Dim sErrMsg As String = ""
        Dim DD As Date
        Dim SD As Date
        Dim totalNobeNissu As Decimal = 0
        Dim strSdate As String
        Dim strDdate As String

        Dim uCnt As Integer
        Dim wkDD As Date
        Dim wkSD As Date

        Try

            PO_Tukisu = 0
            PO_Nissu = 0
            PO_TotalSiyoNissu = 0

            If PI_StartYmd.Trim = "" OrElse PI_EndYmd.Trim = "" Then
                Exit Sub
            Else
                strSdate = ToYMDFormat(PI_StartYmd, FORMAT_DATE_TYPE.SLASH_YMD)
                strDdate = ToYMDFormat(PI_EndYmd, FORMAT_DATE_TYPE.SLASH_YMD)
                If IsDate(strSdate) AndAlso IsDate(strDdate) AndAlso strSdate <= strDdate Then
                    SD = strSdate
                    DD = strDdate
                Else
                    Exit Sub
                End If
            End If

            totalNobeNissu = DateDiff(DateInterval.DayOfYear, SD, DD) + 1

            Select Case PI_HinSyuBnr

                Case genmHinSyuBnr.Rent_Ikkatu

                    PO_Tukisu = 0
                    PO_Nissu = totalNobeNissu
                    Exit Sub

                Case genmHinSyuBnr.Rent_Higime, genmHinSyuBnr.Rent_HigimeIkkatu

                    PO_Tukisu = 0
                    PO_Nissu = totalNobeNissu
                    Exit Sub

                Case genmHinSyuBnr.Rent_TukigimeOnly

                    '月極の場合
                    PO_Nissu = 0

                    If PI_StartYmd <= PI_EndYmd Then
                        uCnt = DateDiff(DateInterval.Month, SD, DD)
                        If SD.Day <= DD.Day Then
                            uCnt = uCnt + 1
                        End If
                        PO_Tukisu = uCnt
                    End If

                Case genmHinSyuBnr.Rent_TukigimeHiwariNew

                    '月極・日割の場合
                    uCnt = DateDiff(DateInterval.Month, SD, DD)
                    If SD.Day < DD.Day Then
                        uCnt = uCnt + 1
                    End If
                    wkSD = DateAdd(DateInterval.Month, uCnt, SD)
                    wkDD = DateAdd(DateInterval.DayOfYear, -1, wkSD)
                    Select Case DD
                        Case wkDD
                            PO_Tukisu = uCnt
                            PO_Nissu = 0
                        Case Is < wkDD
                            uCnt = uCnt - 1
                            PO_Tukisu = uCnt
                            If uCnt = 0 Then
                                PO_Nissu = totalNobeNissu
                            Else
                                wkSD = DateAdd(DateInterval.Month, uCnt, SD)
                                PO_Nissu = DateDiff(DateInterval.DayOfYear, wkSD, DD) + 1
                            End If
                        Case Else
                            PO_Tukisu = uCnt
                            PO_Nissu = DateDiff(DateInterval.DayOfYear, wkSD, DD) + 1
                    End Select
            End Select

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージの表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' DB用メソッド
    ''' DBから取得した値がNULLの場合はゼロを返す
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConvertEmptyToZero(ByVal obj As Object) As Decimal

        ' Returns 0 for Nothing, DBNull, empty text and non-numeric values, and CDec of the value
        ' otherwise. For example, "12.5" gives 12.5 and "abc" gives 0. The Nothing and DBNull
        ' checks come first, so ToString is never called on Nothing.
        If obj IsNot Nothing AndAlso Not IsDBNull(obj) AndAlso Not obj.ToString.Equals(String.Empty) AndAlso IsNumeric(obj) Then
            Return CDec(obj)
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' 日付変換ユーティリティ
    ''' </summary>
    ''' <param name="objValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ToYMDFormat(ByVal objValue As Object, ByVal type As FORMAT_DATE_TYPE) As String

        ' Reads the value's text as yyyymmdd and slices fixed positions without validating the
        ' date. For example, "20240229" with SLASH_YMD gives "2024/02/29". Nothing, DBNull or
        ' blank text gives "". Text too short for the slices makes Substring throw, and that is
        ' caught and returns "" with no message box.
        Dim sbValue As New System.Text.StringBuilder
        Dim strValue As String = String.Empty

        Try

            '値がNULLもしくは空白でない場合のみ変換する
            If objValue IsNot Nothing AndAlso Not IsDBNull(objValue) AndAlso objValue.ToString.Trim <> "" Then
                Select Case type
                    Case FORMAT_DATE_TYPE.JP_YMD
                        strValue = objValue.ToString
                        sbValue.AppendFormat("{0}年{1}月{2}日", strValue.Substring(0, 4), strValue.Substring(4, 2), strValue.Substring(6, 2))

                    Case FORMAT_DATE_TYPE.JP_2YMD
                        strValue = objValue.ToString
                        ' JP_2YMD also accepts 6-character yymmdd: "240229" gives "24年02月29日". An
                        ' 8-character value has its century dropped.
                        If strValue.Length = 6 Then
                            sbValue.AppendFormat("{0}年{1}月{2}日", strValue.Substring(0, 2), strValue.Substring(2, 2), strValue.Substring(4, 2))
                        Else
                            sbValue.AppendFormat("{0}年{1}月{2}日", strValue.Substring(2, 2), strValue.Substring(4, 2), strValue.Substring(6, 2))
                        End If

                    Case FORMAT_DATE_TYPE.JP_YM
                        strValue = objValue.ToString
                        sbValue.AppendFormat("{0}年{1}月", strValue.Substring(0, 4), strValue.Substring(4, 2))

                    Case FORMAT_DATE_TYPE.JP_MD
                        strValue = objValue.ToString
                        sbValue.AppendFormat("{0}月{1}日", strValue.Substring(4, 2), strValue.Substring(6, 2))

                    Case FORMAT_DATE_TYPE.JP_M
                        strValue = objValue.ToString
                        sbValue.AppendFormat("{0}月", strValue.Substring(4, 2))

                    Case FORMAT_DATE_TYPE.DOT_YMD
                        strValue = objValue.ToString
                        sbValue.AppendFormat("{0}.{1}.{2}", strValue.Substring(0, 4), strValue.Substring(4, 2), strValue.Substring(6, 2))

                    Case FORMAT_DATE_TYPE.DOT_2YMD
                        strValue = objValue.ToString
                        sbValue.AppendFormat("{0}.{1}.{2}", strValue.Substring(2, 2), strValue.Substring(4, 2), strValue.Substring(6, 2))

                    Case FORMAT_DATE_TYPE.DOT_YM
                        strValue = objValue.ToString
                        sbValue.AppendFormat("{0}.{1}", strValue.Substring(0, 4), strValue.Substring(4, 2))

                    Case FORMAT_DATE_TYPE.DOT_MD
                        strValue = objValue.ToString
                        sbValue.AppendFormat("{0}.{1}", strValue.Substring(4, 2), strValue.Substring(6, 2))

                    Case FORMAT_DATE_TYPE.SLASH_YMD
                        strValue = objValue.ToString
                        sbValue.AppendFormat("{0}/{1}/{2}", strValue.Substring(0, 4), strValue.Substring(4, 2), strValue.Substring(6, 2))

                    Case FORMAT_DATE_TYPE.SLASH_2YMD
                        strValue = objValue.ToString
                        sbValue.AppendFormat("{0}/{1}/{2}", strValue.Substring(2, 2), strValue.Substring(4, 2), strValue.Substring(6, 2))

                    Case FORMAT_DATE_TYPE.SLASH_YM
                        strValue = objValue.ToString
                        sbValue.AppendFormat("{0}/{1}", strValue.Substring(0, 4), strValue.Substring(4, 2))

                    Case FORMAT_DATE_TYPE.SLASH_MD
                        strValue = objValue.ToString
                        sbValue.AppendFormat("{0}/{1}", strValue.Substring(4, 2), strValue.Substring(6, 2))
                    Case Else
                        Return String.Empty
                End Select
            Else
                Return String.Empty
            End If

            Return sbValue.ToString

        Catch ex As Exception
            ex = Nothing
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' 日付型から曜日を返す
    ''' </summary>
    ''' <param name="dtYMD">日付型日付</param>
    ''' <returns>曜日</returns>
    ''' <remarks></remarks>
    Public Function GetWeekDay(ByVal dtYMD As Date) As String

        ' Returns the Japanese weekday character in parentheses, such as "(月)" for Monday. All
        ' seven DayOfWeek values are covered, so the result is never empty.
        Dim strDayOfWeek As String = String.Empty

        Select Case dtYMD.DayOfWeek
            Case DayOfWeek.Monday
                strDayOfWeek = "(月)"
            Case DayOfWeek.Tuesday
                strDayOfWeek = "(火)"
            Case DayOfWeek.Wednesday
                strDayOfWeek = "(水)"
            Case DayOfWeek.Thursday
                strDayOfWeek = "(木)"
            Case DayOfWeek.Friday
                strDayOfWeek = "(金)"
            Case DayOfWeek.Saturday
                strDayOfWeek = "(土)"
            Case DayOfWeek.Sunday
                strDayOfWeek = "(日)"
        End Select

        Return strDayOfWeek

    End Function

    ''' <summary>
    ''' null文字列を空白に置換する
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ConvertNullToStrEmpty(ByVal obj As Object) As String

        ' Nothing and DBNull both map to ""; any other value goes through CStr.
        If obj Is Nothing OrElse IsDBNull(obj) Then
            Return String.Empty
        Else
            Return CStr(obj)
        End If

    End Function

    ''' <summary>
    ''' 数値を通貨数値へ変換する
    ''' </summary>
    ''' <param name="objValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ToCurrency(ByVal objValue As Object) As String

        ' Non-numeric input gives "0". Because of the lookbehind, digits after a decimal point are
        ' not grouped, so "1234.5678" gives "1,234.5678".
        Dim strCurrency As String = Nothing

        If IsNumeric(objValue) Then

            ' Inserts a comma after each digit run before any decimal point that is followed by a
            ' multiple of three digits up to a non-digit, so "-1234567" gives "-1,234,567".
            If Not (CStr(objValue) = "") Or IsNothing(objValue) Then
                'ex:「1234567890」→「1,234,567,890」
                strCurrency = System.Text.RegularExpressions.Regex.Replace(CStr(objValue), "(?<!\.\d*)\d+?(?=(?:\d{3})+(?!\d))", "$&,")
            End If

        Else
            strCurrency = "0"

        End If

        Return strCurrency

    End Function

    ''' <summary>
    ''' 空白チェック
    ''' </summary>
    ''' <param name="objValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function isNull(ByVal objValue As Object) As Boolean

        ' The order of checks matters. Nothing gives True, and anything IsNumeric accepts, numeric
        ' strings included, gives False. A String is tested with Is against String.Empty, a
        ' reference comparison, and DBNull gives True. Whitespace-only strings and all other
        ' objects give False.
        Dim result As Boolean = False

        'null
        If objValue Is Nothing Then
            Return True
        End If

        '数値
        If IsNumeric(objValue) Then
            Return False
        End If

        'String.Empty
        If objValue.GetType.Equals(GetType(String)) Then
            If objValue Is String.Empty Then
                Return True
            End If
        End If

        'DBNull.Value
        If DBNull.Value.Equals(objValue) Then
            result = True
            Return result
        End If

        Return result

    End Function

    ''' <summary>
    ''' 文字列から日付に変換...文字列内の「/」は取り除いて変換します。
    ''' </summary>
    ''' <param name="strValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Com06_ToDate(ByVal strValue As String, ByVal PI_Type As DATESTR_TYPE) As Date

        ' The text is parsed according to PI_Type, and input too short for the layout returns the
        ' default Date (0001/01/01 00:00:00). There is no Try, so non-numeric parts or impossible
        ' dates throw to the caller. With YMD, "2024/02/29" is stripped to "20240229" and read as
        ' 2024/02/29.
        Dim rtnDate As New Date()

        Select Case PI_Type
            Case DATESTR_TYPE.ALL
                If strValue.Trim.Length >= 19 Then
                    rtnDate = New Date(CInt(strValue.Substring(0, 4)), _
                                       CInt(strValue.Substring(5, 2)), _
                                       CInt(strValue.Substring(8, 2)), _
                                       CInt(strValue.Substring(11, 2)), _
                                       CInt(strValue.Substring(14, 2)), _
                                       CInt(strValue.Substring(17, 2)))
                End If
            Case DATESTR_TYPE.SLASH_YMD
                If strValue.Trim.Length >= 10 Then
                    rtnDate = New Date(CInt(strValue.Substring(0, 4)), _
                                       CInt(strValue.Substring(5, 2)), _
                                       CInt(strValue.Substring(8, 2)))
                End If
            Case Else
                If strValue.Trim.Length >= 8 Then
                    strValue = strValue.Replace("/", "")
                    rtnDate = New Date(CInt(strValue.Substring(0, 4)), _
                                       CInt(strValue.Substring(4, 2)), _
                                       CInt(strValue.Substring(6, 2)))

                End If
        End Select

        Return rtnDate

    End Function

    ''' <summary>
    ''' スペースフォーマット
    ''' </summary>
    ''' <param name="objValue"></param>
    ''' <param name="intLength"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ToSpaceFormat(ByVal objValue As Object, ByVal intLength As Integer) As String

        Dim strValue As String = String.Empty

        Try

            'nullの場合
            If isNull(objValue) Then
                Return strValue
            End If

            ' The text is right-aligned to intLength and cut to its first intLength characters
            ' when longer. For example, "123" with 5 gives "  123", and "123456" with 3 gives
            ' "123". A value isNull treats as empty gives "", and a negative length throws inside
            ' and also gives "".
            strValue = CStr(objValue).PadLeft(intLength).Substring(0, intLength)

            Return strValue

        Catch ex As Exception
            strValue = String.Empty
            Return strValue
        End Try

    End Function

    ''' <summary>
    ''' ゼロフォーマット
    ''' </summary>
    ''' <param name="objValue"></param>
    ''' <param name="intLength"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ToZeroFormat(ByVal objValue As Object, ByVal intLength As Integer) As String

        Dim strValue As String = String.Empty

        Try

            'nullの場合
            If isNull(objValue) Then
                Return strValue
            End If

            ' The value is converted with CInt, which rounds halves to even, and then zero-padded
            ' by the D format. For example, "42" with 5 gives "00042", and "2.5" with 5 gives
            ' "00002". A longer value is not cut: 123456 with 3 stays "123456". Non-numeric input
            ' throws and gives "".
            strValue = String.Format("{0:D" & intLength & "}", CInt(objValue))

            Return strValue

        Catch ex As Exception
            strValue = String.Empty
            Return strValue
        End Try

    End Function

    ''' <summary>
    ''' 有効桁を返却
    ''' </summary>
    ''' <param name="strValue"></param>
    ''' <param name="intKeta"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ToEffectiveDigit(ByVal strValue As String, ByVal intKeta As Integer) As String

        ' The path depends on the digits after the decimal point in the text. If they are absent
        ' or all zero and intKeta > 0, the text of the rounded value is padded on the right with
        ' spaces to its length plus 1 plus intKeta. Otherwise the rounded value is formatted with
        ' F and intKeta, so a rounded 1.5 with 2 gives "1.50". Rounding is done by
        ' Com07.COM07_RoundDecimal with UpDown.
        Dim dec As Decimal = 0
        Dim ketaLength As Integer = 0

        '小数以下の値を取り出す。
        dec = CDec(GetAfterDecimalPointValue(strValue))

        '小数以下の値が0の場合、文字列に変換して返す。
        If (dec.Equals(0)) AndAlso (intKeta > 0) Then
            '小数第一位が値ゼロの為、補正
            ketaLength = CStr(Com07.COM07_RoundDecimal(CDbl(strValue), intKeta, Com07.Com07_RoundKbn.UpDown, False)).Length + 1
            Return CStr(Com07.COM07_RoundDecimal(CDbl(strValue), intKeta, Com07.Com07_RoundKbn.UpDown, False)).PadRight(ketaLength + intKeta).Substring(0, ketaLength + intKeta)
        Else
            dec = CDec(Com07.COM07_RoundDecimal(CDbl(strValue), intKeta, Com07.Com07_RoundKbn.UpDown, False))
            Return dec.ToString("F" & CStr(intKeta))
        End If

    End Function

    ''' <summary>
    ''' 元データ値あれば有効桁を返却、なければ空白を返却
    ''' </summary>
    ''' <param name="strValue"></param>
    ''' <param name="intKeta"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ToEffectiveDigit_Zero(ByVal strValue As String, ByVal intKeta As Integer) As String

        Dim dec As Decimal = 0
        Dim ketaLength As Integer = 0

        '小数以下の値を取り出す。
        dec = CDec(GetAfterDecimalPointValue(strValue))
        ' The rounded value is always formatted with intKeta decimals, so, unlike
        ' ToEffectiveDigit, a whole-number input is shown with trailing zeros.
        dec = CDec(Com07.COM07_RoundDecimal(CDbl(strValue), intKeta, Com07.Com07_RoundKbn.UpDown, False))
        Return dec.ToString("F" & CStr(intKeta))

    End Function

    ''' <summary>
    ''' 小数点以下の値を返す
    ''' </summary>
    ''' <param name="strValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetAfterDecimalPointValue(ByVal strValue As String) As String

        ' Copies the characters after the first "." one at a time; text with no "." gives "0". For
        ' example, "12.345" gives "345", and "12.000" gives "000", which CDec reads as 0, so
        ' ToEffectiveDigit treats that value as a whole number.
        Dim dotpoint As Integer = 0
        Dim result As New System.Text.StringBuilder

        '「.」文字位置を調査
        dotpoint = strValue.IndexOf(".")

        If dotpoint = -1 Then
            Return "0"
        Else
            If dotpoint > -1 Then
                For i As Integer = 0 To strValue.Substring(dotpoint + 1).Length - 1
                    result.Append(strValue.Substring(i + 1 + dotpoint, 1))
                Next
            End If
        End If

        Return result.ToString

    End Function

    ''' <summary>
    ''' バイト数を文字列の長さに変換する。
    ''' </summary>
    ''' <param name="Target">調査対象(Byte/全角は2と換算)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetByteLength(ByVal Target As String) As Integer

        ' Counts Shift_JIS bytes, so full-width characters count 2 and ASCII counts 1: "aあ" gives
        ' 3.
        Dim er As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Return er.GetByteCount(Target)

    End Function

    ''' <summary>
    ''' 文字列をトークンで分割しArrayListへ格納する。空文字の要素は除去する。
    ''' </summary>
    ''' <param name="strValue"></param>
    ''' <param name="strToken"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function tokenStr(ByVal strValue As String, ByVal strToken As String) As ArrayList

        ' Each character of strToken is a separate delimiter. Empty pieces are dropped, and the
        ' others are kept untrimmed. For example, "a,,b;c" with ",;" gives a, b and c.
        Dim alResult As ArrayList
        Dim token() As Char = strToken.ToCharArray
        Dim strResult() As String = strValue.Split(token)

        alResult = New ArrayList

        For intLoop As Integer = 0 To strResult.Length - 1
            ' 空文字は除く
            If Not strResult(intLoop).Equals(String.Empty) Then
                alResult.Add(strResult(intLoop))
            End If
        Next

        Return alResult

    End Function

#End Region

    ''' <summary>コードに使える文字(a～z、A～Z、0～9、+ - $ % \ , .)だけか</summary>
    Public Function Com06_IsCdVal(ByVal PI_Str As String) As Boolean
        ' The * quantifier lets the empty string match, so "" returns True. "AB-12" passes, and
        ' "AB 12" fails because a space is not in the set.
        Return System.Text.RegularExpressions.Regex.IsMatch(PI_Str, "^[a-zA-Z0-9+\-$%\\,.]*$")
    End Function

    ''' <summary>全銀協の文字(0～9、A～Z、半角カナ、空白、( ) . - / \ , 「 」)だけか</summary>
    Public Function Com06_IsZenginString(ByVal PI_Str As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(PI_Str, "^[0-9A-Z\uFF66\uFF71-\uFF9F ().\-/\\,\uFF62\uFF63]*$")
    End Function

End Module
