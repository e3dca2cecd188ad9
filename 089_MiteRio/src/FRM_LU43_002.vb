' Dialog that collects report options and a printer choice and hands them back through the shared
' MDL_LU43_Main.m_Joken. The constructor fills cboJigyou and cboPrinter, picks the printer saved
' in the ini file (or the default printer, or the first entry), and restores the cboJigyou
' selection and chkKaiSheet from m_Joken. OK, by button or F5, runs ErrCheck and then
' SetSyosaiJoken, saves the printer name and checkbox to the ini file, and closes with
' DialogResult OK. Cancel, by button or Escape, closes without touching m_Joken. Each routine
' turns an exception into a message box titled 売上実績表.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors

Public Class FRM_LU43_002

    Public m_selectJokenIdx As Integer

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期表示
        Dim rntCnt As Integer
        Dim wkMsg As String = ""
        Dim zenkaiPrinter As String = "" '前回選択プリンタ名を格納

        Try
            'ショートカット作成
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'コンボボックス設定
            FK04_SetCombo_Jigyou(True, wkMsg, cboJigyou)

            '■プリンタ
            '初期値：Ini=>全体印刷で指定されたもの
            '        Ini=>個別印刷で指定されたもの
            '        前回選択されたもの
            '        既定の設定がされているもの
            '個別印刷フォームでは前回の表示プリンタか既定のプリンタが初期値となります
            '既定のプリンタ名を格納
            Dim defPrinter As String = ""
            '選択したプリンタ名を格納
            Dim iniPrinter As String = ""
            'ステータス
            Dim prtStatus1 As String
            'Ini値を取得
            rntCnt = Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", zenkaiPrinter)
            ' The stored name is used only when the read returns 0 and the value is not empty;
            ' otherwise iniPrinter stays empty and the check below receives an empty name. The
            ' section is this form's name with 002 replaced by 001, the same section btnOk_Click
            ' writes to.
            If rntCnt = 0 And Not zenkaiPrinter = "" Then
                iniPrinter = Trim(zenkaiPrinter)
            End If
            '個別印刷フォームが表示されているとき（自分自身のフォーム）
            'セットするプリンタ名を返す
            prtStatus1 = Com02_CheckWanPrinter(iniPrinter)
            'コンボにプリンタ一覧を設定
            Dim wInstall() As String = FK04_GetPrinter(defPrinter)
            Dim i As Integer
            For i = 0 To wInstall.Length - 1
                cboPrinter.AddList(wInstall(i), wInstall(i))
            Next
            '選択されているプリンタがあればそれを設定する
            If Not prtStatus1 = "" Then
                ' A non-empty name from the check is selected; an empty result falls through to
                ' the default printer that FK04_GetPrinter returned in defPrinter.
                FK04_GetComboSelectIndex(CObj(cboPrinter), prtStatus1, True, 0, 1)
            Else
                'なければ既定のプリンタに合わせる
                FK04_GetComboSelectIndex(CObj(cboPrinter), defPrinter, True, 0, 1)
                'それでもコンボにデータが入ってない場合は先頭を設定
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    ' If neither name matched any listed printer, the first entry is selected, so
                    ' OK can save a printer name whenever the list is not empty.
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            '都度指定
            FK04_GetComboSelectIndex(CObj(cboJigyou), MDL_LU43_Main.m_Joken.JigyouCd, True, 0, 0)

            '集計項目１で改シート（改ページする）
            chkKaiSheet.Checked = MDL_LU43_Main.m_Joken.KaiSheet

            'アクティブコントロール設定
            Me.ActiveControl = cboJigyou
        Catch ex As Exception
            ' Frame 0 of a new stack trace is the running method, so the message ends with this
            ' type and the constructor's name under the exception text.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is recorded as the result when setup failed or left a message, after the
                ' message has been shown.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

#Region " ■イベント■ FRM_LU43_002_KeyDown "
    '**********************************************************************************
    '処理概要：キーボード処理関数（キー押下時）
    '**********************************************************************************
    Private Sub FRM_LU43_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' While the active control's dropdown is open, F5 and Escape are left to the dropdown
        ' instead of triggering OK or Cancel.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If

        '画面が使用不可能なら抜ける
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F5            'OK

                ' Marking the key handled keeps the focused control from also acting on F5.
                e.Handled = True
                'OK
                btnOk_Click(Nothing, Nothing)

            Case Keys.Escape        'Cancel
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' The result starts at -255, so an exception leaves it negative. Otherwise it clears the
    ''' message and returns 0, letting btnOk_Click go on.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        'ローカル変数定義
        ErrCheck = -255

        Try
            PO_ErrMsg = ""

            ErrCheck = 0
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name
            Exit Function
        Finally
        End Try

    End Function

#Region " ■関数■ SetSyosaiJoken "
    '*****************************************************************************************
    '処理概要：詳細画面の設定項目を保持クラス（m_Joken)に保持する
    '
    '引数　　：((O)保持クラス格納先,(O)エラー内容格納先）
    '戻り値　：(0:OK, 0以外=NG)
    '*****************************************************************************************
    Private Function SetSyosaiJoken(ByRef PO_Joken As MDL_LU43_001.Joken, ByRef PO_ErrMsg As String) As Integer

        'ローカル変数定義
        SetSyosaiJoken = -255

        Try
            ' The target is reset before it is filled, so fields not set here take whatever
            ' Initialize gives them. If a later step throws, the fields set before the failure
            ' stay changed.
            PO_Joken.Initialize()

            ' With nothing selected in cboJigyou, SelectedItem is Nothing and this line throws.
            ' The Catch then returns -255 with the message, and btnOk_Click stops without saving.
            PO_Joken.JigyouCd = (cboJigyou.SelectedItem.Tag).ToString()

            '集計項目１で改シート（改ページする）
            PO_Joken.KaiSheet = chkKaiSheet.Checked

            SetSyosaiJoken = 0
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name
            Exit Function
        Finally
        End Try

    End Function
#End Region

#Region " ■イベント■ btnOk_Click "
    '*****************************************************************************************
    '処理概要：Okボタン入力処理
    '
    '引数　　：(I)sender 呼び出し元　(I)e イベント変数
    '戻り値　：なし
    '*****************************************************************************************
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        'ローカル変数定義
        Dim wkMsg As String = ""    'メッセージ
        Dim rntCnt As Integer       '戻り値を格納

        Try
            '入力チェック
            rntCnt = ErrCheck(wkMsg)
            ' Both checks stop on a negative result only; the message they filled is shown by the
            ' Finally block.
            If rntCnt < 0 Then
                Exit Sub
            End If

            '入力した検索条件を保持領域（m_Joken)に格納
            rntCnt = SetSyosaiJoken(MDL_LU43_Main.m_Joken, wkMsg)
            If rntCnt < 0 Then
                Exit Sub
            End If

            '前回印刷で指定されたプリンタ名をIniに保存
            If cboPrinter.SelectedItem IsNot Nothing Then Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
            '集計項目１で改シート（改ページする）
            If chkKaiSheet.Checked = True Then
                ' The printer name is written under the 001 section that the constructor reads,
                ' but the checkbox goes under this form's own name as 1 or 0. The constructor
                ' takes chkKaiSheet from m_Joken, not from this key.
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkKaiSheet", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkKaiSheet", "0")
            End If

            '戻り値を設定する
            Me.DialogResult = DialogResult.OK

            Me.Close()
        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region " ■イベント■ btnCancel_Click "
    '*****************************************************************************************
    '処理概要：キャンセルボタン押下処理
    '
    '引数　　：(I)sender 呼び出し元　(I)e イベント変数
    '戻り値　：なし
    '*****************************************************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' DialogResult is not set here, so a dialog closed this way reports whatever result it
        ' already had.
        Me.Close()
    End Sub
#End Region

End Class
