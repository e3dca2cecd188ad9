' Validates the item registration form before it is saved, as part of the FRM_M52_001 form class.
' One function runs the checks in a fixed order. It first checks the code for duplicates and
' case-only collisions, then the required names and category, and then the stock-control,
' single-item and W-rental combinations. For an edited record whose stock or W-rental flag
' changed, it also checks for items on loan. After that come the office permission, the account
' fields for the configured accounting software, and the accessory codes. The first failing check
' sets a message, switches the tab, moves focus and returns -255, while passing every check
' returns 0.
Imports System.Math
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.CalendarGrid
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.MultiRow
Imports GrapeCity.Win.Editors.ComboList
Imports GrapeCity.Win.Buttons
Imports FarPoint.Win.Spread.Model
Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports FarPoint.CalcEngine
Imports Sp = FarPoint.Win.Spread
Imports GrapeCity.Framework.CommonInputHelper.Inputman.Win
Imports GrapeCity.Framework.CommonInputHelper.Calculator.Win

Partial Public Class FRM_M52_001
    Inherits FRM_COM01_001

    '*********************************************
    'メンバー
    '*********************************************

    '*********************************************
    '個別チェック関数
    '戻り値：0⇒OK    <0⇒NG
    '*********************************************

    Private Function FncErrCheckKobetu() As Integer

        ' strMsg is the error channel for the whole function. Helpers such as GetHin,
        ' CheckCd_Lower and FncKasiCheck may fill it themselves, and any non-empty value left at
        ' the end raises the warning dialog in Finally.
        Dim strMsg As String = ""
        Dim intRet As Integer

        Try
            Dim lstHin As New List(Of CLS_M52_Hin.gtypHin)

            ' This is the default result, so every Exit Function below and any caught exception
            ' return -255. Only reaching Return 0 means success.
            FncErrCheckKobetu = -255

            '更新データチェック（同じコード非表示用）
            If Not txtCd.ReadOnly Then
                ' Initialize clears earlier search conditions. Setting Cd1 and Cd2 to the same
                ' typed code then limits the lookup to exactly that code.
                m_clsHin.m_Joken.Initialize()
                m_clsHin.m_Joken.Cd1 = txtCd.Text
                m_clsHin.m_Joken.Cd2 = txtCd.Text
                intRet = m_clsHin.GetHin(lstHin, strMsg)
                ' A negative result is a lookup failure, and the helper's own message is kept. A
                ' result of 0 means a record already exists, so the code is reported as a
                ' duplicate. Other results pass.
                Select Case intRet
                    Case Is < 0
                        Exit Function
                    Case 0
                        strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                        "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf &
                        "画面に同じｺｰﾄﾞの商品が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf &
                        "一度、画面を閉じてから再度開いてください。"
                        Me.ActiveControl = txtCd
                        Exit Function
                End Select
            End If

            '商品マスタチェック
            intRet = m_clsHin.CheckCd_Lower(txtCd.Text, strMsg)
            ' Only negative results stop here. A result of -100 replaces the helper's message with
            ' the case-difference text and focuses the code box. Other negatives keep whatever
            ' message the helper set.
            Select Case intRet
                Case Is < 0
                    If intRet = -100 Then
                        strMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                        Me.ActiveControl = txtCd
                    End If

                    Exit Function
            End Select

            '必須入力チェック
            If Trim(txtNm1.Text) = "" Then
                strMsg = "品名を入力して下さい。"
                TabControl1.SelectedIndex = 0
                Me.ActiveControl = txtNm1
                Exit Function
            End If

            If Trim(txtRm.Text) = "" Then
                strMsg = "商品略名を入力して下さい。"
                TabControl1.SelectedIndex = 0
                Me.ActiveControl = txtRm
                Exit Function
            End If

            If txtHinBnrCd1.Text = "" Then
                strMsg = gstrHIN_BNR1 & "を入力して下さい。"
                TabControl1.SelectedIndex = 0
                Me.ActiveControl = txtHinBnrCd1
                Exit Function
            End If

            '単品管理時の棚卸方法チェック
            If CStr(cboTanpinFl.SelectedItem.Tag) = "1" AndAlso CInt(cboTanaHou.SelectedItem.Tag) <> 3 Then
                strMsg = "単品管理する商品は在庫単価のみ指定可能です"
                TabControl1.SelectedIndex = 0
                Me.ActiveControl = cboTanaHou
                Exit Function
            End If

            '在庫管理要否変更時のチェック（新規時スルー）
            If m_mode <> MyMode.KobetuAdd AndAlso m_hinData(0).ZAIKO_YOUHI <> CInt(cboZaikoYouhi.SelectedItem.Tag) Then
                ' The comparison is against the stored value in m_hinData(0), so only a real
                ' change triggers the loan check. On -255 the message from FncKasiCheck is kept;
                ' any other nonzero result is replaced with the stock-control text.
                intRet = FncKasiCheck(txtCd.Text, strMsg) '貸出中チェック
                If intRet <> 0 Then
                    If intRet <> -255 Then
                        strMsg = "貸出中のデータが存在する商品は在庫管理要否を変更できません"
                    End If
                    TabControl1.SelectedIndex = 0
                    Me.ActiveControl = cboZaikoYouhi
                    Exit Function
                End If
            End If

            'Wレンタル品チェック

            Dim wJsyaTasya As Integer = -1
            ' Turns the checkbox into 1 or 0 so it can be compared with the stored JISYA_TASYA_FL
            ' value.
            If Me.chkWrentalFl.Checked = True Then
                wJsyaTasya = 1
            Else
                wJsyaTasya = 0
            End If

            'Wレンタル品更新あり（新規時スルー）
            If m_mode <> MyMode.KobetuAdd AndAlso m_hinData(0).JISYA_TASYA_FL <> wJsyaTasya Then
                ' Uses the same loan check and -255 message rule as the stock-control change
                ' above, applied to the W-rental flag.
                intRet = FncKasiCheck(txtCd.Text, strMsg) '貸出中チェック
                If intRet <> 0 Then
                    If intRet <> -255 Then
                        strMsg = "貸出中のデータが存在する商品はWレンタルフラグを変更できません"
                    End If
                    TabControl1.SelectedIndex = 0
                    Me.ActiveControl = chkWrentalFl
                    Exit Function
                End If
            End If

            'Wレンタル品で在庫管理要チェック
            If Me.chkWrentalFl.Checked AndAlso CInt(cboZaikoYouhi.SelectedItem.Tag) = 1 Then
                strMsg = "Wレンタル品として使用する商品は在庫管理できません。在庫管理＝不要に変更してください"
                TabControl1.SelectedIndex = 0
                Me.ActiveControl = cboZaikoYouhi
                Exit Function
            End If

            '単品管理に関わるチェック 在庫管理=不要場合、単品管理もさせない
            If CInt(cboZaikoYouhi.SelectedItem.Tag) = 0 AndAlso CStr(cboTanpinFl.SelectedItem.Tag) = "1" Then
                strMsg = "在庫管理しない商品は単品管理できません"
                TabControl1.SelectedIndex = 0
                Me.ActiveControl = cboTanpinFl
                Exit Function
            End If

            '事業所チェック（全社共通データはスルー）
            If CStr(cboJigyou.SelectedItem.Tag).Trim <> "" And gstrInpJigyou.Trim <> CStr(cboJigyou.SelectedItem.Tag).Trim And Not (gstrInpYaku = FKDef.genmYaku.OtherJigyoOK) Then
                strMsg = "他事業所データの変更権限がないので登録できません"
                TabControl1.SelectedIndex = 0
                Me.ActiveControl = cboJigyou
                Exit Function
            End If

            '経費処理区分連動項目チェック
            If chkSyokeihiFl.Checked Then
                ' Only the debit-account box belonging to the configured accounting software is
                ' required. Any other software value skips the check.
                Select Case gunyKAIKEI_SOFT
                    Case FKDef.genmKaikeiSoft.Bugyo_i
                        If txtBugyoKariKmk.Text.Trim = "" Then
                            strMsg = "借方科目を指定してください"
                            TabControl1.SelectedIndex = 0
                            Me.ActiveControl = txtBugyoKariKmk
                            Exit Function
                        End If

                    Case FKDef.genmKaikeiSoft.Daijin
                        If txtDaijinKariKmk.Text.Trim = "" Then
                            strMsg = "借方科目を指定してください"
                            TabControl1.SelectedIndex = 0
                            Me.ActiveControl = txtDaijinKariKmk
                            Exit Function
                        End If

                    Case FKDef.genmKaikeiSoft.Yayoi
                        If txtYayoiKariKmk.Text.Trim = "" Then
                            strMsg = "借方科目を指定してください"
                            TabControl1.SelectedIndex = 0
                            Me.ActiveControl = txtYayoiKariKmk
                            Exit Function
                        End If
                End Select
            End If

            '仮払処理区分連動項目チェック
            If chkKariHjoFl.Checked Then
                ' Same rule as above, applied to the sub-account box when the provisional-payment
                ' flag is checked.
                Select Case gunyKAIKEI_SOFT
                    Case FKDef.genmKaikeiSoft.Bugyo_i
                        If txtBugyoKariHjo.Text.Trim = "" Then
                            strMsg = "補助科目を指定してください"
                            TabControl1.SelectedIndex = 0
                            Me.ActiveControl = txtBugyoKariHjo
                            Exit Function
                        End If

                    Case FKDef.genmKaikeiSoft.Daijin
                        If txtDaijinKariHjo.Text.Trim = "" Then
                            strMsg = "補助科目を指定してください"
                            TabControl1.SelectedIndex = 0
                            Me.ActiveControl = txtDaijinKariHjo
                            Exit Function
                        End If

                    Case FKDef.genmKaikeiSoft.Yayoi
                        If txtYayoiKariHjo.Text.Trim = "" Then
                            strMsg = "補助科目を指定してください"
                            TabControl1.SelectedIndex = 0
                            Me.ActiveControl = txtYayoiKariHjo
                            Exit Function
                        End If
                End Select
            End If

            '付属品コードチェック
            Dim i As Integer

            ' Accessory fields sit on tab index 2. Both sides are trimmed, so " A01" matches
            ' "A01", and focus goes to the first accessory box that repeats the item's own code.
            For i = 0 To m_lstHinCdAccessory.Length - 1
                If m_lstHinCdAccessory(i).Text.Trim = txtCd.Text.Trim Then
                    strMsg = "付属品の商品コードには自商品コードを指定できません"
                    TabControl1.SelectedIndex = 2
                    Me.ActiveControl = m_lstHinCdAccessory(i)
                    Exit Function
                End If
            Next

            For i = 0 To m_lstHinCdAccessory.Length - 1
                If m_lstHinCdAccessory(i).Text.Trim = txtCd.Text.Trim Then
                    strMsg = "付属品の商品コードには自商品コードを指定できません"
                    TabControl1.SelectedIndex = 2
                    Me.ActiveControl = m_lstHinCdAccessory(i)
                    Exit Function
                End If
            Next

            ' Reached only when every check above has passed.
            Return 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and this
            ' function after the exception text.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            ' The dialog is shown both for validation failures and for exceptions. The form is
            ' re-enabled before the dialog appears.
            If strMsg <> "" Then
                Me.Enabled = True
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try


    End Function
End Class
