' Loads purchase data from the database into header structures that carry nested body lines. Both
' public readers build their query with MakeSqlRead, run it through the shared Com01 helper, and
' then walk the flat joined rows in order. A new header starts when the data number changes, and a
' new body starts when MEI_SEQ changes. Later rows with the same MEI_SEQ fill that body's
' KihonLine. GetOneDenpyo narrows the shared m_Joken conditions to one data number itself, but
' GetDenpyoLst uses whatever m_Joken already holds, so callers must set it first and must not
' expect it to survive a call to GetOneDenpyo.
Imports System.Data.SqlClient
Imports MiteRio.Com01Def
Imports MiteRio.FKDef

Partial Public Class CLS_D31_Sir
    '------------------------------------------------------------------------------------
    '   定数定義
    '------------------------------------------------------------------------------------
    Private Const C_CLASS_NAME As String = "CLS_D31_Sir"


    '------------------------------------------------------------------------------------
    '   変数宣言
    '------------------------------------------------------------------------------------
    Private m_Com01 As Com01
    ''' <summary>
    ''' Public so callers can fill the search conditions before GetDenpyoLst. GetOneDenpyo
    ''' reinitializes it and overwrites DataNo_Fr and DataNo_To.
    ''' </summary>
    Public m_Joken As gtypSearch


    '------------------------------------------------------------------------------------
    '   [初期処理]クラス初期化
    '
    '   《引数》
    '       PI_Com01    :   共通クラス
    '
    '------------------------------------------------------------------------------------
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Fails at construction because every reader depends on m_Com01 to run its query.
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_D31_Sir初期化エラー  PI_Com01がNothingです")

        m_Com01 = PI_Com01
        ' Starts the instance with cleared search conditions.
        Call m_Joken.Initialize()

    End Sub

    '------------------------------------------------------------------------------------
    '   [I/F]1件の仕入データを読み込み
    '
    '   《引数》
    '       PI_DataNo       :   データNo
    '       PO_Struct       :   データNoに一致する仕入データの内容を設定するための構造体
    '       PO_ErrMsg       :   エラー時のエラーメッセージ
    '       PI_GetHdOnly    :   Trueの場合、ヘッダ情報だけ読み込む
    '
    '   《戻値》
    '       共通エラー     0      : 成功
    '                     他     : 失敗
    '
    '------------------------------------------------------------------------------------
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, ByRef PO_Struct As gtypSirHd, ByRef PO_ErrMsg As String, Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        Const THIS_METHOD_NAME As String = "GetOneDenpyo"
        ' Stays -255 unless every step succeeds, so each error branch only needs to set PO_ErrMsg
        ' and jump to _RET_.
        Dim ret As Integer = -255
        Dim com_err As Com01Def.Com01Err
        Dim mySql As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' Reset first so conditions left over from an earlier search cannot narrow this read.
            ' Setting From and To to the same number selects a single slip, and this is done
            ' before MakeSqlRead builds the query.
            With m_Joken
                Call .Initialize()
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With

            'SQL作成
            mySql = MakeSqlRead(PI_GetHdOnly)

            'SQL実行
            ds = New DataSet
            com_err = m_Com01.ExecuteAdapter(mySql, ds, "")
            If com_err <> Com01Err.Suc Then
                ' Inv is returned as is, bypassing _RET_. The Finally block still disposes the
                ' DataSet. Other failures leave ret at -255.
                If com_err = Com01Err.Inv Then Return Com01Err.Inv
                PO_ErrMsg = "仕入データの読み込みに失敗しました。"
                GoTo _RET_
            End If

            With ds.Tables(0)
                ' The header comes from the first row. If the query returns no rows, Rows(0)
                ' throws, the Catch records the exception text, and the method returns -255.
                Call SetToStructHd(.Rows(0), PO_Struct)

                If PI_GetHdOnly = False Then
                    Dim wk_bd As gtypSirBd = Nothing
                    Dim wk_MEI_SEQ As Integer = -255
                    ' Example with rows (MEI_SEQ, flag) = (1, normal), (1, kihon), (2, normal):
                    ' body 1 gets its KihonLine and is added when row 3 arrives, body 2 is added
                    ' after the loop, and Max_MEI_SEQ is raised to 2 if it was lower.
                    For i As Integer = 0 To .Rows.Count - 1
                        Dim wk_row As DataRow = .Rows(i)
                        With wk_row
                            If CInt(.Item("MEI_SEQ")) <> wk_MEI_SEQ Then
                                ' The -255 sentinel means no body is pending yet, so the first row
                                ' adds nothing.
                                If wk_MEI_SEQ <> -255 Then
                                    If PO_Struct.Max_MEI_SEQ < wk_bd.MEI_SEQ Then PO_Struct.Max_MEI_SEQ = wk_bd.MEI_SEQ
                                    PO_Struct.Bd.Add(wk_bd)
                                End If

                                wk_MEI_SEQ = CInt(.Item("MEI_SEQ"))

                                ' Every new MEI_SEQ group must open with a normal-line row. A
                                ' group that starts with any other flag stops the read with ret
                                ' still -255.
                                If CInt(.Item("GYO_SYU_FL")) <> genmGyoSyuFl.NormalLine Then
                                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                                vbCrLf & _
                                                "行種類フラグが「0：通常行」のレコードがありません。" & vbCrLf & _
                                                "（仕入データボディ　仕入データNo[" & CInt(.Item("DATA_NO")) & "]　仕入明細SEQ[" & CInt(.Item("MEI_SEQ")) & "]）"
                                    GoTo _RET_
                                End If

                                Call SetToStructBd(wk_row, wk_bd)

                            Else
                                ' Continuation rows of the same MEI_SEQ are accepted only as
                                ' KihonLine. Any other flag aborts the read.
                                Select Case CType(CInt(.Item("GYO_SYU_FL")), genmGyoSyuFl)
                                    Case genmGyoSyuFl.KihonLine
                                        Call SetToStructBd2(wk_row, wk_bd.KihonLine)

                                    Case Else
                                        PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                                    vbCrLf & _
                                                    "行種類フラグが不正なレコードが存在しています。" & vbCrLf & _
                                                    "（仕入データボディ　仕入データNo[" & CInt(.Item("DATA_NO")) & "]　仕入明細SEQ[" & CInt(.Item("MEI_SEQ")) & "]）"
                                        GoTo _RET_
                                End Select
                            End If
                        End With
                    Next

                    ' Flushes the body still held when the loop ends. It is skipped only when no
                    ' row set the sentinel.
                    If wk_MEI_SEQ <> -255 Then
                        If PO_Struct.Max_MEI_SEQ < wk_bd.MEI_SEQ Then PO_Struct.Max_MEI_SEQ = wk_bd.MEI_SEQ
                        PO_Struct.Bd.Add(wk_bd)
                    End If
                End If
            End With

            ret = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with its declaring type and name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the result or the message
            ' already set.
            Try
                If ds Is Nothing = False Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
' The error branches jump here with GoTo. The Finally block runs before control arrives.
_RET_:
        Return ret

    End Function

    '------------------------------------------------------------------------------------
    '   [I/F]複数件の仕入データを読み込み(Join方式)
    '
    '   ・検索条件に一致する仕入データを読込み、データNo毎にネスト化してリストに追加する
    '
    '   《引数》
    '       PO_DataList     :   読込んだデータをネスト化して追加するリスト
    '       PO_ErrMsg       :   エラー時のエラーメッセージ
    '       PI_GetHdOnly    :   Trueの場合、ヘッダ情報だけ読み込む
    '
    '   《戻値》
    '       共通エラー     0      : 成功
    '                     他     : 失敗
    '
    '------------------------------------------------------------------------------------
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypSirHd), ByRef PO_ErrMsg As String, Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        Const THIS_METHOD_NAME As String = "GetDenpyoLst"
        Dim ret As Integer = -255
        Dim com_err As Com01Def.Com01Err
        Dim mySql As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""


            '入力チェック
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "仕入データを設定するリストがNothingです"
                GoTo _RET_
            End If
            ' Cleared before the query runs. If a later row fails, the list can still hold the
            ' headers added before that row.
            Call PO_DataList.Clear()


            'SQL作成
            mySql = MakeSqlRead(PI_GetHdOnly)

            'SQL実行
            ds = New DataSet
            com_err = m_Com01.ExecuteAdapter(mySql, ds, "")
            If com_err <> Com01Err.Suc Then
                If com_err = Com01Err.Inv Then Return Com01Err.Inv
                PO_ErrMsg = "仕入データの読み込みに失敗しました。"
                GoTo _RET_
            End If

            With ds.Tables(0)
                If PI_GetHdOnly = True Then
                    Dim wk_hd As gtypSirHd = Nothing
                    ' The first row seeds the header, so row 0 never triggers an add. Rows sharing
                    ' a data number collapse into one header. Example: data numbers 5,5,7 give a
                    ' list of 5 and 7. An empty result leaves the list empty.
                    If .Rows.Count > 0 Then
                    Call SetToStructHd(.Rows(0), wk_hd)
                    For i As Integer = 0 To .Rows.Count - 1
                        Dim wk_row As DataRow = .Rows(i)
                        With wk_row
                            If CInt(.Item("DATA_NO")) <> wk_hd.DATA_NO Then
                                PO_DataList.Add(wk_hd)
                                Call SetToStructHd(wk_row, wk_hd)
                            End If
                        End With
                    Next
                    PO_DataList.Add(wk_hd)
                    End If


                Else
                    Dim wk_hd As gtypSirHd = Nothing
                    Dim wk_bd As gtypSirBd = Nothing

                    ' -255 marks that no header has been started yet. The flush code below relies
                    ' on this to add nothing before the first real row.
                    Dim tbl_DATA_NO As Integer = -255
                    Dim wk_MEI_SEQ As Integer = -255

                    For i As Integer = 0 To .Rows.Count - 1
                        Dim wk_row As DataRow = .Rows(i)
                        With wk_row
                            ' Either key changing closes the pending body. Example with rows
                            ' (DATA_NO, MEI_SEQ) = (5, 1), (7, 1): MEI_SEQ repeats, but the
                            ' DATA_NO change still starts a new body under a new header.
                            If CInt(.Item("DATA_NO")) <> tbl_DATA_NO OrElse _
                                    CInt(.Item("MEI_SEQ")) <> wk_MEI_SEQ Then

                                ' The pending body must be added before SetToStructHd replaces
                                ' wk_hd; otherwise it would land under the next slip's header.
                                If wk_MEI_SEQ <> -255 Then
                                    If wk_hd.Max_MEI_SEQ < wk_bd.MEI_SEQ Then wk_hd.Max_MEI_SEQ = wk_bd.MEI_SEQ
                                    wk_hd.Bd.Add(wk_bd)
                                End If

                                ' Example with rows (5, 1), (5, 2), (7, 1): at row 3, body 2 goes
                                ' into header 5, header 5 is appended, and header 7 is started.
                                If CInt(.Item("DATA_NO")) <> tbl_DATA_NO Then
                                    If tbl_DATA_NO <> -255 Then
                                        PO_DataList.Add(wk_hd)
                                    End If

                                    Call SetToStructHd(wk_row, wk_hd)
                                    tbl_DATA_NO = CInt(.Item("DATA_NO"))
                                End If


                                wk_MEI_SEQ = CInt(.Item("MEI_SEQ"))

                                ' The same rule as in GetOneDenpyo applies: each MEI_SEQ group
                                ' within a slip must begin with a normal line.
                                If CInt(.Item("GYO_SYU_FL")) <> genmGyoSyuFl.NormalLine Then
                                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                                        vbCrLf & _
                                                        "行種類フラグが「0：通常行」のレコードがありません。" & vbCrLf & _
                                                        "（仕入データボディ　仕入データNo[" & CInt(.Item("DATA_NO")) & "]　仕入明細SEQ[" & CInt(.Item("MEI_SEQ")) & "]）"
                                    GoTo _RET_
                                End If

                                Call SetToStructBd(wk_row, wk_bd)

                            Else
                                Select Case CType(CInt(.Item("GYO_SYU_FL")), genmGyoSyuFl)
                                    Case genmGyoSyuFl.KihonLine
                                        Call SetToStructBd2(wk_row, wk_bd.KihonLine)

                                    Case Else
                                        PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                                    vbCrLf & _
                                                    "行種類フラグが不正なレコードが存在しています。" & vbCrLf & _
                                                    "（仕入データボディ　仕入データNo[" & CInt(.Item("DATA_NO")) & "]　仕入明細SEQ[" & CInt(.Item("MEI_SEQ")) & "]）"
                                        GoTo _RET_
                                End Select
                            End If
                        End With
                    Next

                    ' The last body belongs to the last header, so it is added first, before the
                    ' header itself is appended below.
                    If wk_MEI_SEQ <> -255 Then
                        If wk_hd.Max_MEI_SEQ < wk_bd.MEI_SEQ Then wk_hd.Max_MEI_SEQ = wk_bd.MEI_SEQ
                        wk_hd.Bd.Add(wk_bd)
                    End If

                    ' With no rows, the list stays empty and the method still returns 0, unlike
                    ' GetOneDenpyo, which fails on an empty result.
                    If tbl_DATA_NO <> -255 Then
                        PO_DataList.Add(wk_hd)
                    End If

                End If
            End With

            ret = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names GetDenpyoLst and its declaring type.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            Try
                If ds Is Nothing = False Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
' The error branches jump here with ret still -255, after the Finally block has disposed the
' DataSet.
_RET_:
        Return ret

    End Function

End Class
