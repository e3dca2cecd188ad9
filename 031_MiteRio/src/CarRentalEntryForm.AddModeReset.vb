' Clears the car rental entry form so a new record can be entered in the second stage of add mode.
' ResetForAddMode disables the form, runs SetControl and HensuuClear_On_DataInput, clears m_CarOld
' and m_TargetJyu, and reads the tax rate through FK14_GetZeirit before any field is touched. It
' then blanks every customer, driver, period, vehicle, usage and amount field and clears each
' Modified flag. SubChangeMode(MyMode.Add_2) runs only after all fields hold their defaults. Any
' exception becomes a message that is shown only after the form is enabled again and focus has
' moved.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports VBReport8.Viewer

''' <summary>自動車貸渡入力</summary>
Partial Public Class CarRentalEntryForm
    Inherits FRM_COM01_001

    '顧客検索対象項目

    '自動車の旧キー
    '税率の取得

#Region " 入力モード：追加（2段階目） "


    ''' <summary>
    ''' 入力モード：追加（2段階目）
    ''' </summary>
    Private Sub ResetForAddMode()

        ' Holds the error text built in Catch; Finally shows a message box only when this is no
        ' longer empty.
        Dim strErrMsg As String = ""

        Dim ctl As Control = Nothing

        ' Receives the rate read from FK14_GetZeirit, which is later written to txtKinZeiRitu
        ' instead of zero.
        Dim w_ZeiRitu As Integer = 0

        Try

            ' The form stays disabled while the fields are reset, and Finally always enables it
            ' again, even after an exception.
            Me.Enabled = False

            '初期設定する項目を設定します
            Call SetControl()

            'データ入力箇所を初期化します
            Call HensuuClear_On_DataInput()

            '自動車の旧キー情報をクリア
            m_CarOld.Initialize()

            '税率取得
            w_ZeiRitu = FK14_GetZeirit(m_KazeiAll, gunyKAZEI_URI_CD, m_KjnDate.StartUpSysYmd)

            '部品ボタンを無効にする
            btnPutToksk.Enabled = False
            ' These three buttons stay disabled in this mode; SubChangeMode may change them
            ' afterwards.
            btnPutKasiwatasi.Enabled = False
            btnPutOutYmd.Enabled = False

            '貸渡番号
            OrderNoText.Text = ""
            ' Each cleared field also has Modified set to False, so the reset leaves it marked as
            ' unchanged and only later user input counts as an edit.
            OrderNoText.Modified = False
            lblLineNo.Text = ""

            '顧客検索対象項目の初期化
            Call m_TargetJyu.Initialize()

            'ご依頼主
            txtKariNm.Text = ""
            txtKariNm.Modified = False
            txtKariTel.Text = ""
            txtKariTel.Modified = False
            txtKariAdr.Text = ""
            txtKariAdr.Modified = False

            '運転者
            txtUntenNm.Text = ""
            txtUntenNm.Modified = False
            txtUntenTel.Text = ""
            txtUntenTel.Modified = False
            txtUntenAdr.Text = ""
            txtUntenAdr.Modified = False
            ' A new driver defaults to the male radio button rather than having neither option
            ' checked.
            radSex_Man.Checked = True
            ' SelectedIndex = 0 on an empty list would throw, so an empty era list clears the text
            ' instead.
            If cboUntenNengo.Items.Count > 0 Then
                cboUntenNengo.SelectedIndex = 0
            Else
                cboUntenNengo.Text = ""
            End If
            cboUntenNengo.Modified = False
            '生年月日の初期化
            txtUntenBirthDay.Text = ""
            txtUntenBirthDay.Modified = False
            txtUntenLicenseNo.Text = ""
            txtUntenLicenseNo.Modified = False
            cboUntenLicenseSyu.Text = ""
            cboUntenLicenseSyu.Modified = False
            If cboUntenNengo.Items.Count > 0 Then
                cboUntenLicenceLimitNengo.SelectedIndex = 0
            Else
                cboUntenLicenceLimitNengo.Text = ""
            End If
            cboUntenLicenceLimitNengo.Modified = False
            '有効期限の初期化
            txtUntenLicenseLimitYmd.Text = ""
            txtUntenLicenseLimitYmd.Modified = False

            '貸渡時間項目
            txtKasiKikanFrYmd.Text = ""
            txtKasiKikanFrYmd.Modified = False
            txtKasiKikanFrTime.Text = ""
            txtKasiKikanFrTime.Modified = False
            txtKasiKikanToYmd.Text = ""
            txtKasiKikanToYmd.Modified = False
            txtKasiKikanToTime.Text = ""
            txtKasiKikanToTime.Modified = False

            '車輌情報の初期化
            txtKasiHinCd.Text = ""
            txtKasiHinCd.Modified = False
            cboKanriNo.Text = ""
            cboKanriNo.Modified = False
            lblCarLicenseNo.Text = ""
            lblCarSyuFlNm.Text = ""
            lblCarNm.Text = ""
            lblCarColor.Text = ""

            '配車地
            cboKasiMiseNmOut.Text = ""
            cboKasiMiseNmOut.Modified = False
            cboKasiMiseNmIn.Text = ""
            cboKasiMiseNmIn.Modified = False
            cboKasiMokuteki.Text = ""
            cboKasiMokuteki.Modified = False
            ' The passenger count starts at 1, unlike the other numeric fields, which start at 0.
            txtKasiNinzu.Value = 1
            txtKasiNinzu.Modified = False
            txtKasiMemo1.Text = ""
            txtKasiMemo1.Modified = False
            txtKasiMemo2.Text = ""
            txtKasiMemo2.Modified = False
            txtKasiMemo3.Text = ""
            txtKasiMemo3.Modified = False

            '貸出担当者
            txtKasiNinTanCdOut.Text = ""
            txtKasiNinTanCdOut.Modified = False
            lblKasiNinTanNmOut.Text = ""
            txtKasiNinTanCdIn.Text = ""
            txtKasiNinTanCdIn.Modified = False
            lblKasiNinTanNmIn.Text = ""

            '使用明細

            '渡し
            txtSiyoOutYmd.Text = ""
            txtSiyoOutYmd.Modified = False
            txtSiyoOutTime.Text = ""
            txtSiyoOutTime.Modified = False
            ' Distances and the differences below start at 0 so that later calculations begin from
            ' an empty usage record.
            txtSiyoOutKyori.Value = 0
            txtSiyoOutKyori.Modified = False

            '受領
            txtSiyoInYmd.Text = ""
            txtSiyoInYmd.Modified = False
            txtSiyoInTime.Text = ""
            txtSiyoInTime.Modified = False
            txtSiyoInKyori.Value = 0
            txtSiyoInKyori.Modified = False

            '差
            txtSiyoDiffHour.Value = 0
            txtSiyoDiffHour.Modified = False
            txtSiyoDiffMinute.Value = 0
            txtSiyoDiffMinute.Modified = False
            txtSiyoDiffKyori.Value = 0
            txtSiyoDiffKyori.Modified = False

            '金額明細関連項目
            '基本料金
            txtKinKihonHour.Value = 0
            txtKinKihonHour.Modified = False
            txtKinKihonTanka.Value = 0
            txtKinKihonTanka.Modified = False
            txtKinKihonKin.Value = 0
            txtKinKihonKin.Modified = False

            '延長料金時間
            txtKinOverHour.Value = 0
            txtKinOverHour.Modified = False
            txtKinOverTanka.Value = 0
            txtKinOverTanka.Modified = False
            txtKinOverKin.Value = 0
            txtKinOverKin.Modified = False

            '延長料金距離
            txtKinOverKmKm.Value = 0
            txtKinOverKmKm.Modified = False
            txtKinOverKmTanka.Value = 0
            txtKinOverKmTanka.Modified = False
            txtKinOverKmKin.Value = 0
            txtKinOverKmKin.Modified = False

            'ガソリン代
            txtKinGasLiter.Value = 0
            txtKinGasLiter.Modified = False
            txtKinGasTanka.Value = 0
            txtKinGasTanka.Modified = False
            txtKinGasKin.Value = 0
            txtKinGasKin.Modified = False

            'その他１
            cboKinOtherTitle1.Text = ""
            cboKinOtherTitle1.Modified = False
            txtKinOtherNm1.Text = ""
            txtKinOtherNm1.Modified = False
            txtKinOtherKin1.Value = 0
            txtKinOtherKin1.Modified = False

            'その他２
            cboKinOtherTitle2.Text = ""
            cboKinOtherTitle2.Modified = False
            txtKinOtherNm2.Text = ""
            txtKinOtherNm2.Modified = False
            txtKinOtherKin2.Value = 0
            txtKinOtherKin2.Modified = False

            'その他３
            cboKinOtherTitle3.Text = ""
            cboKinOtherTitle3.Modified = False
            txtKinOtherNm3.Text = ""
            txtKinOtherNm3.Modified = False
            txtKinOtherKin3.Value = 0
            txtKinOtherKin3.Modified = False

            '合計
            txtKinGokei.Value = 0
            txtKinGokei.Modified = False

            '保険関連
            txtKinHokenNm.Text = ""
            txtKinHokenNm.Modified = False
            txtKinHokenKin.Value = 0
            txtKinHokenKin.Modified = False

            '消費税関連
            '消費税抜
            txtKinZeinuki.Value = 0
            txtKinZeinuki.Modified = False
            '消費税率
            txtKinZeiRitu.Value = w_ZeiRitu
            txtKinZeiRitu.Modified = False
            '消費税額
            txtKinZeiKin.Value = 0
            txtKinZeiKin.Modified = False
            '消費税込
            txtKinZeikomi.Value = 0
            txtKinZeikomi.Modified = False

            '前払
            txtKinMaeKin.Value = 0
            txtKinMaeKin.Modified = False
            txtKinSasiKin.Value = 0
            txtKinSasiKin.Modified = False

            '領収日
            txtRyosyuYmd.Text = ""
            txtRyosyuYmd.Modified = False

            '入力モードの設定：追加（2段階目）
            Call SubChangeMode(MyMode.Add_2)

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the current method. The message is therefore
            ' ex.Message, a blank line, the declaring class name and this method's name.
            Dim st As System.Diagnostics.StackFrame _
              = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
        Finally
            ' Controls on a disabled form cannot take focus, so the form is enabled before any
            ' focus call.
            Me.Enabled = True
            ' Errors from moving focus are swallowed so they cannot stop the error message below
            ' from being shown.
            Try
                ' When ctl holds no enabled control, focus goes to the next control inside pnlMain
                ' through Com09.SetFocusToNextControl.
                If ctl IsNot Nothing AndAlso ctl.Enabled = True Then
                    ctl.Focus()
                Else
                    'フォーカス移動
                    Call Com09.SetFocusToNextControl(Me, Me.pnlMain, True, True, True)
                End If
                ctl = Nothing
            Catch ex As Exception
            End Try
            ' The message shows only when Catch has run, with C_GAMEN_NAME as the caption, and
            ' only after the form has been re-enabled and focus has been set.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region


End Class
