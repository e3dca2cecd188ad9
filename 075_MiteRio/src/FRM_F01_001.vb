''' <summary>
''' マスタインポート: 対象マスタのキー列に続けて、チェックした項目をファイルの列順に取り込む
''' </summary>
Public Class FRM_F01_001

    ''' <summary>対象マスタ(enmTaisyo順)ごとの、ファイル先頭のキー列(項目一覧に出ない項目)</summary>
    Private ReadOnly m_keyNm()() As String = {
        New String() {"得意先コード"}, New String() {"得意先コード", "現場コード"}, New String() {"仕入先コード"}, New String() {"商品コード"},
        New String() {"商品コード", "管理番号"}, New String() {"得意先コード", "商品コード"}, New String() {"整備分類コード", "商品コード"}}

    ''' <summary>
    ''' Targets are added in the same order as enmTaisyo and m_keyNm, because the selected index is
    ''' cast to enmTaisyo and also indexes m_keyNm. Setting cboTaisyo last raises
    ''' SelectedIndexChanged, which fills the item list.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        cboTaisyo.Items.AddRange(New Object() {"得意先", "現場", "仕入先", "商品", "単品", "特価単価", "整備単価"})
        cboCharCode.SelectedIndex = 0
        cboSeparator.SelectedIndex = 0
        cboTaisyo.SelectedIndex = 0
    End Sub

    Private Sub FRM_F01_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A failed active-program update only shows a warning; loading continues.
        Dim strMsg As String = ""
        'アクティブPG更新
        If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Private Sub cboTaisyo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTaisyo.SelectedIndexChanged
        Dim msg As String = "", rtn As Integer
        ' This handler changes the target, the key-column caption and the list of selectable items
        ' together. The SetList functions report failure with a negative result and a message.
        m_taisyoM = CType(cboTaisyo.SelectedIndex, enmTaisyo)
        lblKey.Text = "ファイルの列：" & String.Join("、", m_keyNm(cboTaisyo.SelectedIndex)) & "、以下でチェックした項目（上から順）"
        Select Case m_taisyoM
            Case enmTaisyo.Toksk : rtn = SetListTokskItem(lvwItem, msg)
            Case enmTaisyo.Genba : rtn = SetListGenbaItem(lvwItem, msg)
            Case enmTaisyo.Sirsk : rtn = SetListSirskItem(lvwItem, msg)
            Case enmTaisyo.Hin : rtn = SetListHinItem(lvwItem, msg)
            Case enmTaisyo.Tanpin : rtn = SetListTanpinItem(lvwItem, msg)
            Case enmTaisyo.TokskTnk : rtn = SetListTokskTnkItem(lvwItem, msg)
            Case enmTaisyo.SeibiTnk : rtn = SetListSeibiTnkItem(lvwItem, msg)
        End Select
        If rtn < 0 Then MessageBox.Show(msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Sub btnSansyo_Click(sender As Object, e As EventArgs) Handles btnSansyo.Click
        If ofd.ShowDialog(Me) = DialogResult.OK Then txtFilePath.Text = ofd.FileName
    End Sub

    Protected Overrides Sub SubF5Syori()
        Dim msg As String = "", rtn As Integer, path As String = txtFilePath.Text.Trim, line As Integer = CInt(nudIdLineNo.Value)
        ' The two lists are rebuilt in file-column order. Key columns come first with IDs 0, 1 and
        ' so on, then each checked item's Tag and text in list order. For Genba with two items
        ' checked, the lists hold 得意先コード and 現場コード, followed by those two items.
        m_arrID.Clear()
        m_arrNm.Clear()
        For i As Integer = 0 To m_keyNm(m_taisyoM).Length - 1
            m_arrID.Add(i)
            m_arrNm.Add(m_keyNm(m_taisyoM)(i))
        Next
        For Each itm As ListViewItem In lvwItem.Items
            If Not itm.Checked Then Continue For
            m_arrID.Add(CInt(itm.Tag))
            m_arrNm.Add(itm.Text)
        Next
        ' Encoding and separator are stored as combo indexes, not as text.
        m_txtCharactorCode = cboCharCode.SelectedIndex
        m_txtSeparator = cboSeparator.SelectedIndex
        ' The progress form gets five stage captions. This form is disabled so the user cannot
        ' start a second import while one is running.
        m_frmSyori = New FRM_COM09_001(Me, True, "ファイル読込中", "マスタ取得中", "データ読込中", "データチェック中", "データ更新中")
        Me.Enabled = False
        Try
            Select Case m_taisyoM
                Case enmTaisyo.Toksk : rtn = Import_Toksk(path, line, msg)
                Case enmTaisyo.Genba : rtn = Import_Genba(path, line, msg)
                Case enmTaisyo.Sirsk : rtn = Import_Sirsk(path, line, msg)
                Case enmTaisyo.Hin : rtn = Import_Hin(path, line, msg)
                Case enmTaisyo.Tanpin : rtn = Import_Tanpin(path, line, msg)
                Case enmTaisyo.TokskTnk : rtn = Import_TokskTnk(path, line, msg)
                Case enmTaisyo.SeibiTnk : rtn = Import_SeibiTnk(path, line, msg)
            End Select
        Finally
            m_frmSyori.Close()
            m_frmSyori = Nothing
            Me.Enabled = True
        End Try
        ' A nonzero result with an empty message shows nothing. Zero reports the counts of
        ' inserted and updated records.
        If rtn <> 0 Then
            If msg <> "" Then MessageBox.Show(msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            MessageBox.Show("インポートが終了しました。" & vbCrLf & "追加 " & m_insCnt & " 件、更新 " & m_updCnt & " 件", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
