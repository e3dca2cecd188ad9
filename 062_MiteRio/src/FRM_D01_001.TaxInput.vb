' Looks up the consumption-tax rate for one record row from its tax category code and the tax base
' date, and writes it into the rate cell. Only a real change of rate re-runs the row's cost and
' amount calculations. Totals refresh once at the end, unless the caller defers that while
' batching rows.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "変数定義"

#End Region

#Region "SpreadInput_On_イベント処理"

#Region "課税"

    ''' <summary>
    ''' 消費税率より算出
    ''' </summary>
    ''' <param name="PI_FirstRow">処理対象行位置（１スタート）</param>
    ''' <param name="PI_RefreshTotal">呼び出し元から連続して呼ばれる行かを指定する
    '''     省略可能 省略時 True 再計算を行い画面を更新する
    '''     呼び出し元で、一度だけ更新を行うようにする場合、呼び出し側で一度だけTrueにする</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Kazei(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' An empty message means success, so the Finally block shows a dialog only after an
        ' exception.
        Dim wErrMsg As String = ""

        Try
            With Me.m_SpdInfo

                Dim wKazeiKbn As String
                ' Each field sits at PI_FirstRow plus its Dan offset, in column Retu.
                wKazeiKbn = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu)
                wKazeiKbn = Trim(wKazeiKbn)

                '課税区分表のあるメソッド：FK14_GetZeiritで、消費税率を直接取得できる
                Dim wZeiritu As Integer
                wZeiritu = MDL_FK14.FK14_GetZeirit(Me.m_KazeiAll, wKazeiKbn, Me.m_KjnDate.TaxKjnYmd)

                Dim wChanged As Boolean = False
                ' wChanged is set by the setter and gates the dependent recalculation below.
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, wZeiritu, wChanged)


                ' These calls pass False so none refreshes totals itself; the single refresh below
                ' covers them all.
                If wChanged Then
                    '主単位
                    SpdInput_On_Genka(PI_FirstRow, False)

                    '消費税込み金額より計算
                    '  金額
                    SpdInput_On_Kin(PI_FirstRow, False)
                    '参考単位
                    SpdInput_On_KihonGenka(PI_FirstRow, False)
                    SpdInput_On_KihonKin(PI_FirstRow, False)

                End If

                If PI_RefreshTotal Then
                    RefreshTotal(PI_FirstRow)
                End If
            End With

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame

            ' Frame 0 is this method, so the dialog names this class and method.
            stFrame = stTrace.GetFrame(0)
            wErrMsg = ex.Message + vbCrLf + vbCrLf + _
                    stFrame.GetMethod.ReflectedType.ToString + vbCrLf + stFrame.GetMethod.Name

        Finally
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#End Region

End Class
