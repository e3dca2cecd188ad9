''' <summary>データ削除の確認: OK goes on with the deletion, Cancel ends it.</summary>
Public Class FRM_C30_002
End Class
