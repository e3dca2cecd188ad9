' Gathers the data for the product ledger report, decides which warehouse and item groups to leave
' out, decides which cells each row shows, and builds up subtotals. GetDaityoData copies the
' screen conditions into m_Joken, then rebuilds m_ds through GetData and m_dsZan through
' GetZandaka. For the per-unit report it also runs a per-unit balance step, chosen by the
' inventory display mode. Progress and cancel checks run between these steps. HasseiSum and
' HasseiSum_Tanpin read the Hassei table of m_ds and apply the exclusion flags in m_Joken.
' HyojiHantei and AddKei_HasseiSur then work row by row, using m_Joken.Tyohyo and the shared
' totals m_hinKei and m_tanpinKei.
Partial Public Class FRM_LZ12_001
    Inherits MiteRio.FRM_COM01_001

#Region "自分で定義した変数"

    '小計/計クラス
    Structure KeiStruct
        ''' <summary>
        ''' Holds one subtotal or total row. The string fields identify the group, and the Sur
        ''' fields collect quantities one row at a time in AddKei_HasseiSur.
        ''' </summary>
        Public DataType As String
        Public DataNo As Integer
        Public SoukoCd As String
        Public SoukoRm As String
        Public HinCd As String
        Public HinNm As String
        Public HinKm As String
        Public HinRm As String
        Public KanriNo As String
        Public KasiSur As Decimal
        Public UriSur As Decimal
        Public KenSur As Decimal
        Public MessonSur As Decimal
        Public KenSebSur As Decimal
        Public SebSur As Decimal
        Public SirSur As Decimal
        ''' <summary>
        ''' AddKei_HasseiSur adds both NYU_SUR and SYU_SUR into this one field, so it holds their
        ''' combined sum.
        ''' </summary>
        Public NyuSyuSur As Decimal
        Public ZanSur As Decimal
        Public MiseibiSur As Decimal

        Public StartZan As Decimal
        Public CurrentZan As Decimal

        ''' <summary>
        ''' Resets the key strings to "" and every quantity and balance to 0, so that one instance
        ''' can be reused for the next group.
        ''' </summary>
        Public Sub Initialize()
            Me.DataType = ""
            Me.DataNo = 0
            Me.SoukoCd = ""
            Me.SoukoRm = ""
            Me.HinCd = ""
            Me.HinNm = ""
            Me.HinRm = ""
            Me.KanriNo = ""
            Me.KasiSur = 0
            Me.UriSur = 0
            Me.KenSur = 0
            Me.MessonSur = 0
            Me.KenSebSur = 0
            Me.SebSur = 0
            Me.SirSur = 0
            Me.NyuSyuSur = 0
            Me.ZanSur = 0
            Me.MiseibiSur = 0

            Me.StartZan = 0
            Me.CurrentZan = 0
        End Sub

    End Structure

#End Region

#Region "メンバー定数"

    '画面処理モード定数
    Private Enum MyMode As Integer
        ''' <summary>
        ''' InitErr is fixed at 0, so Init and Hyoji follow as 1 and 2.
        ''' </summary>
        InitErr = 0
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Grid column indexes count up from 0 in the order declared, so inserting or moving a member
    ''' shifts every later index. ListEnd comes out as 23, which equals the number of real columns
    ''' before it.
    ''' </summary>
    Private Enum enmCol As Integer
        Ymd              '日付
        SakiRm           '得意先
        DenNo            '伝票番号
        DenkuRm           'データ区分
        Syubetu           '種別
        KanriNo          '管理NO
        Tanka            '単価
        KasiSur          '仮出数量
        UriSur           '売上数量
        KenSur           '検収数量
        MessonSur
        SirSur           '仕入数量
        NyuSyuSur        '入出数量
        ZanSur           '残数量
        KenSebSur
        SebSur
        ZanMiseibi
        KasiKanou        '仮出可能数量
        StartYmd
        Bikou            '備考
        DataType         'データ種類
        DataNo           'データ内No      
        MeiSeq           '伝票内明細SEQ
        ListEnd         '終端であること示すため必要
    End Enum

#End Region

    ''' <summary>
    ''' 帳票作成用データ取得
    ''' </summary>
    ''' <returns>処理ステータス(-255：エラー、0：成功)</returns>
    Private Function GetDaityoData() As Integer

        'エラーメッセージ用変数の初期化
        Dim strErrMsg As String = ""
        '戻り値の初期化
        GetDaityoData = -255

        ' The return value stays -255 unless every step succeeds, because each Exit Try skips the
        ' final assignment of 0.
        Try
            '条件クラス格納
            m_Joken.Tyohyo = cboTyohyoSyu.SelectedIndex
            m_Joken.KikanFr = Trim(txtKikanFr.Text)
            m_Joken.KikanTo = Trim(txtKikanTo.Text)
            m_Joken.SoukoCd = Trim(txtSoukoCd.Text)
            m_Joken.HinCd = Trim(txtHinCd.Text)
            m_Joken.KanriNo = Trim(cboKanriNo.Text)
            ' Any state other than the ledger-stock radio button being checked counts as sales
            ' stock.
            If radCyoboZaiko.Checked Then
                m_Joken.ZaikoHyoji = ZaikoHyouji.CyoboZaiko
            Else
                m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko
            End If

            '処理バーの値を設定します
            m_frmSyori.SetBarValue(2, 0, 0)

            '一覧用DataSetを初期化
            If Not m_ds Is Nothing Then
                Call m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            'データ取得
            If GetData(strErrMsg) < 0 Then
                Exit Try
            End If

            '処理バーのカウントを１つ進めます
            m_frmSyori.CountUp(0)

            'アプリケーションの処理権を一旦渡します
            Application.DoEvents()

            'もし、中止ボタンが押されていれば処理を終了します
            If m_frmSyori.CancelClicked Then
                ' Setting the message makes Finally show it. A cancelled run still returns -255.
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '残高データを取得します。
            '一覧用DataSetを初期化
            If Not m_dsZan Is Nothing Then
                Call m_dsZan.Dispose()
                m_dsZan = Nothing
            End If

            m_dsZan = New DataSet
            ' GetZandaka fills the newly created m_dsZan, which the per-unit steps below receive
            ' in turn.
            If GetZandaka(m_dsZan, strErrMsg) < 0 Then
                Exit Try
            End If

            '単品別の場合
            If m_Joken.Tyohyo = TyohyoSyu.CdTanpin Then
                If m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko Then
                    If GetZandaka_Tanpin_Eigyo(m_dsZan, strErrMsg) < 0 Then
                        Exit Try
                    End If
                Else
                    If GetZandaka_Tanpin_Chobo(m_dsZan, strErrMsg) < 0 Then
                        Exit Try
                    End If
                End If
            End If

            '処理バーのカウントを１つ進めます
            m_frmSyori.CountUp(0)

            'アプリケーションの処理権を一旦渡します
            Application.DoEvents()

            'もし、中止ボタンが押されていれば処理を終了します
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '戻り値設定
            GetDaityoData = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this class
            ' and method rather than where the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString() & vbCrLf &
                        st.GetMethod().Name

        Finally
            ' Any non-empty message, from an error or a cancellation, is shown as a warning. A
            ' successful run leaves the message empty.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 発生の数量合計(選択されたレコードを集計)
    ''' </summary>
    Private Function HasseiSum(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_ZanSur As Decimal, ByRef PO_drHasseiArr() As DataRow, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 to keep the group, 100 to exclude it, and -255 if an exception occurred, in
        ' which case PO_ErrMsg carries the details.
        Dim intRet As Integer = -255           '関数戻り値

        Try
            PO_ErrMsg = ""

            Dim decTotKasiSur As Decimal = 0
            Dim decTotUriSur As Decimal = 0
            Dim decTotKenSur As Decimal = 0
            Dim decTotKenSebSur As Decimal = 0
            Dim decTotSebSur As Decimal = 0
            Dim decTotSirSur As Decimal = 0
            Dim decTotNyuSur As Decimal = 0
            Dim decTotSyuSur As Decimal = 0

            ' The per-unit report sorts by KANRI_NO first, so that rows of one management number
            ' stay together. HyojiHantei depends on this when it compares KANRI_NO with the
            ' neighbouring rows.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.CdTanpin
                    PO_drHasseiArr = m_ds.Tables("Hassei").Select("SOUKO_CD = '" & PI_SoukoCd & "' AND HIN_CD = '" & PI_HinCd & "'", "KANRI_NO, YMD, DENPYO_TYPE, DEN_NO, LINE_NO")
                Case Else
                    PO_drHasseiArr = m_ds.Tables("Hassei").Select("SOUKO_CD = '" & PI_SoukoCd & "' AND HIN_CD = '" & PI_HinCd & "'", "YMD, DENPYO_TYPE, DEN_NO, LINE_NO")
            End Select

            ' When the select finds no rows the loop does not run, and every total stays 0.
            For i As Integer = 0 To PO_drHasseiArr.Length - 1
                decTotKasiSur += CDec(PO_drHasseiArr(i).Item("KASI_SUR"))
                decTotUriSur += CDec(PO_drHasseiArr(i).Item("URI_SUR"))
                decTotKenSur += CDec(PO_drHasseiArr(i).Item("KEN_SUR"))
                decTotKenSebSur += CDec(PO_drHasseiArr(i).Item("KEN_SEB_SUR"))
                decTotSebSur += CDec(PO_drHasseiArr(i).Item("SEB_SUR"))
                decTotSirSur += CDec(PO_drHasseiArr(i).Item("SIR_SUR"))
                decTotNyuSur += CDec(PO_drHasseiArr(i).Item("NYU_SUR"))
                decTotSyuSur += CDec(PO_drHasseiArr(i).Item("SYU_SUR"))
            Next

            ' The exclusion rules are tested in order and the first matching flag decides. If no
            ' flag matches, the group is kept.
            If m_Joken.Jogai_Hassei0 = True AndAlso PO_drHasseiArr.Length = 0 Then
                intRet = 100
            ElseIf m_Joken.Jogai_EndZan0 = True AndAlso
                (PI_ZanSur - decTotKasiSur - decTotUriSur + decTotKenSur - decTotKenSebSur + decTotSebSur + decTotSirSur + decTotNyuSur - decTotSyuSur) = 0 Then
                ' The closing balance is the start balance, minus the KASI, URI, KEN_SEB and SYU
                ' totals, plus the KEN, SEB, SIR and NYU totals. Example: ZanSur 10, UriSur 13,
                ' SirSur 3 gives 10 - 13 + 3 = 0, so the group is excluded. With UriSur 4 the
                ' result is 9 and the group is kept.
                intRet = 100
            ElseIf m_Joken.Jogai_All0 = True AndAlso
                PI_ZanSur = 0 AndAlso decTotKasiSur = 0 AndAlso decTotUriSur = 0 AndAlso decTotKenSur = 0 AndAlso decTotKenSebSur = 0 AndAlso
                decTotSebSur = 0 AndAlso decTotSirSur = 0 AndAlso decTotNyuSur = 0 AndAlso decTotSyuSur = 0 Then
                ' This rule needs the start balance and all eight totals to be zero. A group with
                ' no rows and a start balance of 0 therefore matches it.
                intRet = 100
            Else
                intRet = 0
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString() & vbCrLf &
                        st.GetMethod().Name
        End Try
        Return intRet
    End Function

    ''' <summary>
    ''' 発生の数量合計(選択されたレコードを集計)　※単品別
    ''' </summary>
    Private Function HasseiSum_Tanpin(ByVal PI_TanpinKei As KeiStruct, ByVal PI_ZanSur As Decimal, ByRef PO_drHasseiArr() As DataRow, ByRef PO_ErrMsg As String) As Integer

        ' Works the same way as HasseiSum but narrows the rows further by the KanriNo of the given
        ' subtotal. It returns 0, 100 or -255 in the same way.
        Dim intRet As Integer = -255           '関数戻り値

        Try
            PO_ErrMsg = ""

            Dim decTotKasiSur As Decimal = 0
            Dim decTotUriSur As Decimal = 0
            Dim decTotKenSur As Decimal = 0
            Dim decTotKenSebSur As Decimal = 0
            Dim decTotSebSur As Decimal = 0
            Dim decTotSirSur As Decimal = 0
            Dim decTotNyuSur As Decimal = 0
            Dim decTotSyuSur As Decimal = 0

            ' KANRI_NO is fixed by the filter, so the sort starts from the date.
            PO_drHasseiArr = m_ds.Tables("Hassei").Select("SOUKO_CD = '" & PI_TanpinKei.SoukoCd & "' AND HIN_CD = '" & PI_TanpinKei.HinCd &
                                                               "' AND KANRI_NO = '" & PI_TanpinKei.KanriNo & "'", "YMD, DENPYO_TYPE, DEN_NO, LINE_NO")

            For i As Integer = 0 To PO_drHasseiArr.Length - 1
                decTotKasiSur += CDec(PO_drHasseiArr(i).Item("KASI_SUR"))
                decTotUriSur += CDec(PO_drHasseiArr(i).Item("URI_SUR"))
                decTotKenSur += CDec(PO_drHasseiArr(i).Item("KEN_SUR"))
                decTotKenSebSur += CDec(PO_drHasseiArr(i).Item("KEN_SEB_SUR"))
                decTotSebSur += CDec(PO_drHasseiArr(i).Item("SEB_SUR"))
                decTotSirSur += CDec(PO_drHasseiArr(i).Item("SIR_SUR"))
                decTotNyuSur += CDec(PO_drHasseiArr(i).Item("NYU_SUR"))
                decTotSyuSur += CDec(PO_drHasseiArr(i).Item("SYU_SUR"))
            Next

            If m_Joken.Jogai_Hassei0 = True AndAlso PO_drHasseiArr.Length = 0 Then
                intRet = 100
            ElseIf m_Joken.Jogai_EndZan0 = True AndAlso
                (PI_ZanSur - decTotKasiSur - decTotUriSur + decTotKenSur - decTotKenSebSur + decTotSebSur + decTotSirSur + decTotNyuSur - decTotSyuSur) = 0 Then
                ' Uses the same closing-balance formula as HasseiSum, so for example a start of 5
                ' with Sir 2 and Syu 7 gives 0 and the group is excluded.
                intRet = 100
            ElseIf m_Joken.Jogai_All0 = True AndAlso
                PI_ZanSur = 0 AndAlso decTotKasiSur = 0 AndAlso decTotUriSur = 0 AndAlso decTotKenSur = 0 AndAlso decTotKenSebSur = 0 AndAlso
                decTotSebSur = 0 AndAlso decTotSirSur = 0 AndAlso decTotNyuSur = 0 AndAlso decTotSyuSur = 0 Then
                intRet = 100
            Else
                intRet = 0
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ReflectedType.ToString() & vbCrLf &
                        st.GetMethod().Name
        End Try
        Return intRet
    End Function

    ''' <summary>
    ''' 表示判定
    ''' </summary>
    Private Function HyojiHantei(ByRef PI_drRowArr() As DataRow, ByRef PI_NowRowIndex As Integer, ByRef PO_HyojiZan As Boolean, ByRef PO_HyojiYmd As Boolean, ByRef PO_HyojiDenNo As Boolean) As Integer

        ' Sets the three flags through ByRef by comparing the current row with its neighbours.
        ' PI_NowRowIndex must lie between 0 and Length - 1 of a non-empty array.
        Dim drNow As Data.DataRow = Nothing         'カレント行
        Dim drPre As Data.DataRow = Nothing         '前の行
        Dim drNext As Data.DataRow = Nothing        '次の行

        ' The first row has no previous row and the last row has no next row. A missing neighbour
        ' forces the matching flags to True.
        If PI_NowRowIndex <> 0 Then
            drPre = PI_drRowArr(PI_NowRowIndex - 1)
        End If
        'カレント行
        drNow = PI_drRowArr(PI_NowRowIndex)
        If PI_NowRowIndex <> PI_drRowArr.Length - 1 Then
            drNext = PI_drRowArr(PI_NowRowIndex + 1)
        End If

        '残数量を表示するか判定
        If drNext Is Nothing OrElse CStr(drNow.Item("YMD")).Trim <> CStr(drNext.Item("YMD")).Trim Then
            PO_HyojiZan = True
        Else
            If m_Joken.Tyohyo = TyohyoSyu.CdTanpin Then
                If drNext Is Nothing OrElse CStr(drNow.Item("KANRI_NO")).Trim <> CStr(drNext.Item("KANRI_NO")).Trim Then
                    PO_HyojiZan = True
                Else
                    PO_HyojiZan = False
                End If
            Else
                PO_HyojiZan = False
            End If
        End If

        '日付を表示するか判定
        If drPre Is Nothing OrElse CStr(drPre.Item("YMD")).Trim <> CStr(drNow.Item("YMD")).Trim Then
            PO_HyojiYmd = True
        Else
            If m_Joken.Tyohyo = TyohyoSyu.CdTanpin Then
                If drPre Is Nothing OrElse CStr(drPre.Item("KANRI_NO")).Trim <> CStr(drNow.Item("KANRI_NO")).Trim Then
                    PO_HyojiYmd = True
                Else
                    PO_HyojiYmd = False
                End If
            Else
                PO_HyojiYmd = False
            End If
        End If

        '伝票番号を表示するか判定
        If drPre Is Nothing OrElse (CStr(drPre.Item("DATA_TYPE")).Trim <> CStr(drNow.Item("DATA_TYPE")).Trim OrElse
                                    CStr(drPre.Item("DEN_NO")).Trim <> CStr(drNow.Item("DEN_NO")).Trim) Then
            PO_HyojiDenNo = True
        Else
            If m_Joken.Tyohyo = TyohyoSyu.CdTanpin Then
                If drPre Is Nothing OrElse CStr(drPre.Item("KANRI_NO")).Trim <> CStr(drNow.Item("KANRI_NO")).Trim Then
                    PO_HyojiDenNo = True
                Else
                    If PO_HyojiYmd = True Then
                        PO_HyojiDenNo = True
                    Else
                        PO_HyojiDenNo = False
                    End If
                End If
            Else
                If PO_HyojiYmd = True Then
                    PO_HyojiDenNo = True
                Else
                    PO_HyojiDenNo = False
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Adds one Hassei row's quantities to the item subtotal m_hinKei, and in the per-unit report
    ''' to m_tanpinKei as well. The totals are only added to here and never reset.
    ''' </summary>
    Private Sub AddKei_HasseiSur(ByRef PI_drHassei As DataRow)
        m_hinKei.KasiSur += CDec(PI_drHassei.Item("KASI_SUR"))
        m_hinKei.UriSur += CDec(PI_drHassei.Item("URI_SUR"))
        m_hinKei.KenSur += CDec(PI_drHassei.Item("KEN_SUR"))
        m_hinKei.MessonSur += CDec(PI_drHassei.Item("MESSON_SUR"))
        m_hinKei.KenSebSur += CDec(PI_drHassei.Item("KEN_SEB_SUR"))
        m_hinKei.SebSur += CDec(PI_drHassei.Item("SEB_SUR"))
        m_hinKei.SirSur += CDec(PI_drHassei.Item("SIR_SUR"))
        m_hinKei.NyuSyuSur += CDec(PI_drHassei.Item("NYU_SUR")) + CDec(PI_drHassei.Item("SYU_SUR"))
        If m_Joken.Tyohyo = TyohyoSyu.CdTanpin Then
            m_tanpinKei.KasiSur += CDec(PI_drHassei.Item("KASI_SUR"))
            m_tanpinKei.UriSur += CDec(PI_drHassei.Item("URI_SUR"))
            m_tanpinKei.KenSur += CDec(PI_drHassei.Item("KEN_SUR"))
            m_tanpinKei.MessonSur += CDec(PI_drHassei.Item("MESSON_SUR"))
            m_tanpinKei.KenSebSur += CDec(PI_drHassei.Item("KEN_SEB_SUR"))
            m_tanpinKei.SebSur += CDec(PI_drHassei.Item("SEB_SUR"))
            m_tanpinKei.SirSur += CDec(PI_drHassei.Item("SIR_SUR"))
            m_tanpinKei.NyuSyuSur += CDec(PI_drHassei.Item("NYU_SUR")) + CDec(PI_drHassei.Item("SYU_SUR"))
        End If
    End Sub

End Class
