' A modal dialog that edits the shared report conditions held in MDL_LZ16_Main.m_Joken: five
' product-category texts, four exclusion check boxes and a printer. The constructor copies m_Joken
' into the controls through InitControl, fills the printer combo and preselects the printer
' remembered in the INI file. OK runs ErrCheck and then SetJoken, writes the chosen printer back
' to the INI file, sets DialogResult to OK and closes. Cancel and Escape close without touching
' m_Joken. The helpers return 0 on success or -255 on failure, and hand any exception text back
' through their ByRef argument so the caller can show it.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Public Class FRM_LZ16_002

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        ' Receives the printer name read from the INI file; it stays empty when the key is missing
        ' or the read fails.
        Dim strStation As String = ""

        ' An Exit Sub inside this Try still runs the Finally block, so an InitControl failure
        ' still reports its message and sets Abort.
        Try

            Dim strRet As String
            Dim DefaultPrinter As String
            Dim path As String
            Dim bytList() As String

            '-------------------------------------------------------
            '   ショートカットキー定義
            '-------------------------------------------------------
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '-------------------------------------------------------
            '   商品区分
            '-------------------------------------------------------
            '商品区分見出し
            lblHinKbnNm1.Text = gstrHIN_KBN1
            lblHinKbnNm2.Text = gstrHIN_KBN2
            lblHinKbnNm3.Text = gstrHIN_KBN3
            lblHinKbnNm4.Text = gstrHIN_KBN4
            lblHinKbnNm5.Text = gstrHIN_KBN5

            '-----------------------------------
            ' 初期表示
            '-----------------------------------
            If Me.InitControl(strMsg) < 0 Then
                '終了
                Exit Sub
            End If

            '-----------------------------------
            ' プリンタ取得
            '-----------------------------------
            path = ""
            DefaultPrinter = ""
            '初期値情報取得
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strStation) = 0 And strStation <> "" Then
                DefaultPrinter = Trim(strStation)
            End If

            '初期値情報チェック
            strRet = Com02.Com02_CheckWanPrinter(DefaultPrinter, "", False)

            '-----------------------------------
            ' プリンタコンボにListadd
            '-----------------------------------
            '通常使用するプリンタ取得
            bytList = FK04.FK04_GetPrinter(path)
            '先頭
            For i As Integer = 0 To bytList.Length - 1
                cboPrinter.Items.Add(bytList(i))
            Next i

            ' 初期表示プリンタが存在する場合
            If Not strRet = "" Then

                ' デフォルト印刷先セットは、INIの印刷先を優先とする
                Call FK04.FK04_GetComboSelectIndex(cboPrinter, strRet, True, 0, 1)
            Else

                '通常使うプリンタを選択
                Call FK04.FK04_GetComboSelectIndex(cboPrinter, path, True, 0, 1)

                '見つからない場合は先頭を選択
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If
            ' Initial focus goes to the first product-category box.
            Me.ActiveControl = txtHinKbn1

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the running method, so the message names this class
            ' and method after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod.ReflectedType.ToString & vbCrLf &
                     sf.GetMethod.Name

        Finally
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "稼働率回収率表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the caller that the dialog could not be set up.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
    ''' <summary>
    ''' F5 and Escape act only when CtlDef does not report the active control as dropped down and
    ''' the form is enabled; any other key passes through.
    ''' </summary>
    Private Sub FRM_LZ16_002_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        '------------------------------------------
        'CTRLキー＋画面回転以外
        '------------------------------------------
        If Not CtlDef.GetCustomControlIsDroppedDown(ActiveControl) Then
            If Me.Enabled = True Then
                Select Case e.KeyCode
                    Case Keys.F5
                        'Handledプロパティをtrueに設定することにより、KeyDownイベントの後で
                        'KeyPressイベントは発生しないようにする
                        e.Handled = True
                        ' The handlers ignore sender and e, so passing Nothing is harmless.
                        btnOk_Click(Nothing, Nothing)
                        Exit Sub

                    Case Keys.Escape
                        e.Handled = True
                        btnCancel_Click(Nothing, Nothing)
                        Exit Sub

                    Case Else

                End Select

            End If
        End If
    End Sub

    ''' <summary>
    ''' The order matters: m_Joken is overwritten only after ErrCheck passes, and DialogResult
    ''' becomes OK only after SetJoken and the INI save succeed. If SetJoken or the INI save throws,
    ''' the message is shown and the dialog stays open.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim strMsg As String = ""

        Try

            '入力チェック
            If ErrCheck(strMsg) < 0 Then
                ' When no printer is chosen, ErrCheck has already shown its own message and left
                ' strMsg empty, so Finally shows nothing more.
                Exit Sub
            End If

            '条件クラスメンバセット
            If SetJoken(strMsg) < 0 Then
                Exit Sub
            End If

            '初期値情報保存
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
            '戻り値設定
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Close()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod.ReflectedType.ToString & vbCrLf &
                     sf.GetMethod.Name

        Finally
            If Not strMsg = "" Then
                MessageBox.Show(strMsg, "稼働率回収率表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' m_Joken is left as it was, so the caller keeps the previous conditions.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Loads the controls from m_Joken. SetJoken is its exact mirror, field for field.
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' The value stays -255 unless every assignment completes.
        Dim RtnVal As Integer = -255

        Try

            With MDL_LZ16_Main.m_Joken

                '商品区分
                txtHinKbn1.Text = .HinKbn1
                txtHinKbn2.Text = .HinKbn2
                txtHinKbn3.Text = .HinKbn3
                txtHinKbn4.Text = .HinKbn4
                txtHinKbn5.Text = .HinKbn5

                '除外項目
                chkJogai_Zaiko0.Checked = .Jogai_Zaiko0
                '=== 20090724 === UPDATE S
                chkJogai_Syutoku0.Checked = .Jogai_Syutoku0
                '=== 20090724 === UPDATE E
                chkJogai_Kaisyu0.Checked = .Jogai_Kaisyu0
                chkJogai_Kaisyu0_All.Checked = .Jogai_Kaisyu0_All

            End With

            RtnVal = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod.ReflectedType.ToString & vbCrLf &
                     sf.GetMethod.Name

        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Only the printer is checked. Blank or whitespace-only text moves focus to the combo and
    ''' returns -255 with an empty message.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        Dim RtnVal As Integer = -255

        Try
            PO_ErrMsg = ""

            'プリンタ名称未選択
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "稼働率回収率表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            RtnVal = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod.ReflectedType.ToString & vbCrLf &
                     sf.GetMethod.Name

        End Try

        Return RtnVal

    End Function

    ''' <summary>
    ''' Writes the controls back into the shared m_Joken, which other code reads after the dialog
    ''' returns OK.
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        Dim RtnVal As Integer = -255

        Try
            With MDL_LZ16_Main.m_Joken

                '商品区分
                .HinKbn1 = txtHinKbn1.Text
                .HinKbn2 = txtHinKbn2.Text
                .HinKbn3 = txtHinKbn3.Text
                .HinKbn4 = txtHinKbn4.Text
                .HinKbn5 = txtHinKbn5.Text

                '除外項目
                .Jogai_Zaiko0 = chkJogai_Zaiko0.Checked
                '=== 20090724 === UPDATE S
                .Jogai_Syutoku0 = chkJogai_Syutoku0.Checked
                '=== 20090724 === UPDATE E
                .Jogai_Kaisyu0 = chkJogai_Kaisyu0.Checked
                .Jogai_Kaisyu0_All = chkJogai_Kaisyu0_All.Checked

            End With

            ' Success is reported only after all nine fields are assigned. An exception partway
            ' through can leave m_Joken partly updated.
            RtnVal = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod.ReflectedType.ToString & vbCrLf &
                     sf.GetMethod.Name

        End Try

        Return RtnVal

    End Function

End Class
