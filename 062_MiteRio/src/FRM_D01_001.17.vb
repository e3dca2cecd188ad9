Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.FKCOM
Imports FarPoint.Win

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "スプレッド制御部"

#Region "入力制御部"

    ''' <summary>
    ''' 伝区入力時の行項目設定
    ''' </summary>
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer, _
                            Optional ByVal PI_RefreshTotal As Boolean = True, _
                            Optional ByVal PI_RefreshGenZaiko As Boolean = True)
        ' Handles a slip category code entered on the logical row whose first sheet row is
        ' PI_FirstRow. Each field lives at sheet row PI_FirstRow + Fld(n).Dan and column
        ' Fld(n).Retu, so one logical row can span several sheet rows. The message stays empty
        ' unless the Catch block fills it, and only a filled message is shown.
        Dim wkErrMsg As String = ""
        Dim wkTorihikiIdx As Integer
        Dim wkDenkuIdx As Integer
        Dim wkDenkuCd As String
        Dim wkFuriCd As String
        Dim wkTorihikiCd As String
        Dim wkDenmYmd As String
        Dim wkHinsyu As FKDef.genmHinSyuBnr
        Dim wkGensanSu As Decimal
        Dim wkNosu As Decimal
        Dim wkNissu As Decimal
        Dim wkMiseWari As Decimal
        Dim wkGnTanka As Decimal
        Dim wkTanka As Decimal
        Dim wkKhGnTanka As Decimal
        Dim wkKhTanka As Decimal
        Dim wkGnKin As Decimal
        Dim wkKin As Decimal
        Dim wkKhGnKin As Decimal
        Dim wkKhKin As Decimal

        Try
            With m_SpdInfo
                '伝区取得
                With .Fld(29)
                    wkDenkuCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                    ' The index found here selects the sign master for the whole method. The code
                    ' below assumes the lookup yields a usable index for whatever code was
                    ' entered.
                    wkDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuMit, wkDenkuCd)
                End With

                With .Fld(4)
                    wkFuriCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '数量取得
                With .Fld(8)
                    wkGensanSu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '取引先コード取得
                With .Fld(37)
                    wkTorihikiCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '品種分類取得
                With .Fld(38)
                    wkHinsyu = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '伝票日付取得
                With .Fld(11)
                    wkDenmYmd = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                With .Fld(13)
                    wkNosu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(14)
                    wkNissu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(15)
                    wkMiseWari = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '原価単価取得
                With .Fld(16)
                    wkGnTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '単価取得
                With .Fld(18)
                    wkTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '基本原価単価取得
                With .Fld(20)
                    wkKhGnTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '基本単価取得
                With .Fld(22)
                    wkKhTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '数量符号を反映
                wkGensanSu = Math.Abs(wkGensanSu) * m_DenkuMit(wkDenkuIdx).SUR_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, wkGensanSu)
                '単価符号を反映
                wkGnTanka = Math.Abs(wkGnTanka) * m_DenkuMit(wkDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, wkGnTanka)
                wkTanka = Math.Abs(wkTanka) * m_DenkuMit(wkDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, wkTanka)
                wkKhGnTanka = Math.Abs(wkKhGnTanka) * m_DenkuMit(wkDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, wkKhGnTanka)
                wkKhTanka = Math.Abs(wkKhTanka) * m_DenkuMit(wkDenkuIdx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, wkKhTanka)

                Select Case wkDenkuCd
                    Case C_DENKU_CD_KURIKOSI        '"C10"繰越
                        ' When field 4 is empty, only fields 5 and 6 are cleared. The row still
                        ' goes through the amount recalculation further down, because the second
                        ' Select matches on the code alone.
                        If wkFuriCd = "" Then
                            'C10(繰越)は新規行では入力できない
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "")
                        End If

                    Case C_DENKU_CD_BUNKATU         '"C12"分割
                        If wkFuriCd = "" Then
                            'C12(分割)は新規行では入力できない
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "")

                        Else
                            ' A category of 100 or more is replaced by the category registered for
                            ' the default trading code, and the name and category cells are
                            ' rewritten to match.
                            If wkHinsyu >= 100 Then
                                wkTorihikiCd = C_TORIHIKI_CD_DEF
                                wkTorihikiIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, wkTorihikiCd, 0)
                                wkHinsyu = m_Hinsyu(wkTorihikiIdx).HIN_SYU_BNR
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu, wkTorihikiCd)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, m_Hinsyu(wkTorihikiIdx).HIN_SYU_RM)
                                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, wkHinsyu)
                            End If
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "")
                            '伝票日付
                            wkDenmYmd = ""
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, wkDenmYmd)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, "")
                            ' These are reset to zero so that the amount calculations below see
                            ' zero for these fields.
                            wkNosu = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, wkNosu)
                            wkNissu = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, wkNissu)
                            wkMiseWari = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, wkMiseWari)
                            '原価単価
                            wkGnTanka = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, wkGnTanka)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, 0)
                            '基本原価単価
                            wkKhGnTanka = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, wkKhGnTanka)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, 0)
                            '基本単価
                            wkKhTanka = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, wkKhTanka)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, 0)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu, 0)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(36).Dan, .Fld(36).Retu, 0)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, "")
                        End If

                    Case C_DENKU_CD_RUIKEI          '"C13"累計
                        If wkFuriCd = "" Then
                            'C13(累計)は新規行では入力できない
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "")

                        Else
                            ' The category is reset with the same rule as for C12.
                            If wkHinsyu >= 100 Then
                                wkTorihikiCd = C_TORIHIKI_CD_DEF
                                wkTorihikiIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, wkTorihikiCd, 0)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, m_Hinsyu(wkTorihikiIdx).HIN_SYU_RM)
                                wkHinsyu = m_Hinsyu(wkTorihikiIdx).HIN_SYU_BNR
                                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, wkHinsyu)
                            End If
                            ' The warehouse cells are cleared only when warehouse use is enabled.
                            If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu, "")
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "")
                            End If
                            '伝票日付
                            wkDenmYmd = ""
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, wkDenmYmd)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, "")
                            wkNosu = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, wkNosu)
                            wkNissu = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, wkNissu)
                            wkMiseWari = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, wkMiseWari)
                            '原価単価
                            wkGnTanka = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, wkGnTanka)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, 0)
                            '基本原価単価
                            wkKhGnTanka = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, wkKhGnTanka)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, 0)
                            '基本単価
                            wkKhTanka = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, wkKhTanka)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, 0)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu, 0)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(36).Dan, .Fld(36).Retu, 0)
                        End If

                    Case Else
                        '行ヘッダ
                        SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)
                        SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, "")
                        ' IIf evaluates both of its branches and returns Object. CA1 and CA2 get
                        ' the label 小計, CA3 and CA4 get 中計, and every other code gets an empty
                        ' label.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, _
                                                     IIf(wkDenkuCd = "CA1" Or wkDenkuCd = "CA2", "小計", _
                                                     IIf(wkDenkuCd = "CA3" Or wkDenkuCd = "CA4", "中計", "")))
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "")
                        '倉庫
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "")
                        End If
                        '数量
                        wkGensanSu = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, wkGensanSu)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, "")
                        '取引先コード
                        wkTorihikiCd = ""
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu, wkTorihikiCd)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, "")
                        '品種分類
                        wkHinsyu = FKDef.genmHinSyuBnr.Hanbai
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, wkHinsyu)
                        '伝票日付
                        wkDenmYmd = ""
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, wkDenmYmd)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, "")
                        wkNosu = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, wkNosu)
                        wkNissu = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, wkNissu)
                        wkMiseWari = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, wkMiseWari)
                        '原価単価
                        wkGnTanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, wkGnTanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, 0)
                        '単価
                        wkTanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, wkTanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(34).Dan, .Fld(34).Retu, 0)
                        '基本原価単価
                        wkKhGnTanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, wkKhGnTanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, 0)
                        '基本単価
                        wkKhTanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, wkKhTanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(36).Dan, .Fld(36).Retu, 0)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(31).Dan, .Fld(31).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu, "")
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(34).Dan, .Fld(34).Retu, 0)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu, "")
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(45).Dan, .Fld(45).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(46).Dan, .Fld(46).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(47).Dan, .Fld(47).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(48).Dan, .Fld(48).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(49).Dan, .Fld(49).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(50).Dan, .Fld(50).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(51).Dan, .Fld(51).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(52).Dan, .Fld(52).Retu, 0)
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(54).Dan, .Fld(54).Retu, 0)
                        SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(55).Dan, .Fld(55).Retu, False)
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(56).Dan, .Fld(56).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(57).Dan, .Fld(57).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu, 0)
                End Select
            End With

            ' Amounts are recalculated only for C10, C12 and C13. For every other code the first
            ' Select has already zeroed the amount cells. The calculations use the local
            ' variables, not the cells, so each branch above must reset a local together with its
            ' cell.
            Select Case wkDenkuCd
                Case C_DENKU_CD_KURIKOSI, C_DENKU_CD_BUNKATU, C_DENKU_CD_RUIKEI
                    With m_SpdInfo
                        '延べ日数取得
                        Dim wkNobeNissu As Decimal = 0
                        ' For C12 and C13 rows that are not new, wkDenmYmd was cleared above, so
                        ' the day count here is taken from txtStartYmd with an empty slip date.
                        ' For C10, and for new C12 or C13 rows, the date read from the row is
                        ' used.
                        Com06.Com06_CalcNobeNissu(txtStartYmd.Text, wkDenmYmd, wkNobeNissu, wkNosu, wkNissu)

                        '原価金額計算
                        FK22.FK22_AutoCalc_Genka(wkDenkuCd, wkHinsyu, wkGensanSu, wkGnTanka, wkNosu, wkNissu, wkNobeNissu, wkMiseWari, wkGnKin)
                        ' Each amount is written to its cell before the matching SpdInput_On_
                        ' handler is called, and each handler gets False as its second argument.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, wkGnKin)

                        Call SpdInput_On_Genka(PI_FirstRow, False)

                        '金額計算
                        FK22.FK22_AutoCalc_Kin_Jyu(wkDenkuCd, wkHinsyu, wkGensanSu, wkTanka, wkNosu, wkNissu, wkNobeNissu, wkMiseWari, m_Toksk.KNG_HSU_FL, wkKin)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, wkKin)

                        Call SpdInput_On_Kin(PI_FirstRow, False)

                        '基本原価金額計算
                        FK22.FK22_AutoCalc_KihonKin(wkDenkuCd, wkHinsyu, wkGensanSu, wkKhGnTanka, FKDef.genmKngHsuFl.Nasi, wkKhGnKin)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, wkKhGnKin)

                        Call SpdInput_On_KihonGenka(PI_FirstRow, False)

                        '基本金額計算
                        FK22.FK22_AutoCalc_KihonKin(wkDenkuCd, wkHinsyu, wkGensanSu, wkKhTanka, m_Toksk.KNG_HSU_FL, wkKhKin)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, wkKhKin)

                        Call SpdInput_On_KihonKin(PI_FirstRow, False)
                    End With
            End Select

            '行の項目状態設定
            Call SpdSetCellState_OneLine(PI_FirstRow)

            ' A new row is added only when adding rows is allowed and this is the last logical
            ' row. The first sheet row of the last logical row is RowCount - DanSuu; for example,
            ' with DanSuu 2 and RowCount 10 it is sheet row 8.
            If m_GamenKyoka.RowAdd = True AndAlso _
                    PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                ' Rows with code C10, C12 or C13 never add a blank row after them.
                If Not (wkDenkuCd = C_DENKU_CD_KURIKOSI OrElse wkDenkuCd = C_DENKU_CD_BUNKATU OrElse wkDenkuCd = C_DENKU_CD_RUIKEI) Then
                    ' Field 0 of this row is unlocked and made editable only when deleting rows is
                    ' allowed.
                    If m_GamenKyoka.RowDel = True Then
                        With m_SpdInfo.Fld(fldId.DelChk)
                            spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                        End With
                    End If

                    '空行を追加する
                    Call SpdAddNewRow(spd1_Main.RowCount)

                    ' Numbering is redone after the append so that it includes the new row.
                    Call SpdReNumber()
                End If
            End If

            ' Passing False lets a caller that updates many rows skip refreshing the totals after
            ' each row.
            If PI_RefreshTotal Then
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' A fresh StackTrace's frame 0 is this method, so the message names this class and
            ' method, not the place where the exception was thrown.
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                vbCrLf & st.GetMethod.Name
        Finally
            ' The exception is reported here and not rethrown, so the caller carries on after the
            ' message box as if the call had finished.
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#End Region

End Class
