' Shared helpers for INI settings, path splitting and joining, folder and file existence checks,
' and delimited text import. Each Com05_ function returns an Integer status and keeps details of
' the last failure in m_errCom05. The codes are 0 for success, 15 for nothing found, -50 for a bad
' argument, an unsplittable path or an unreadable INI value, and -255 when an exception was
' caught, plus a few codes specific to one function. INI access goes through the ANSI kernel32
' profile functions declared here. Com05_ReadTextAll reads a whole Shift_JIS file and splits it
' into rows of fields.
Option Strict Off
Option Explicit On

Public Module Com05

    ''' <summary>
    ''' Holds the text of the last failure: a short message for argument or lookup failures, or a
    ''' timestamped block with message, source and stack trace when an exception is caught. The path
    ''' and existence checks clear it on entry, but Com05_IniGet, Com05_IniSet and Com05_ReadTextAll
    ''' do not, so an older message can remain after they succeed.
    ''' </summary>
    Public m_errCom05 As String

    'ini読み込み時のフレームの取り扱い
    Public Enum Com05_FrameDef
        ''' <summary>
        ''' These values select which quote characters Com05_ReadTextAll strips; None leaves lines
        ''' untouched.
        ''' </summary>
        None = 0        'そのまま
        SingleQuot = 1  'シングルクォート[']を除去
        DoubleQuot = 2  'ダブルクォート["]を除去
        Both = 3        '両方除去
    End Enum

#Region "windowファイル"

    'ini読み込み
    ' Strings the API only reads go as plain LPStr: under Mono a ByVal String of a Declare is copied back after the
    ' call, and that copy fails on multibyte text (the default "??不明??").
    Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" _
                                              Alias "GetPrivateProfileStringA" _
                                            (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpAppName As String, _
                                             <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, _
                                             <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpDefault As String, _
                                             ByVal lpReturnedString As String, _
                                             ByVal nSize As Integer, _
                                             <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Reads one INI value into PO_Value. It returns 0 on success, 15 when the API copies no
    ''' characters, -50 when the result begins with the default text, and -255 when an exception is
    ''' caught. PO_Value is written only when the result is 0.
    ''' </summary>
    Public Function Com05_IniGet(ByVal PI_FileName As String, _
                                 ByVal PI_Section As String, _
                                 ByVal PI_Key As String, _
                                 ByRef PO_Value As String) As Integer


        Dim lngRtn As Integer
        Dim strRtnBuff As String
        Dim MyReader As System.IO.StreamReader = Nothing
        Com05_IniGet = -255

        Try

            ' The 255-character buffer lets the API write at most 254 characters plus the
            ' terminating null, so longer values are cut short. As a ByVal String of a Declare, it
            ' is handed to the API as a writable ANSI buffer and copied back into strRtnBuff.
            strRtnBuff = Space(255)
            ' The default text acts as a sentinel: when the value cannot be read, the API copies
            ' it into the buffer instead, and the check below turns that into -50.
            lngRtn = GetPrivateProfileString(PI_Section, PI_Key, "??不明??", strRtnBuff, Len(strRtnBuff), PI_FileName)

            If lngRtn = 0 Then
                'セクションorキーなし
                Com05_IniGet = 15
                Exit Try
            End If

            ' Comparing only the leading characters works because the rest of the buffer holds
            ' padding or a null after the copied text.
            If Left(strRtnBuff, Len("??不明??")) = "??不明??" Then
                'IniFileなし
                Com05_IniGet = -50
                Exit Try
            End If

            ' When the copied-back buffer contains a null, the value ends there; otherwise the
            ' first lngRtn characters are taken. For a stored value "abc", both paths yield "abc".
            If InStr(1, strRtnBuff, vbNullChar) = 0 Then
                PO_Value = Mid(strRtnBuff, 1, lngRtn)
            Else
                PO_Value = Mid(strRtnBuff, 1, InStr(1, strRtnBuff, vbNullChar) - 1)
            End If

            Com05_IniGet = 0

            Exit Try

        Catch ex As Exception
            ' Any exception leaves the result at -255 and stores a timestamped report; every
            ' function in this module builds the same block.
            m_errCom05 = "------- " & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "------- " & vbCrLf
            m_errCom05 = m_errCom05 & "[Message]     " & ex.Message & vbCrLf
            m_errCom05 = m_errCom05 & "[Source]      " & ex.Source & vbCrLf
            m_errCom05 = m_errCom05 & "[StackTrace]  " & vbCrLf & ex.StackTrace & vbCrLf
            Exit Try

        Finally

        End Try


    End Function


    'ini書き込み
    Public Declare Function WritePrivateProfileString _
            Lib "KERNEL32.DLL" _
            Alias "WritePrivateProfileStringA" _
    (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpAppName As String, _
     <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, _
     <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpString As String, _
     <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    '**********************************************************************************
    '   プロシージャ名  ：Com05_IniSet
    '
    '   機能            ：windowsINIファイルへのセクション+キー+バリュー追加
    '   戻り値          ：0   : 正常終了
    '                     -10 : 追加失敗
    '                     その他 error
    '   引き数          ：PI_FileName バリューを追加するウインドウズｉｎiファイルパス
    '                   ：PI_Section バリューを設定するセクション
    '                   ：PI_Key     バリューを設定するキー
    '                   ：PI_Value     バリュー
    '   備考            ：
    '**********************************************************************************
    Public Function Com05_IniSet(ByVal PI_FileName As String, _
                               ByVal PI_Section As String, _
                               ByVal PI_Key As String, _
                               ByVal PI_Value As String) As Integer

        Dim lngRtn As Integer

        ' The result stays -255 only when an exception is caught.
        Com05_IniSet = -255

        Try
            ' An empty key is sent as a null pointer, which the Win32 API treats as a request to
            ' delete the whole section. A Nothing PI_Value likewise deletes just that key.
            If PI_Key = "" Then
                PI_Key = Nothing
            End If

            lngRtn = WritePrivateProfileString(PI_Section, PI_Key, PI_Value, PI_FileName)

            ' The API returns zero on failure, which is reported as -10.
            If lngRtn = 0 Then
                Com05_IniSet = -10
                Exit Try
            End If

            Com05_IniSet = 0

            'エラー処理
        Catch ex As Exception
            m_errCom05 = "------- " & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "------- " & vbCrLf
            m_errCom05 = m_errCom05 & "[Message]     " & ex.Message & vbCrLf
            m_errCom05 = m_errCom05 & "[Source]      " & ex.Source & vbCrLf
            m_errCom05 = m_errCom05 & "[StackTrace]  " & vbCrLf & ex.StackTrace & vbCrLf
            Exit Try

        Finally
        End Try

    End Function


#End Region

#Region "フォルダ｜ファイル"

    '**********************************************************************************
    '   プロシージャ名  ：Com05_PathSeparate
    '
    '   機能            ：パスを【ディレクトリ】と【ファイル名】に分割
    '   戻り値          ：0   : 正常終了
    '                     -50 : 分割できないパス（ルートフォルダ）指定
    '                     その他 error
    '   引き数          ：PI_path 入力：任意のパス（ファイル名含む）
    '                   ：PO_DirNm  出力：ディレクトリ
    '                   ：PO_FileNm 出力：ファイル名
    '   備考            ：
    '**********************************************************************************
    Public Function Com05_PathSeparate(ByVal PI_Path As String, _
                                       ByRef PO_DirNm As String, _
                                       ByRef PO_FileNm As String) As Integer

        m_errCom05 = ""
        Com05_PathSeparate = -255

        Try
            ' Both outputs are cleared first. On a -50 result after the split, PO_FileNm can still
            ' hold a name.
            PO_DirNm = ""
            PO_FileNm = ""

            If Trim(PI_Path) = "" Then
                m_errCom05 = "PI_pathが指定されていません"
                Com05_PathSeparate = -50
                Exit Try
            End If

            Dim strPath As String

            ' A single trailing backslash is removed so that a folder path splits into parent and
            ' last folder. "C:\work\out\" becomes "C:\work\out", giving "C:\work" and "out". The
            ' backslash is kept when it is the only one, so "C:\" stays a root.
            If PI_Path.EndsWith("\") AndAlso PI_Path.IndexOf("\") <> PI_Path.Length - 1 Then
                strPath = PI_Path.Substring(0, PI_Path.Length - 1)
            Else
                strPath = PI_Path
            End If

            ' GetDirectoryName returns Nothing for a root such as "C:\", hence the Nothing check
            ' below.
            PO_DirNm = System.IO.Path.GetDirectoryName(strPath)
            PO_FileNm = System.IO.Path.GetFileName(strPath)

            If PO_DirNm Is Nothing Then
                PO_DirNm = ""
            End If

            ' A bare name such as "abc.txt" has no directory, and a root has no file name; both
            ' give -50.
            If PO_DirNm = "" Or PO_FileNm = "" Then
                'PI_Pathに分割できないパス（ルートフォルダ）が指定された
                m_errCom05 = "PI_pathに分割できないパス（ルートフォルダ）が指定されました。"
                Com05_PathSeparate = -50
                Exit Try
            End If

            Com05_PathSeparate = 0

            'エラー処理
        Catch ex As Exception
            m_errCom05 = "------- " & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "------- " & vbCrLf
            m_errCom05 = m_errCom05 & "[Message]     " & ex.Message & vbCrLf
            m_errCom05 = m_errCom05 & "[Source]      " & ex.Source & vbCrLf
            m_errCom05 = m_errCom05 & "[StackTrace]  " & vbCrLf & ex.StackTrace & vbCrLf
            Exit Try

        Finally
        End Try

    End Function

    '**********************************************************************************
    '   プロシージャ名  ：Com05_PathBuild
    '
    '   機能            ：【ディレクトリ】と【ファイル名】から【ファイルフルパス】を作る
    '   戻り値          ：0   : 正常終了
    '                     -50 : フォルダー名もしくはファイル名指定
    '                     その他 error
    '   引き数          ：PI_DirNm ディレクトリ
    '                   ：PI_FileNm ファイル名
    '                   ：PO_Path  出力：探索パス（ファイル名含む）
    '   備考            ：
    '**********************************************************************************
    Public Function Com05_PathBuild(ByVal PI_DirNm As String, _
                                    ByVal PI_FileNm As String, _
                                    ByRef PO_Path As String) As Integer

        m_errCom05 = ""
        Com05_PathBuild = -255
        PO_Path = ""

        Try
            ' Both parts are checked and used trimmed, so surrounding spaces never reach the built
            ' path.
            If Trim(PI_DirNm) = "" Then
                m_errCom05 = "PI_DirNmが指定されていません"
                Com05_PathBuild = -50
                Exit Try
            End If

            If Trim(PI_FileNm) = "" Then
                m_errCom05 = "PI_FileNmが指定されていません"
                Com05_PathBuild = -50
                Exit Try
            End If

            ' A separator is added only when the directory lacks one. "C:\tmp" and " a.txt " give
            ' "C:\tmp\a.txt", and "C:\tmp\" gives the same.
            If Trim(PI_DirNm).EndsWith("\") Then
                PO_Path = Trim(PI_DirNm) & Trim(PI_FileNm)
            Else
                PO_Path = Trim(PI_DirNm) & "\" & Trim(PI_FileNm)
            End If

            Com05_PathBuild = 0

            'エラー処理
        Catch ex As Exception
            m_errCom05 = "------- " & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "------- " & vbCrLf
            m_errCom05 = m_errCom05 & "[Message]     " & ex.Message & vbCrLf
            m_errCom05 = m_errCom05 & "[Source]      " & ex.Source & vbCrLf
            m_errCom05 = m_errCom05 & "[StackTrace]  " & vbCrLf & ex.StackTrace & vbCrLf
            Exit Try

        Finally
        End Try


    End Function

    '**********************************************************************************
    '   プロシージャ名  ：Com05_CheckFolderExist
    '
    '   機能            ：フォルダの存在チェック
    '   戻り値          ：0   : フォルダ存在
    '                     15  : フォルダなし
    '                     -50 : パラメータ指定漏れ
    '                     その他 error
    '   引き数          ：PI_FolderFullPath : チェックするフォルダ
    '                   ：PI_MakeFlg : フォルダがなければ、作る
    '   備考            ：
    '**********************************************************************************
    Public Function Com05_CheckFolderExist(ByVal PI_FolderFullPath As String, _
                                           ByVal PI_MakeFlg As Boolean) As Integer

        m_errCom05 = ""
        Com05_CheckFolderExist = -255

        Try
            If Trim(PI_FolderFullPath) = "" Then
                m_errCom05 = "PI_FolderFullPathが指定されていません"
                Com05_CheckFolderExist = -50
                Exit Try
            End If

            ' With PI_MakeFlg, the missing folder is created along with any missing parent
            ' folders, and the result is 0 as if it had existed. A failed creation lands in the
            ' Catch with -255.
            If System.IO.Directory.Exists(PI_FolderFullPath) = False Then
                If PI_MakeFlg = True Then
                    'フォルダーないので追加
                    System.IO.Directory.CreateDirectory(PI_FolderFullPath)
                Else
                    m_errCom05 = "指定されたフォルダはありません。"
                    Com05_CheckFolderExist = 15
                    Exit Try
                End If
            End If

            Com05_CheckFolderExist = 0

            'エラー処理
        Catch ex As Exception
            m_errCom05 = "------- " & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "------- " & vbCrLf
            m_errCom05 = m_errCom05 & "[Message]     " & ex.Message & vbCrLf
            m_errCom05 = m_errCom05 & "[Source]      " & ex.Source & vbCrLf
            m_errCom05 = m_errCom05 & "[StackTrace]  " & vbCrLf & ex.StackTrace & vbCrLf
            Exit Try

        Finally
        End Try

    End Function

    '**********************************************************************************
    '   プロシージャ名  ：Com05_CheckFileExist
    '
    '   機能            ：ファイルの存在チェック
    '   戻り値          ：0   : ファイル存在
    '                     15  : ファイルなし
    '                     -50 : パラメータ指定
    '                     その他 error
    '   引き数          ：PI_FileFullPath : チェックするファイル（完全パス）
    '                   ：PI_MakeFlg      : ファイルがなければ、作る指定
    '   備考            ：
    '**********************************************************************************
    Public Function Com05_CheckFileExist(ByVal PI_FileFullPath As String, _
                                         ByVal PI_MakeFlg As Boolean) As Integer
        Dim FileStream As System.IO.FileStream = Nothing

        m_errCom05 = ""
        Com05_CheckFileExist = -255

        Try
            If Trim(PI_FileFullPath) = "" Then
                m_errCom05 = "PI_FileFullPathが指定されていません"
                Com05_CheckFileExist = -50
                Exit Try
            End If

            ' With PI_MakeFlg, an empty file is created and closed at once so no handle stays
            ' open, and success returns 0 just as for an existing file. A missing folder in the
            ' path makes Create throw, giving -255.
            If System.IO.File.Exists(PI_FileFullPath) = False Then
                If PI_MakeFlg = True Then
                    'ファイルないのでファイル作る
                    FileStream = System.IO.File.Create(PI_FileFullPath)
                    If FileStream Is Nothing = False Then FileStream.Close()
                Else
                    m_errCom05 = "指定されたファイルはありません。"
                    Com05_CheckFileExist = 15
                    Exit Try
                End If
            End If

            Com05_CheckFileExist = 0

            'エラー処理
        Catch ex As Exception
            m_errCom05 = "------- " & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "------- " & vbCrLf
            m_errCom05 = m_errCom05 & "[Message]     " & ex.Message & vbCrLf
            m_errCom05 = m_errCom05 & "[Source]      " & ex.Source & vbCrLf
            m_errCom05 = m_errCom05 & "[StackTrace]  " & vbCrLf & ex.StackTrace & vbCrLf
            Exit Try

        Finally
            Try
                ' Dispose after Close does no harm and also covers the case where Create succeeded
                ' but Close was not reached.
                If FileStream Is Nothing = False Then FileStream.Dispose()
            Catch ex As Exception
            End Try
        End Try

    End Function

#End Region

#Region "データ"

    '**********************************************************************************
    '   プロシージャ名  ：Com05_ReadTextAll
    '
    '   機能            ：Textファイルデータの１行を文字列配列に読み取る
    '   戻り値          ：0   : 正常終了
    '                     15  : データなし（１行もなし）
    '                     -50;   : パラメータ指定エラー
    '                     -80;   : 不足要素
    '                     その他 error
    '   引き数          ：PI_FileNm      入力：読み込むファイル
    '                   ：PI_Delimiter   入力：区切り文字[半角１文字]
    '                   ：PI_FrameType   入力：フレーム
    '                   ：PI_ColCount    入力：要素数
    '                   ：PO_LineCount   出力：読込完了した時の、行数
    '                   ：PO_TextList    出力：読み込んだデータ
    '   備考            ：
    '　　　　　　　　　　
    '**********************************************************************************
    Public Function Com05_ReadTextAll(ByVal PI_FileNm As String, _
                                      ByVal PI_Delimiter As String, _
                                      ByVal PI_FrameType As Com05_FrameDef, _
                                      ByVal PI_ColCount As Integer, _
                                      ByRef PO_LineCount As Integer, _
                                      ByRef PO_TextList As List(Of String()), _
                                      Optional ByVal PI_HeaderCount As Integer = 0) As Integer

        Dim strWk As String
        Dim iLp As Integer
        Dim strTextArr() As String
        Dim strTempArr() As String
        Dim MyReader As System.IO.StreamReader = Nothing
        Com05_ReadTextAll = -255

        ' The outputs are reset before the Try, so PO_TextList must already be a list. Nothing
        ' raises a NullReferenceException to the caller instead of returning a status code.
        PO_LineCount = 0
        PO_TextList.Clear()

        Try

            ' The delimiter may be longer than one character, because Split uses the whole string
            ' as the separator.
            If Len(PI_Delimiter) < 1 Then
                m_errCom05 = "区切り文字が指定されていません"
                Com05_ReadTextAll = -50
                Exit Try
            End If

            ' At least two columns are required; this is also the minimum field count checked on
            ' each line below.
            If PI_ColCount < 2 Then
                'MEMO 要素数１の区切り文字なしは許さない
                m_errCom05 = "要素数が１以下です"
                Com05_ReadTextAll = -50
                Exit Try
            End If

            ' An open failure returns -100 with only the exception message in m_errCom05. Exit
            ' Function still runs the outer Finally, which empties the list.
            Try
                'Shift JIS で読み込む
                MyReader = New System.IO.StreamReader(PI_FileNm, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Catch ex As Exception
                m_errCom05 = ex.Message
                Com05_ReadTextAll = -100
                Exit Function
            End Try

            ' The whole file is read at once and the reader closed immediately; closing it again
            ' in Finally does no harm.
            strWk = MyReader.ReadToEnd
            MyReader.Close()

            ' All trailing CR LF pairs are removed so blank lines at the end are not counted as
            ' data. A blank line in the middle stays, splits into one field, and fails the column
            ' check with -80.
            Do While Right(strWk, 2) = vbCrLf
                strWk = Left(strWk, Len(strWk) - 2)
            Loop

            ' Lines are split on CR LF only, so a file with bare LF endings becomes a single line.
            strTextArr = Split(strWk, vbCrLf)

            'データ行数（ヘッダー行抜いた）
            PO_LineCount = UBound(strTextArr) + 1 - PI_HeaderCount

            ' Take PI_HeaderCount 1 and the text "H CRLF A,B CRLF C,D CRLF": it trims to three
            ' elements, so PO_LineCount is 2. An empty file splits into one empty element, which
            ' gives 15 both with no header (count 1, empty text) and with one header (count 0).
            ' PO_LineCount keeps its value even when a later step fails.
            Select Case PO_LineCount
                Case 1
                    If strTextArr(PI_HeaderCount) <> "" Then
                        'データなしでない
                    Else
                        'データなし
                        m_errCom05 = "データがありませんでした"
                        Com05_ReadTextAll = 15
                        Exit Try
                    End If
                Case Is < 1
                    'データなし
                    Com05_ReadTextAll = 15
                    m_errCom05 = "データがありませんでした"
                    Exit Try
            End Select

            For iLp = 0 To PO_LineCount - 1

                strWk = strTextArr(iLp + PI_HeaderCount)

                'フレーム除去
                Select Case PI_FrameType
                    ' Quotes are removed anywhere in the line, not only around fields, and before
                    ' splitting, so a delimiter inside quotes still splits the field.
                    Case Com05_FrameDef.SingleQuot
                        strWk = Replace(strWk, "'", "")
                    Case Com05_FrameDef.DoubleQuot
                        strWk = Replace(strWk, Chr(34), "")
                    Case Com05_FrameDef.Both
                        strWk = Replace(strWk, "'", "")
                        strWk = Replace(strWk, Chr(34), "")
                End Select

                strTempArr = Split(strWk, PI_Delimiter)
                ' Fewer fields than PI_ColCount fails the whole read with -80 and a 1-based line
                ' number that counts header lines. Extra fields are accepted.
                If UBound(strTempArr) < PI_ColCount - 1 Then
                    '要素不足
                    m_errCom05 = "要素数が足りません (" & (iLp + PI_HeaderCount + 1) & "行目)"
                    Com05_ReadTextAll = -80
                    Exit Try
                End If

                ' Each row is the raw Split array, so a row may hold more than PI_ColCount fields.
                PO_TextList.Add(strTempArr)
            Next

            'データしっかり読み込めた
            Com05_ReadTextAll = 0

            'エラー処理
        Catch ex As Exception
            m_errCom05 = "------- " & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "------- " & vbCrLf
            m_errCom05 = m_errCom05 & "[Message]     " & ex.Message & vbCrLf
            m_errCom05 = m_errCom05 & "[Source]      " & ex.Source & vbCrLf
            m_errCom05 = m_errCom05 & "[StackTrace]  " & vbCrLf & ex.StackTrace & vbCrLf
            Exit Try

        Finally
            Try
                If MyReader IsNot Nothing Then
                    MyReader.Close()
                    MyReader.Dispose()
                End If

                ' Any non-zero result empties the list, so callers get either all rows or none.
                If Com05_ReadTextAll <> 0 Then
                    PO_TextList.Clear()
                End If

                strTextArr = Nothing
                strTempArr = Nothing
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>フォルダパスの最後に「\」を追加
    ''' </summary>
    ''' <param name="strValue">フォルダパス</param>
    ''' <returns>フォルダパス「\」有無片</returns>
    ''' <remarks>フォルダパス変換</remarks>
    Public Function ConvertFilePath(ByVal strValue As String) As String

        ' Calling Equals on a Nothing argument raises NullReferenceException. Only a truly empty
        ' string returns empty; a string of spaces gets a backslash appended.
        If strValue.Equals(String.Empty) Then Return String.Empty

        ' "C:\tmp" becomes "C:\tmp\", and "C:\tmp\" is returned unchanged.
        If strValue.EndsWith("\") Then
            Return strValue
        Else
            Return strValue + "\"
        End If
    End Function

#End Region

End Module
