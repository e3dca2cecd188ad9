''' <summary>年号マスタ(C21_NENGO)の読込み</summary>
Public Class CLS_C21_Nengo
    Public Structure gtypNengo
        Public NENGO As String
        Public START_YMD As String
    End Structure

    ''' <summary>
    ''' The connection is set at construction, and every read goes through it.
    ''' </summary>
    Private m_cnn As Com01

    Public Sub New(ByVal PI_Cnn As Com01)
        m_cnn = PI_Cnn
    End Sub

    ''' <summary>開始日の古い順に年号を返す。0:正常 -255:異常</summary>
    Public Function GetNengoLst(ByRef PO_Lst As List(Of gtypNengo), ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        ' The list is cleared first, so a failed query leaves it empty, not holding an earlier
        ' read. PO_Lst must already exist.
        PO_Lst.Clear()
        If m_cnn.ExecuteAdapter("SELECT NENGO, START_YMD FROM C21_NENGO ORDER BY START_YMD", ds) < 0 Then
            PO_ErrMsg = m_cnn.ErrorMessage
            Return -255
        End If
        For Each r As DataRow In ds.Tables(0).Rows
            ' Slashes are removed so START_YMD compares as plain eight-digit text in
            ' Com10_SeirekiToNengo.
            PO_Lst.Add(New gtypNengo With {.NENGO = r("NENGO").ToString.Trim, .START_YMD = r("START_YMD").ToString.Replace("/", "").Trim})
        Next
        Return 0
    End Function
End Class

Module Com10
    ''' <summary>西暦(yyyyMMdd)を和暦年に。PI_NengoOn=True で年号名を付ける</summary>
    Public Function Com10_SeirekiToNengo(ByVal PI_Lst As List(Of CLS_C21_Nengo.gtypNengo), ByVal PI_Ymd As String, ByVal PI_NengoOn As Boolean) As String
        ' This walks from the newest start date down and takes the first era that starts on or
        ' before the date. For example, a start in year Y and a date in year Y+6 give 7.
        For i As Integer = PI_Lst.Count - 1 To 0 Step -1
            If PI_Lst(i).START_YMD <= PI_Ymd Then
                Dim y As Integer = CInt(PI_Ymd.Substring(0, 4)) - CInt(PI_Lst(i).START_YMD.Substring(0, 4)) + 1
                Return If(PI_NengoOn, PI_Lst(i).NENGO, "") & y
            End If
        Next
        ' A date before every start date, or an empty list, returns the four-digit year unchanged.
        Return PI_Ymd.Substring(0, 4)
    End Function
End Module
