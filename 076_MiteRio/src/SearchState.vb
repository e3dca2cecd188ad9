Module SearchState

    ''' <summary>
    ''' One grid column's layout: header title, width, style name and the bound field name.
    ''' </summary>
    Structure typColInfo
        Dim Title As String
        Dim ColWidth As Integer
        Dim StyleName As String
        Dim FieldName As String
    End Structure
    ''' <summary>
    ''' Entries keep the order of the AddColInfo calls, so the call order sets the column order.
    ''' </summary>
    Public m_colInfo As New List(Of typColInfo)
    Sub AddColInfo(ByVal PI_title As String, ByVal PI_colWidth As Integer, ByVal PI_styleName As String, ByVal PI_FieldName As String)
        Dim l_info As New typColInfo

        l_info.Title = PI_title
        l_info.ColWidth = PI_colWidth
        l_info.StyleName = PI_styleName
        l_info.FieldName = PI_FieldName
        m_colInfo.Add(l_info)
    End Sub

    ''' <summary>
    ''' Each reader points this at the table it just filled, and only after a successful read. Until
    ''' one succeeds it stays Nothing.
    ''' </summary>
    Public m_tblShow As DataTable = Nothing

    Public Structure Joken
        Dim SakiCd As String
        ''' <summary>
        '''  伝票日付 FROM
        ''' </summary>
        Dim DenYmdFr As String
        ''' <summary>
        '''  伝票日付 TO
        ''' </summary>
        Dim DenYmdTo As String
        ''' <summary>
        '''  伝票番号 FROM
        ''' </summary>
        Dim DenNoFr As String
        ''' <summary>
        '''  伝票番号 TO
        ''' </summary>
        Dim DenNoTo As String

        ''' <summary>
        '''  締日付
        ''' </summary>
        Dim SimeYmd As String

        ''' <summary>
        '''  事業所コード（順不同）
        ''' </summary>
        Dim JigyouCd As String


        ''' <summary>
        '''  部門コード
        ''' </summary>
        Dim BukaCd As String
        ''' <summary>
        '''  担当者コード
        ''' </summary>
        Dim TanCd As String
        ''' <summary>
        '''  入力者コード（順不同）
        ''' </summary>
        Dim InpmanCd As String

        ''' <summary>
        '''  変更日付FROM
        ''' </summary>
        Dim ChgYmdFr As String
        ''' <summary>
        '''  変更日付TO
        ''' </summary>
        Dim ChgYmdTo As String

        ''' <summary>
        '''  過去取込フラグ
        ''' </summary>
        ''' <remarks>1:取込済を含む</remarks>
        Dim ImportFl As Integer

        ''' <summary>
        ''' Every reader skips a string filter whose trimmed value is empty, so after this only the
        ''' company code limits the search. ImportFl 0 adds no condition.
        ''' </summary>
        Sub Initialize()
            SakiCd = ""
            DenYmdFr = ""
            DenYmdTo = ""
            DenNoFr = ""
            DenNoTo = ""
            SimeYmd = ""
            JigyouCd = ""
            BukaCd = ""
            TanCd = ""
            InpmanCd = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            ImportFl = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Call Initialize before use. The readers call Trim on every string field, and Trim throws on
    ''' a field still left Nothing.
    ''' </summary>
    Public m_Joken As Joken

    ''' <summary>
    '''  削除対象発注データテーブル
    ''' </summary>
    Public m_tblSelected As DataTable

End Module
