''' <summary>
''' 入金入力（D71）のモジュールのうち、伝票複写設定（FRM_D71_004）が読み書きする複写設定
''' </summary>
Module MDL_D71_Main
    ''' <summary>
    ''' One module-wide instance that every user of this module shares.
    ''' </summary>
    Public g_CopySetting As typCopySetting

    Public Structure typCopySetting
        Dim Old_SEQSK_CD, Old_SEQSK_NM1, New_SEQSK_CD, New_SEQSK_NM1, New_SEQSK_NM2 As String
    End Structure
End Module
