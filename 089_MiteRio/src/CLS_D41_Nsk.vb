''' <summary>入出庫伝票: D41_NYUSYU_HD / D42_NYUSYU_BD, with the stock postings of its lines in R31_SOUKO_HIN (DEN_BNR_CD '7').</summary>
Public Class CLS_D41_Nsk
    ''' <summary>
    ''' Written as DEN_BNR_CD on every stock posting and also passed to FK01_GetSaiban, so slip
    ''' numbering and the postings use the same category code.
    ''' </summary>
    Private Const C_DEN_BNR_CD As String = "7"
    ''' <summary>
    ''' Shared helper for every statement and for the transaction; the constructor rejects Nothing,
    ''' so later calls need no null check.
    ''' </summary>
    Private m_Com01 As Com01

    Public Enum enmKouSiji
        Del = -1
        Skip = 0
        Add = 1
    End Enum

    ''' <summary>
    ''' The Hin_ fields are not written to D42_NYUSYU_BD: Hin_ZAIKO_YOUHI decides whether stock rows
    ''' are posted, and Hin_TANPIN_FL decides whether KIKAKU becomes KANRI_NO.
    ''' </summary>
    Public Structure gtypNskBd
        Public MEI_SEQ, LINE_NO As Integer
        Public DENKU_CD, HIN_CD, HIN_NM1, KIKAKU, HIN_SYU_CD, TANI_NM, BIKOU, INPMAN, Hin_JIGYOU_CD As String
        Public SUR, Hin_TANI_JUR As Decimal
        Public Hin_ZAIKO_YOUHI As genmZaikoYouhi
        Public Hin_TANPIN_FL As Boolean
        Public KousinSiji As enmKouSiji
        ''' <summary>
        ''' Sets strings to "" and numbers to zero, so no field is Nothing when it is later bound as
        ''' a SQL parameter.
        ''' </summary>
        Public Sub Initialize()
            MEI_SEQ = 0 : LINE_NO = 0 : SUR = 0 : Hin_TANI_JUR = 0 : Hin_ZAIKO_YOUHI = genmZaikoYouhi.NotNeed : Hin_TANPIN_FL = False : KousinSiji = enmKouSiji.Skip
            DENKU_CD = "" : HIN_CD = "" : HIN_NM1 = "" : KIKAKU = "" : HIN_SYU_CD = "" : TANI_NM = "" : BIKOU = "" : INPMAN = "" : Hin_JIGYOU_CD = ""
        End Sub
    End Structure

    Public Structure gtypNskHd
        Public KAISYA_CD, DEN_YMD, SETL_YMD, MON_SIMYMD, DENKU_CD, NYUSOUKO_CD, SYUSOUKO_CD, TAN_CD, BUKA_CD, JIGYOU_CD, TEKI_CD, TEKI_NM, INPMAN As String
        Public DATA_NO, DEN_NO As Integer
        Public KousinSiji As enmKouSiji
        Public Bd As List(Of gtypNskBd)
        ''' <summary>
        ''' A default structure has Bd = Nothing, and InsertOneDenpyo's For Each over it would
        ''' throw, so call this before adding lines.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = "" : DEN_YMD = "" : SETL_YMD = "" : MON_SIMYMD = "" : DENKU_CD = "" : NYUSOUKO_CD = "" : SYUSOUKO_CD = ""
            TAN_CD = "" : BUKA_CD = "" : JIGYOU_CD = "" : TEKI_CD = "" : TEKI_NM = "" : INPMAN = ""
            DATA_NO = 0 : DEN_NO = 0 : KousinSiji = enmKouSiji.Skip : Bd = New List(Of gtypNskBd)
        End Sub
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_D41_Nsk初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>Numbers the slip, inserts its header and lines and posts the stock-managed lines (out of SYUSOUKO_CD, into NYUSOUKO_CD).
    ''' PI_CanCommit: the slip runs in its own transaction; otherwise in the caller's. PO_DenNo gets the slip number.</summary>
    Public Function InsertOneDenpyo(ByRef PI_Hd As gtypNskHd, ByVal PI_SvrTime As String, ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String, ByRef PO_DenNo As String) As Integer
        Dim blnTran As Boolean = False
        ' -255 stays the result on every Exit Try or exception; only reaching the end sets 0.
        InsertOneDenpyo = -255
        Try
            ' When False, blnTran stays False, so neither Commit nor RollBack runs here and the
            ' caller must undo the partial rows after a nonzero result.
            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> 0 Then PO_ErrMsg = "トランザクションの開始に失敗しました。" : Exit Try
                blnTran = True
            End If
            Dim hou As genmSaibanHou, minNo, maxNo As Integer
            ' The header and line inserts and PO_DenNo use DATA_NO and DEN_NO as they stand after
            ' this call, so it must run first.
            If FK01_GetSaiban(True, C_DEN_BNR_CD, PI_Hd.DEN_YMD, hou, PI_Hd.DATA_NO, PI_Hd.DEN_NO, PO_ErrMsg, minNo, maxNo) <> 0 Then Exit Try
            With PI_Hd
                ' CNTER starts at 0 and MNT_YMD takes the server time supplied by the caller.
                If m_Com01.RunSqlPrm("INSERT INTO D41_NYUSYU_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SETL_YMD, MON_SIMYMD, DENKU_CD, NYUSOUKO_CD, SYUSOUKO_CD, TAN_CD, BUKA_CD, JIGYOU_CD, TEKI_CD, TEKI_NM, INPMAN, MNT_YMD, CNTER) " &
                                     "VALUES (@K, @D, @N, @Y, @S, @M, @DK, @NS, @SS, @T, @B, @J, @TC, @TN, @I, @MY, 0)", 0,
                                     "@K", .KAISYA_CD, "@D", .DATA_NO, "@N", .DEN_NO, "@Y", .DEN_YMD, "@S", .SETL_YMD, "@M", .MON_SIMYMD, "@DK", .DENKU_CD,
                                     "@NS", .NYUSOUKO_CD, "@SS", .SYUSOUKO_CD, "@T", .TAN_CD, "@B", .BUKA_CD, "@J", .JIGYOU_CD, "@TC", .TEKI_CD, "@TN", .TEKI_NM,
                                     "@I", .INPMAN, "@MY", PI_SvrTime) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "入出庫データの追加に失敗しました。" & vbCrLf & m_Com01.ErrorMessage : Exit Try
                End If
                ' Each line is inserted before its stock postings, in list order; a failure part
                ' way leaves the earlier rows in place until a rollback.
                For Each bd As gtypNskBd In .Bd
                    If m_Com01.RunSqlPrm("INSERT INTO D42_NYUSYU_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, KIKAKU, HIN_SYU_CD, SUR, TANI_NM, BIKOU, INPMAN, CNTER) " &
                                         "VALUES (@K, @D, @S, @L, @DK, @H, @HN, @KK, @HS, @SUR, @TN, @BK, @I, 0)", 0,
                                         "@K", .KAISYA_CD, "@D", .DATA_NO, "@S", bd.MEI_SEQ, "@L", bd.LINE_NO, "@DK", bd.DENKU_CD, "@H", bd.HIN_CD, "@HN", bd.HIN_NM1,
                                         "@KK", bd.KIKAKU, "@HS", bd.HIN_SYU_CD, "@SUR", bd.SUR, "@TN", bd.TANI_NM, "@BK", bd.BIKOU, "@I", bd.INPMAN) <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "入出庫明細データの追加に失敗しました。" & vbCrLf & m_Com01.ErrorMessage : Exit Try
                    End If
                    If bd.Hin_ZAIKO_YOUHI <> genmZaikoYouhi.Need Then Continue For
                    ' Each line gives two postings: the quantity negated for SYUSOUKO_CD and as is
                    ' for NYUSOUKO_CD. For example, SUR 5 from warehouse A to B posts A -5 and B
                    ' +5.
                    For Each io As KeyValuePair(Of String, Decimal) In {New KeyValuePair(Of String, Decimal)(.SYUSOUKO_CD, -bd.SUR), New KeyValuePair(Of String, Decimal)(.NYUSOUKO_CD, bd.SUR)}
                        ' A blank warehouse code skips that side, so a slip with no source
                        ' warehouse posts only +5 to the destination.
                        If io.Key = "" Then Continue For
                        ' DEN_YMD fills both DEN_YMD and INOUT_YMD. KANRI_NO is KIKAKU for items
                        ' with Hin_TANPIN_FL set and "" for all others.
                        If m_Com01.RunSqlPrm("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, MEI_SEQ, KANRI_NO, DENKU_CD, SUR, INPMAN, CNTER) " &
                                             "VALUES (@K, @SK, @H, @Y, @Y, @B, @D, @S, @KN, @DK, @SUR, @I, 0)", 0,
                                             "@K", .KAISYA_CD, "@SK", io.Key, "@H", bd.HIN_CD, "@Y", .DEN_YMD, "@B", C_DEN_BNR_CD, "@D", .DATA_NO, "@S", bd.MEI_SEQ,
                                             "@KN", If(bd.Hin_TANPIN_FL, bd.KIKAKU, ""), "@DK", bd.DENKU_CD, "@SUR", io.Value, "@I", bd.INPMAN) <> Com01Def.Com01Err.Ok Then
                            PO_ErrMsg = "在庫データの追加に失敗しました。" & vbCrLf & m_Com01.ErrorMessage : Exit Try
                        End If
                    Next
                Next
            End With
            ' Clearing blnTran after the commit keeps Finally from rolling back work that is
            ' already committed.
            If blnTran Then m_Com01.Commit() : blnTran = False
            ' PO_DenNo is set only on success.
            PO_DenNo = CStr(PI_Hd.DEN_NO)
            InsertOneDenpyo = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this class
            ' and InsertOneDenpyo rather than the place that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Runs on any exit before the commit while the method owns the transaction.
            If blnTran Then m_Com01.RollBack()
        End Try
    End Function
End Class
