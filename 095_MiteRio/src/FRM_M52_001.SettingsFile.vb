' Keeps the list-column choice for the spdMaster grid in a settings file. ReadSetteiFile fills
' m_itiranColSelect from the file, or from the full m_itiranColList when the file cannot be
' opened. SetColumnHyoji_Itiran turns the selection in MDL_M52_Main into column visibility on the
' active sheet. WriteSetteiFile stores the selection back as one item id per line. Both file
' methods build the same path from gstrMyRegDirNm, so what one writes is what the other reads.
Imports System.IO

Partial Public Class FRM_M52_001
    Inherits FRM_COM01_001

    'フォーム デザイナーで必要です。

    '------------------------------------------------------------------------------------------
    '画面ロード
    '機能：リスト項目列をアイテム選択分の表示にします
    '戻り：
    '   　なし
    '------------------------------------------------------------------------------------------
    Private Sub SetColumnHyoji_Itiran()

        ' Visibility is set only on the sheet that is active at the time of the call.
        Dim c_Sheet As FarPoint.Win.Spread.SheetView = spdMaster.ActiveSheet 'アクティブシート
        Dim intColCnt As Integer = 0

        ' The column index is compared directly with itemId, so an item id must equal its column
        ' index.
        For lngColCnt As Integer = 0 To c_Sheet.ColumnCount - 1

            ' Columns 2, 3 and 6 are skipped, so their visibility is left as it was.
            If lngColCnt = 2 OrElse _
                lngColCnt = 3 OrElse _
                lngColCnt = 6 Then
                'アイテム外
                Continue For
            End If

            Dim blnNotHyoji As Boolean = False
            For i As Integer = 0 To MDL_M52_Main.m_itiranColHyojiOff.Count - 1
                If lngColCnt = MDL_M52_Main.m_itiranColHyojiOff(i).itemId Then
                    '常に非表示にするアイテム
                    blnNotHyoji = True
                    Exit For
                End If
            Next
            ' Columns listed in m_itiranColHyojiOff are also skipped, and their Visible setting is
            ' not changed here.
            If blnNotHyoji = True Then
                Continue For
            End If

            Dim blnHyoji As Boolean = False
            ' intColCnt stays 0, so this only checks that the selection has at least one entry. If
            ' the selection is empty, every remaining column is hidden.
            If intColCnt < MDL_M52_Main.m_itiranColSelect.Count Then

                For i As Integer = 0 To MDL_M52_Main.m_itiranColSelect.Count - 1
                    If lngColCnt = MDL_M52_Main.m_itiranColSelect(i).itemId Then
                        blnHyoji = True
                        Exit For
                    End If
                Next
            End If

            '2009.12.01 Add Begin
            If lngColCnt >= 32 AndAlso lngColCnt <= 35 Then
                '外税区分・課税区分・伝票勘定科目区分・売上勘定科目区分は、伝票区分で表示を決定する
                For i As Integer = 0 To MDL_M52_Main.m_itiranColSelect.Count - 1
                    ' Columns 32 to 35 are shown whenever item 31 is selected, even if they are
                    ' not selected themselves. If 31 is not selected, they keep their own result.
                    ' For example, a selection of {31} shows columns 31 through 35.
                    If MDL_M52_Main.m_itiranColSelect(i).itemId = 31 Then
                        blnHyoji = True
                        Exit For
                    End If
                Next
            End If
            '2009.12.01 Add End 
            c_Sheet.Columns(lngColCnt).Visible = blnHyoji

        Next lngColCnt

    End Sub

    '------------------------------------------------------------------------------------------
    '終了処理
    '機能:入力項目選択設定をファイルへ保存する
    '戻り:0  = 正常
    ''   　<0 = エラー
    '------------------------------------------------------------------------------------------
    Private Function WriteSetteiFile() As Integer

        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Dim sr As StreamWriter = Nothing
        Dim strExePath As String = ""

        Try

            ' When there is no selection list, the method returns 0 without touching the file, so
            ' the previously saved file stays as it is.
            If MDL_M52_Main.m_itiranColSelect Is Nothing Then
                WriteSetteiFile = 0
                Exit Function
            End If

            'pathの生成
            Call Com05_PathBuild(gstrMyRegDirNm, "M52_Config_ItiranCol", strExePath)
            ' False makes the writer overwrite the file instead of appending to it.
            sr = New System.IO.StreamWriter(strExePath, False)

            For i As Integer = 0 To MDL_M52_Main.m_itiranColSelect.Count - 1
                ' Ids are written in list order, and ReadSetteiFile rebuilds the selection in that
                ' same order.
                sr.WriteLine(MDL_M52_Main.m_itiranColSelect(i).itemId)
            Next

            sr.Close()
            sr.Dispose()
            ' Clearing sr stops the Finally block from closing the writer a second time.
            sr = Nothing

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            ' 呼び出し元のMethodBase(ここではこのメソッドのこと)をStackTraceから取得
            Dim sf As StackFrame = st.GetFrame(0)
            ' The message holds the exception text, the declaring type and the method name. It is
            ' shown in Finally, and the function then returns -255.
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString() _
                                & ControlChars.CrLf & sf.GetMethod().Name
        Finally

            If sr IsNot Nothing Then
                sr.Close()
                sr.Dispose()
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return intRtn

    End Function


    '------------------------------------------------------------------------------------------
    '初期処理
    '機能:入力項目選択設定を取得する
    '戻り:0  = 正常
    ''   　<0 = エラー
    '------------------------------------------------------------------------------------------
    Private Function ReadSetteiFile() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Dim sw As StreamReader = Nothing
        Dim strExePath As String = ""

        Try

            ' The selection is replaced on every call, so the earlier selection is lost even if
            ' reading fails.
            m_itiranColSelect = New List(Of typItiranItem)

            'pathの生成
            Call Com05_PathBuild(gstrMyRegDirNm, "M52_Config_ItiranCol", strExePath)
            Dim strList As String
            Dim itme As typItiranItem

            Try
                ' If the file cannot be opened, for example on first use, every column in
                ' m_itiranColList is selected in list order and 0 is returned.
                sw = New System.IO.StreamReader(strExePath)
            Catch ex As Exception
                '$002 Mod S
                '初期データをセット
                For lngRow As Integer = 0 To m_itiranColList.Count - 1
                    itme = New typItiranItem
                    itme.Initialize(m_itiranColList(lngRow).itemId, m_itiranColList(lngRow).itemNm)
                    m_itiranColSelect.Add(itme)
                Next lngRow
                Return 0
                '$002 Mod E
            End Try

            strList = sw.ReadLine
            ' ReadLine returns Nothing at end of file, and VB compares Nothing as equal to "".
            ' Reading therefore stops at the end of the file or at the first blank line, and any
            ' lines after a blank one are ignored.
            While strList <> ""

                Try

                    ' A line that is not an integer throws here, and the empty Catch below skips
                    ' it.
                    Dim itemId As Integer = Int32.Parse(strList)

                    For lngRow As Integer = 0 To m_itiranColList.Count - 1

                        ' Ids that are not in m_itiranColList are dropped. The name always comes
                        ' from m_itiranColList. An id that appears twice in the file is added
                        ' twice.
                        If m_itiranColList(lngRow).itemId = itemId Then
                            itme = New typItiranItem
                            itme.Initialize(m_itiranColList(lngRow).itemId, m_itiranColList(lngRow).itemNm)
                            m_itiranColSelect.Add(itme)
                            Exit For
                        End If

                    Next lngRow

                Catch ex As Exception
                    '作業なし
                End Try

                strList = sw.ReadLine
            End While

            sw.Close()
            sw.Dispose()
            sw = Nothing

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            ' 呼び出し元のMethodBase(ここではこのメソッドのこと)をStackTraceから取得
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString() _
                                & ControlChars.CrLf & sf.GetMethod().Name
        Finally

            ' The reader is closed here when an error or the early Return left it open.
            If sw IsNot Nothing Then
                sw.Close()
                sw.Dispose()
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return intRtn

    End Function

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    '以下の手順を使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases the designer's component container before the base form cleans up.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
