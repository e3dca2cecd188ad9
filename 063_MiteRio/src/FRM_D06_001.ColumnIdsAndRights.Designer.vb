Partial Class FRM_D06_001
    Inherits FRM_COM01_001

    Private Enum fldId
        DelChk  '行削除チェックボックス
        DENKU_RM
        SYUKKA_RM
        HIN_CD
        HIN_NM1
        KIKAKU
        SOUKO_RM
        SUR
        TANI_NM
        HIN_SYU_RM
        HENK_YMD
        HAIT_KBN_NM
        TUKISU
        NISSU
        IDLE_VALID_FL_NM
        HOSYO_NISSU
        GENTANKA
        GENKA
        TANKA
        KIN
        KIHON_GENTANKA
        KIHON_GENKA
        KIHON_TANKA
        KIHON_KIN
        SIRSK_RM
        BIKOU
        CHECK_MK
        KAZEI_RM
        '--
        Count_Dsp
        '------ hidden ------
        JMEI_SEQ = Count_Dsp
        MDATA_NO
        MIT_NO
        MMEI_SEQ_for_JyuSumiFlUpd
        DENKU_CD
        SOUKO_CD
        KAZEI_CD
        ZEIRIT
        ZEIOFF
        ZEI
        KIHON_ZEIOFF
        KIHON_ZEI
        HIN_SYU_CD
        HIN_SYU_BNR
        HAIT_KBN_CD
        IDLE_VALID_FL
        SIRSK_CD
        SET_OYAKO_FL
        SYUKKA_FL
        SyukkaCnt
        Hin_HIN_NM          '品名M　品名
        Hin_JIGYOU_CD       '品名M　事業部CD
        Hin_JISYA_TASYA_FL  '品名M　自社他社区分
        Hin_TANI_JUR        '品名M　単位の入り数
        Hin_HGEN_TNK_NUKI_RENT  '品名M　標準売上単価（レンタル）
        Hin_HGEN_TNK_NUKI_HI    '品名M　標準売上単価（日）
        Hin_HGEN_TNK_NUKI_TUKI  '品名M　標準売上単価（月）
        Hin_HURI_TNK_NUKI_KIHON '品名M　標準売上単価（基本）
        Hin_HGEN_TNK_NUKI_KIHON '品名M　標準原価単価（基本料）
        Hin_MESSON_TNK_NUKI     '品名M　損料売上単価
        Hin_MESSON_GEN_TNK_NUKI '品名M　損料原価単価
        Hin_HOSYO_NISSU         '品名M　保証日数
        Hin_ZAIKO_YOUHI         '品名M　在庫管理要否
        Hin_TANPIN_FL           '品名M　単品区分
        Hin_GENKA_HOU           '品名M　原価計算方法
        GenTnk_Standard     '原価単価　標準
        GenTnk_LastSir      '原価単価　終仕入単価
        GenTnk_SoukoAvg     '原価単価　倉庫平均単価
        RENT_ZUMI_KIKAN_FROM   'レンタル済期間FROM
        RENT_ZUMI_KIKAN_TO     'レンタル済期間TO
        HenkSur             '赤黒全体入数：マイナス黒戻し時に明細数量を全体入数で割って戻す
        '--
        Count_All
    End Enum

    Private Structure typKengen
        Dim Syokai As Boolean
        Dim Add As Boolean
        Dim Edit As Boolean
        Dim Delete As Boolean
        Dim Syukka As Boolean
        Dim SyukkaCancel As Boolean
    End Structure
    '在庫チェック用構造体
    Private Structure typZaikoChecked
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String
        Dim HIN_CD As String
        Dim KANRI_NO As String
    End Structure

End Class
