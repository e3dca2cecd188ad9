Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Spreadsheet.Win
Imports GrapeCity.Spreadsheet

Partial Public Class FRM_M52_001
    Inherits MiteRio.FRM_COM01_001

    '---------------------------------------------------------------------
    '処 理 名 : 品番マスタ
    '（メーカー）
    '---------------------------------------------------------------------
    '固有Enum定義
    ' 処理対象
    Enum enmTaisyo
        ''' <summary>
        ''' Itiran is 0 and Kobetu is 1. With no access modifier, this nested Enum is Public.
        ''' </summary>
        Itiran      '一覧
        Kobetu      '個別
    End Enum

    ' 処理モード
    Private Enum MyMode
        ''' <summary>
        ''' Values are implicit, from 0 for InitErr up to 6 for KobetuEditChanged. Being Private,
        ''' this mode type is visible only inside this form.
        ''' </summary>
        InitErr             ' 一覧＆個別初期表示エラー
        ItiranInit          ' 一覧初期表示
        ItiranChanged       ' 一覧更新
        KobetuInit          ' 個別初期モード
        KobetuAdd           ' 個別追加モード
        KobetuEdit          ' 個別編集モード
        KobetuEditChanged   ' 個別削除モード
    End Enum

    ' 一覧の列
    Public Enum enmCol

        ' --- 不可視項目START ---
        HenkoFlg            ' 0:変更フラグ
        ''' <summary>
        ''' Members take consecutive values from 0 in declaration order, so the numbers in these
        ''' comments are the column indexes. Inserting, removing or moving a member shifts every
        ''' later column.
        ''' </summary>
        denCount            ' 1:電子納品
        DelBtn              ' 2:削除ボタン

        Cd                  ' 3:品番
        HinBnrCd1           ' 4:品番分類１コード                  
        HinBnrNm1           ' 5:品番分類１名称　                  
        Nm1                 ' 6:品名                
        Km                  ' 7:カナ                
        Rm                  ' 8:略名                
        HinSyuCd            ' 9:品種コード                  
        HinSyuCdNm          ' 10:品種名(略名)
        TaniNm              ' 11:単位            
        KizaiFl             ' 12:器材資材区分                
        KizaiFlNm           ' 13:器材資材区分名称
        ZaikoYouhi          ' 14:在庫要否区分            
        ZaikoYouhiNm        ' 15:在庫要否区分名称            
        TanpinFl            ' 16:単品区分
        TanpinFlNm          ' 17:単品区分名称
        HinBnrCd2           ' 18:品番分類０２コード                  
        HinBnrNm2           ' 19:品番分類０２名称　                  
        HinBnrCd3           ' 20:品番分類０３コード                  
        HinBnrNm3           ' 21:品番分類０３名称　                  
        SeibiBnrCd          ' 22:整備分類コード                  
        SeibiBnrNm          ' 23:整備分類名称　                  
        TaniJur             ' 24:単位重量            
        GazoPath            ' 25:画像パス
        Comment             ' 26:コメント                
        NouhinPrinFl        ' 27:納品書印刷区分                 
        NouhinPrinFlNm      ' 28:納品書印刷区分名称
        JigyouCd            ' 29:事業所コード                  
        JigyouRm            ' 30:事業所名(略名)
        HinKbn1             ' 31:品番区分1            
        HinKbn2             ' 32:品番区分2            
        HinKbn3             ' 33:品番区分3            
        HinKbn4             ' 34:品番区分4            
        HinKbn5             ' 35:品番区分5            
        KngHsuFl            ' 36:管理法                
        KngHsuFlNm          ' 37:管理法名称
        KakerituYouhi       ' 38:掛率要否 
        KakerituYouhiNm     ' 39:掛率要否名称
        GenkaHou            ' 40:原価法  
        GenkaHouNm          ' 41:原価法名称
        TanaHou             ' 42:棚卸方法  
        TanaHouNm           ' 43:棚卸方法名称
        KazeiUriCd          ' 44:課税区分(売上)
        KazeiUriRm          ' 45:税区分名(売上)
        KazeiSirCd          ' 46:課税区分(仕入)
        KazeiSirRm          ' 47:税区分名(仕入)
        JisyaTasyaFl        ' 48:自社他社区分               
        JisyaTasyaFlNm      ' 49:自社他社区分名称
        HosyoNissu          ' 50:保証日数
        IdleValidKbn        ' 51:遊休有効区分               
        IdleValidKbnNm      ' 52:遊休有効区分名称              
        SeibiNissu          ' 53:整備要否日数
        TokskCd             ' 54:特殊規格コード        
        TokskRm             ' 55:特殊規格略名        
        SirskCd             ' 56:仕入先コード        
        SirskRm             ' 57:仕入先略名        
        Bikou               ' 58:備考        
        Bikou2              ' 59:備考2        
        Bikou3              ' 60:備考3        
        SyokeihiFl          ' 61:消費税区分        
        BugyoKariKmk        ' 62:部署仮科目        
        DaijinKariKmk       ' 63:台帳仮科目        
        YayoiKariKmk        ' 64:弥生仮科目        
        KariHjoFl           ' 65:仮科目補助項目区分        
        BugyoKariHjo        ' 66:部署仮補助科目        
        DaijinKariHjo       ' 67:台帳仮補助科目        
        YayoiKariHjo        ' 68:弥生仮補助科目        
        HgenTnkNuki         ' 69:販売原単価抜        
        HuriTnkNuki         ' 70:振替単価抜        
        UriTnk1_Nuki        ' 71:売上単価1抜        
        UriTnk2_Nuki        ' 72:売上単価2抜        
        UriTnk3_Nuki        ' 73:売上単価3抜        
        UriTnk4_Nuki        ' 74:売上単価4抜        
        ''' <summary>
        ''' This unsuffixed price block is seven columns long because it also holds 販売仕入単価, which
        ''' has no per-contract counterpart. The suffixed blocks below have only six.
        ''' </summary>
        HsirTnkNuki         ' 75:販売仕入単価抜        
        ''' <summary>
        ''' Each contract-type block keeps the same six-column order (販売原, 振替, then 売上1 to 4), and
        ''' the blocks start six apart: 基本 at 76, リース at 82, 飛普 at 88, 月極 at 94.
        ''' </summary>
        HgenTnkNukiKihon    ' 76:販売原単価抜(基本)  
        HuriTnkNukiKihon    ' 77:振替単価抜(基本)
        UriTnk1_NukiKihon   ' 78:売上単価1抜(基本)  
        UriTnk2_NukiKihon   ' 79:売上単価2抜(基本)    
        UriTnk3_NukiKihon   ' 80:売上単価3抜(基本)    
        UriTnk4_NukiKihon   ' 81:売上単価4抜(基本)    
        HgenTnkNukiRent     ' 82:販売原単価抜(リース)  
        HuriTnkNukiRent     ' 83:振替単価抜(リース)  
        UriTnk1_NukiRent    ' 84:売上単価1抜(リース)  
        UriTnk2_NukiRent    ' 85:売上単価2抜(リース)  
        UriTnk3_NukiRent    ' 86:売上単価3抜(リース)  
        UriTnk4_NukiRent    ' 87:売上単価4抜(リース)  
        HgenTnkNukiHi       ' 88:販売原単価抜(飛普)  
        HuriTnkNukiHi       ' 89:振替単価抜(飛普)
        UriTnk1_NukiHi      ' 90:売上単価1抜(飛普)  
        UriTnk2_NukiHi      ' 91:売上単価2抜(飛普)  
        UriTnk3_NukiHi      ' 92:売上単価3抜(飛普)  
        UriTnk4_NukiHi      ' 93:売上単価4抜(飛普)  
        HgenTnkNukiTuki     ' 94:販売原単価抜(月極)  
        HuriTnkNukiTuki     ' 95:振替単価抜(月極)
        UriTnk1_NukiTuki    ' 96:売上単価1抜(月極)  
        UriTnk2_NukiTuki    ' 97:売上単価2抜(月極)  
        UriTnk3_NukiTuki    ' 98:売上単価3抜(月極)  
        UriTnk4_NukiTuki    ' 99:売上単価4抜(月極)  
        MessonTnkNuki      ' 100:メッソン  
        MessonGenTnkNuki   ' 101:メッソン原価額
        ZaikoTnkNuki        ' 102:在庫単価抜
        SiyoKbn             ' 103:使用区分
        SiyoKbnNm           ' 104:使用区分名称
        ''' <summary>
        ''' Accessory n has its code at 104 + n and its quantity ten columns later. For example,
        ''' accessory 3 uses 107 for the code and 117 for the quantity.
        ''' </summary>
        HinCd_Accessory_1   ' 105:付属品１品者コード
        HinCd_Accessory_2   ' 106:付属品２品者コード
        HinCd_Accessory_3   ' 107:付属品３品者コード
        HinCd_Accessory_4   ' 108:付属品４品者コード
        HinCd_Accessory_5   ' 109:付属品５品者コード
        HinCd_Accessory_6   ' 110:付属品６品者コード
        HinCd_Accessory_7   ' 111:付属品７品者コード
        HinCd_Accessory_8   ' 112:付属品８品者コード
        HinCd_Accessory_9   ' 113:付属品９品者コード
        HinCd_Accessory_10  ' 114:付属品１０品者コード
        Sur_Accessory_1     ' 115:付属品数量１
        Sur_Accessory_2     ' 116:付属品数量２
        Sur_Accessory_3     ' 117:付属品数量３
        Sur_Accessory_4     ' 118:付属品数量４
        Sur_Accessory_5     ' 119:付属品数量５
        Sur_Accessory_6     ' 120:付属品数量６
        Sur_Accessory_7     ' 121:付属品数量７
        Sur_Accessory_8     ' 122:付属品数量８
        Sur_Accessory_9     ' 123:付属品数量９
        Sur_Accessory_10    ' 124:付属品数量１０
        TrkYmd              ' 125:登録日付
        MntYmd              ' 126:最終更新日
        Inpman              ' 127:更新者
        Cnter               ' 128:端末名
        ''' <summary>
        ''' Add new columns above ListEnd. ListEnd takes the next value, 130, which is one past this
        ''' member and equal to the column count.
        ''' </summary>
        PreJigyouCd         ' 129:前のデータの事業所コード
        ' --- 不可視項目END ---

        ListEnd
    End Enum

End Class
