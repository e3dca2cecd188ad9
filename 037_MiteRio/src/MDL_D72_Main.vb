''' <summary>
''' 入金グループ振替（D72）のモジュールのうち、NyukinGroupModule が読む検索条件と振替元の入金データ
''' </summary>
Module MDL_D72_Main
    Public m_Joken As NyukinGroupModule.Joken
    Public m_NykMoto As CLS_D71_Nyk.gtypNykHd
End Module
