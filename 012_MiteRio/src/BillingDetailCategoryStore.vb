''' <summary>
''' Reads and updates rows of the M38_SEIQ_MEI_BNR table for the company code in FK01.gstrKaiCd,
''' through the Com01 instance given to the constructor. FncMakeSqlRead builds the one SELECT that
''' all three readers use. SetToStruct turns a DataRow into a BillingDetailCategoryRecord. FncUpdate
''' calls FncLockMyRec first, which locks the row and compares its CNTER with the caller's copy,
''' then writes the row and bumps CNTER, so a stale copy is rejected. Every public method starts its
''' result at -255, returns 0 on success, and reports failures through the ByRef error message.
''' </summary>
Public Class BillingDetailCategoryStore

#Region "変数定義"

	Private Const C_CLASS_NAME As String = "CLS_M38_SeiqMeiBnr"
	''' <summary>
	''' Set once by the constructor and shared by every query, update and transaction call in the
	''' class; it is Public, so callers can also see or replace it.
	''' </summary>
	Public Database As Com01

#End Region

	''' <summary>
	''' クラスのコンストラクタ
	''' </summary>
	Public Sub New(ByRef PI_Com01 As Com01)

		' Com01がNothingだった場合エラーを発生
		If PI_Com01 Is Nothing Then
			' The class cannot work without a Com01, so construction fails at once.
			Throw New Exception("CLS_M38_SeiqMeiBnr初期化エラー  PI_Com01がNothingです")
		End If

		' クラスで使用する変数の設定
		Database = PI_Com01
	End Sub

	''' <summary>請求明細分類データの読込み</summary>
	''' <param name="PO_DataList">データの読込み先</param>
	''' <param name="PO_ErrMsg">エラーメッセージを返す</param>
	Public Function GetSeiqMeiBnr(ByRef PO_DataList As List(Of BillingDetailCategoryRecord), ByRef PO_ErrMsg As String) As Integer

		' 変数定義
		'-------------------------------------------------------
		Dim strSQL As String 'SQL文
		' Declared outside the Try so that the Finally block can still dispose it when an
		' exception is thrown.
		Dim rtnDs As DataSet = Nothing
		Dim beData As BillingDetailCategoryRecord
		' A single structure variable is reused for every row. Because it is a Structure, each Add
		' stores a value copy, so later rows do not overwrite earlier list entries.
		beData = New BillingDetailCategoryRecord

		' 変数初期化
		'-------------------------------------------------------
		GetSeiqMeiBnr = -255
		' Any Exit Function taken before the end leaves the result at -255, which is the generic
		' failure code.
		Try
			PO_ErrMsg = "" '引数：エラーメッセージ
			If PO_DataList Is Nothing Then
				PO_ErrMsg = "請求明細分類データを設定するリストがNothingです"
				Exit Function
			End If

			' データを初期化
			PO_DataList.Clear()

			' SQL文を作成
			strSQL = ""
			' Passing 0 leaves out the category-number condition, so every category for the
			' company is read, ordered by number.
			strSQL = FncMakeSqlRead(0)

			' コンポーネントの取得
			rtnDs = New DataSet
			' Negative codes are tested first, so only a non-negative Inv code reaches the
			' not-found branch.
			Select Case Database.ExecuteAdapter(strSQL, rtnDs, "")
				Case Is < 0		' エラー発生
					PO_ErrMsg = "請求明細分類マスタの読み込みに失敗しました。"
					Exit Function
				Case Com01Def.Com01Err.Inv ' データが無い
					GetSeiqMeiBnr = C_NOTFOUND ' 該当データ無し
					rtnDs.Dispose()
					rtnDs = Nothing
					Exit Function
			End Select

			' 構造体へ値の設定
			For i = 0 To rtnDs.Tables(0).Rows.Count - 1
				' SetToStruct calls Initialize first, so no field carries over from the previous
				' row.
				SetToStruct(rtnDs.Tables(0).Rows(i), beData)
				PO_DataList.Add(beData)
			Next

			rtnDs.Dispose()
			rtnDs = Nothing

			GetSeiqMeiBnr = 0
			Exit Function

		Catch ex As Exception
			' Frame 0 is this method, so the message ends with this class name and method name for
			' the caller to show.
			Dim stkF As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
						stkF.GetMethod.ReflectedType.ToString & vbCrLf &
						stkF.GetMethod.Name
		Finally
			Try 'データセットのDispose
				If Not rtnDs Is Nothing Then
					rtnDs.Dispose()
				End If
			Catch ex As Exception
			End Try

		End Try
	End Function

	''' <summary>
	''' The caller must pass a row that has every column selected by FncMakeSqlRead. INPMAN_RM must
	''' never be DBNull, and the SQL guarantees this through IsNull.
	''' </summary>
	Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As BillingDetailCategoryRecord)
		'-------------------------------------------------------------------------------
		'	機能		:	DataRowの内容を構造体に設定する
		'	返り値		:	なし
		'	機能説明	:	なし
		'	備考		:	なし
		'-------------------------------------------------------------------------------

		'各項目の設定

		' 構造体初期化
		PO_Struct.Initialize()

		With PI_DataRow
			PO_Struct.CategoryNo = .Item("SEIQ_MEI_BNR_NO")
			PO_Struct.CategoryName = .Item("SEIQ_MEI_BNR_NM")
			PO_Struct.RENT_SYUKEI_FL = .Item("RENT_SYUKEI_FL")
			' The invariant format always yields the pattern yyyy/MM/dd HH:mm:ss with slashes and
			' 24-hour time, whatever the machine's culture is. FncUpdate can write such a string
			' back into MNT_YMD unchanged.
			PO_Struct.RegisteredDate = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
			PO_Struct.UpdatedDate = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
			' Trimmed so that padding in the stored value does not end up in the record.
			PO_Struct.INPMAN = CType(.Item("INPMAN"), String).Trim
			PO_Struct.CNTER = .Item("CNTER")
			PO_Struct.INPMAN_RM = .Item("INPMAN_RM")

		End With

	End Sub


	''' <summary>請求明細分類データの読込み</summary>
	''' <param name="PO_Ds">データの読込み先</param>
	''' <param name="PI_TableNm">テーブル名称</param>
	''' <param name="PO_ErrMsg">エラーメッセージを返す</param>
	Public Function GetSeiqMeiBnr(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

		' 変数定義
		'-------------------------------------------------------
		Dim strSQL As String 'SQL文

		' 変数初期化
		'-------------------------------------------------------
		GetSeiqMeiBnr = -255
		' This overload fills the caller's DataSet directly under PI_TableNm. It does not clear
		' the DataSet or build structures, so the caller owns the DataSet and disposes of it.
		Try
			PO_ErrMsg = "" '引数：エラーメッセージ
			If PO_Ds Is Nothing Then
				PO_ErrMsg = "請求明細分類データを設定するDataSetがNothingです"
				Exit Function
			End If

			' SQL文を作成
			strSQL = ""
			strSQL = FncMakeSqlRead(0)

			' コンポーネントの取得
			Select Case Database.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
				Case Is < 0		' エラー発生
					PO_ErrMsg = "請求明細分類マスタの読み込みに失敗しました。"
					Exit Function
				Case Com01Def.Com01Err.Inv ' データが無い
					GetSeiqMeiBnr = C_NOTFOUND ' 該当データ無し
					Exit Function
			End Select

			' Reached for any non-negative code other than Inv, so 0 means the adapter call
			' succeeded.
			GetSeiqMeiBnr = 0
			Exit Function

		Catch ex As Exception
			Dim stkF As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
						stkF.GetMethod.ReflectedType.ToString & vbCrLf &
						stkF.GetMethod.Name
			Exit Function
		End Try
	End Function

	''' <summary>請求明細分類データ読み込み用SQL文の作成</summary>
	''' <param name="PI_SeqMeiBnrNo">データ読み込み対象の請求明細分類NO(0以外なら特定レコード)</param>
	''' <remarks>請求明細分類データを読み込むSQL文を作成する</remarks>
	Private Function FncMakeSqlRead(ByVal PI_SeqMeiBnrNo As Integer) As String
		'-------------------------------------------------------------------------------
		'	機能		:	請求明細分類データ読み込み用SQL文の作成
		'	引数		:	PI_SeqMeiBnrNo	- IN - データ読み込み対象の請求明細分類NO(0以外なら特定レコード)
		'	返り値		:	作成したSQL文
		'	機能説明	:	請求明細分類データを読み込むSQL文を作成する
		'	備考		:	なし
		'-------------------------------------------------------------------------------

		'プロシージャの定義
		Dim strSQL As String = ""	'作成したSQLの格納先

		strSQL = ""
		'請求明細分類データ取得SQLの作成
		strSQL = "SELECT "
		strSQL &= " M38.SEIQ_MEI_BNR_NO, "
		strSQL &= " M38.SEIQ_MEI_BNR_NM, "
		strSQL &= " M38.RENT_SYUKEI_FL, "
		strSQL &= " M38.TRK_YMD, "
		strSQL &= " M38.MNT_YMD, "
		strSQL &= " M38.INPMAN, "
		strSQL &= " M38.CNTER, "
		' The LEFT JOIN keeps categories whose INPMAN has no matching TANTO row. IsNull turns the
		' missing name into an empty string, so SetToStruct can assign it to a String.
		strSQL &= " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
		strSQL &= "FROM "
		strSQL &= " M38_SEIQ_MEI_BNR AS M38 "
		strSQL &= "LEFT JOIN M29_TANTO AS TNT ON "
		strSQL &= " TNT.TAN_CD = M38.INPMAN AND "
		' Single quotes are doubled so that the company code stays inside its SQL string literal.
		strSQL &= " TNT.KAISYA_CD  = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
		strSQL &= "WHERE "
		' For an Integer, Nothing is 0, so this compares with 0. Any non-zero number adds a
		' filter, for example 7 gives SEIQ_MEI_BNR_NO = '7' AND.
		If PI_SeqMeiBnrNo <> Nothing Then
			strSQL &= " M38.SEIQ_MEI_BNR_NO = '" & PI_SeqMeiBnrNo & "' AND "
		End If

		' Always added last, so the WHERE clause is complete whether or not the number filter came
		' before it.
		strSQL &= " M38.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

		strSQL &= "ORDER BY M38.SEIQ_MEI_BNR_NO ASC "

		Return strSQL

	End Function

	''' <summary>請求明細分類情報を取得する</summary>
	''' <param name="PI_SeiqMeiBnrNo">請求明細分類NO</param>
	''' <param name="PO_Data">請求明細分類情報を設定するバッファ</param>
	''' <param name="PO_ErrMsg">エラーメッセージを返す</param>
	Public Function GetOneSeiqMeiBnr(ByVal PI_SeiqMeiBnrNo As Integer, ByRef PO_Data As BillingDetailCategoryRecord, ByRef PO_ErrMsg As String) As Integer
		'-------------------------------------------------------------------------------
		'	機能		:	請求明細分類情報を取得する
		'	引数		:	PI_SeiqMeiBnrNo	- IN - 対象となる請求明細分類NO
		'				:	PO_Data	- OUT - 読み込んだデータの格納先
		'				:	PO_ErrMsg		- OUT - エラー時のメッセージを返す
		'	返り値		:	0		-		正常終了
		'				:	15		-		該当請求明細分類情報なし
		'				:	それ以外	-	異常終了
		'	機能説明	:	なし
		'	備考		:	なし
		'-------------------------------------------------------------------------------

		'プロシージャの定義
		Dim strSQL As String = Nothing	'SQL文格納用

		Dim RS As DataSet = Nothing			'レコードセット

		' Initialize below sets CNTER to -1. A caller that gets a non-zero result therefore holds
		' a cleared record, not stale data.
		GetOneSeiqMeiBnr = -255
		Try
			'初期化
			PO_ErrMsg = ""				'エラーメッセージの初期化
			PO_Data.Initialize()		'戻り値領域の初期化

			strSQL = ""
			' A non-zero number limits the query to that category. Only the first returned row is
			' copied into PO_Data.
			strSQL = FncMakeSqlRead(PI_SeiqMeiBnrNo)

			RS = New DataSet

			'データセットへ取得
			Select Case Database.ExecuteAdapter(strSQL, RS, "")
				Case Is < 0		'エラー発生
					PO_ErrMsg = "請求明細分類マスタの読み込みに失敗しました。"
					Exit Function
				Case Com01Def.Com01Err.Inv	'該当レコードなし
					GetOneSeiqMeiBnr = C_NOTFOUND
					RS.Dispose()
					RS = Nothing
					Exit Function
				Case Else					'レコードあり
					'何もしない
			End Select

			'各項目の設定
			SetToStruct(RS.Tables(0).Rows(0), PO_Data)


			'後処理
			RS.Dispose()
			RS = Nothing

			GetOneSeiqMeiBnr = 0 'ＯＫ
			Exit Function
			'========================================================================================
		Catch ex As Exception
			Dim stkF As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
						stkF.GetMethod.ReflectedType.ToString & vbCrLf &
						stkF.GetMethod.Name

			Exit Function
		Finally
			Try 'データセットのDispose
				If Not RS Is Nothing Then
					RS.Dispose()
				End If
			Catch ex As Exception
			End Try
		End Try

	End Function

	''' <summary>請求明細分類データの更新を行う</summary>
	''' <param name="PI_Struct">更新するデータ(INPMAN,UpdatedDateは設定済みで呼ばれる)</param>
	''' <param name="PI_CanCommit">構造体のCanｘｘｘフラグを見てコミットするかしないかの判定</param>
	''' <param name="PO_ErrMsg">エラーメッセージを返す</param>
	Public Function FncUpdate(ByRef PI_Struct As BillingDetailCategoryRecord, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
		'-------------------------------------------------------------------------------
		'	機能		:	Update処理
		'	引数		:	PI_Struct		- IN - Updateするデータ(INPMAN,UpdatedDateは設定済みで呼ばれる)
		'				:	PI_CanCommit	- IN - 構造体のCanｘｘｘフラグを見てコミットするかしないかの判定
		'				:	PO_ErrMsg		- OUT - エラー時のメッセージを返す
		'	返り値		:	='0'		-		正常終了
		'				:	<'0'		-		異常終了
		'				:	 '-100'		-		排他エラー
		'				:	 '-115'		-		他端末処理中エラー
		'				:	 '-150'		-		他端末削除エラー
		'	機能説明	:	なし
		'	備考		:	なし
		'-------------------------------------------------------------------------------

		Dim lngCnt As Integer		'挿入/更新レコード数
		' Trn is set only after BeginTrans succeeds, so Finally rolls back only a transaction that
		' this method opened.
		Dim Trn As Boolean = False
		Dim strSQL As String		'SQL文格納用
		Dim intRtn As Integer
		Const c_ErrorInfo As String = "請求明細分類マスタの更新に失敗しました。"

		' Every early exit except the lock and LockErr paths keeps -255, which is non-zero and
		' triggers the rollback in Finally.
		FncUpdate = -255 '初期値はエラー

		Try
			'初期化
			PO_ErrMsg = "" '引数：エラーメッセージの初期化

			'コミットするフラグがTrueだったとき・・・
			If PI_CanCommit = True Then

				' When PI_CanCommit is False, no transaction is opened or ended here, and any
				' surrounding transaction belongs to the caller.
				If Database.BeginTrans() <> 0 Then
					PO_ErrMsg = "トランザクションの開始に失敗しました。"
					Exit Function
				End If

				Trn = True
			End If

			'更新直前にCNTERをチェック
			intRtn = FncLockMyRec(PI_Struct.CategoryNo, PO_ErrMsg, PI_Struct.CNTER)
			' The lock method's code (-100, -150 or -255) is passed through unchanged, and Finally
			' then rolls back.
			If intRtn <> 0 Then
				FncUpdate = intRtn
				Exit Function
			End If

			strSQL = ""
			strSQL = "UPDATE M38_SEIQ_MEI_BNR SET "

			'保存したい項目を設定
			strSQL &= " SEIQ_MEI_BNR_NM = N'" & Replace(PI_Struct.CategoryName, "'", "''") & "', "
			' The flag is written as an unquoted number.
			strSQL &= " RENT_SYUKEI_FL = " & PI_Struct.RENT_SYUKEI_FL & ", "

			'レスポンスの高速化のため、INTERFACEではなくCLSへ
			If PI_Struct.UpdatedDate <> "" Then
				strSQL &= " MNT_YMD = '" & Replace(PI_Struct.UpdatedDate, "'", "''") & "', "
			Else
				' With no UpdatedDate from the caller, the server time is used instead of the
				' client clock.
				strSQL &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
			End If

			strSQL &= " INPMAN = '" & Replace(PI_Struct.INPMAN, "'", "''") & "', "

			' Raising the counter in the same statement is what makes any other holder of the old
			' CNTER fail its next lock check.
			strSQL &= " CNTER = (CNTER + 1) "

			strSQL &= "WHERE "

			' The same number and company key that FncLockMyRec locked.
			strSQL &= " SEIQ_MEI_BNR_NO = '" & PI_Struct.CategoryNo & "' AND "

			strSQL &= " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

			'更新
			Select Case Database.RunSql(strSQL, lngCnt)
				Case Com01Def.Com01Err.LockErr
					PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
					PO_ErrMsg &= "(請求明細分類マスタ　請求明細分類NO[" & PI_Struct.CategoryNo & "])"
					FncUpdate = -115
					Exit Function
				Case Is <> 0
					PO_ErrMsg = c_ErrorInfo
					PO_ErrMsg &= "(請求明細分類マスタ　請求明細分類NO[" & PI_Struct.CategoryNo & "])"
					Exit Function
			End Select

			'更新件数が0件だった場合、既に他端末で削除された可能性大
			If lngCnt <> 1 Then
				PO_ErrMsg = "更新データがありませんでした。"
				PO_ErrMsg &= "(請求明細分類マスタ　請求明細分類NO[" & PI_Struct.CategoryNo & "])"
				Exit Function
			End If


			'コミットするフラグがTrueだったとき・・・
			If PI_CanCommit = True Then
				'トランザクションのコミット
				Database.Commit()
				Trn = False
			End If

			FncUpdate = 0

			Exit Function

		Catch ex As Exception
			Dim stkF As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
						stkF.GetMethod.ReflectedType.ToString & vbCrLf &
						stkF.GetMethod.Name
		Finally
			'エラーであればロールバック
			If FncUpdate <> 0 And PI_CanCommit And Trn Then
				Database.RollBack()
				Trn = False
			End If
		End Try
	End Function

	''' <summary>対象レコードをロックする</summary>
	''' <param name="PI_SeiqMeiBnrNo">ロック対象請求明細分類NO</param>
	''' <param name="PO_ErrMsg">エラーメッセージを返す</param>
	''' <param name="PI_OldCnter">更新カウンター</param>
	Public Function FncLockMyRec(ByVal PI_SeiqMeiBnrNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
		'-------------------------------------------------------------------------------
		'	機能		:	対象レコードをロックする
		'	引数		:	PI_SeiqMeiBnrNo	- IN - ロック対象請求明細分類NO
		'				:	PO_ErrMsg		- OUT - エラー時のメッセージを返す
		'				:	PI_OldCnter		- IN - 更新カウンター
		'	返り値		:	 0		-		正常終了
		'				:	<0		-		異常終了
		'				:	 -100	-		余所で更新済みエラー
		'               :    -150   -       レコードなしエラー
		'	機能説明	:	なし
		'	備考		:	なし
		'-------------------------------------------------------------------------------

		'プロシージャの定義
		Dim strSQL As String			'SQL文格納用
		' Declared outside the Try so that Finally can dispose it on any path.
		Dim RS As DataSet = Nothing			'データセット
		Const c_ErrorInfo As String = "請求明細分類マスタのロックに失敗しました。"

		FncLockMyRec = -255	'初期値はエラー

		Try
			'初期化
			PO_ErrMsg = ""		'引数：エラーメッセージの初期化

			strSQL = ""

			'既存レコードのCNTERを取得(ロックする)
			strSQL = "SELECT CNTER FROM M38_SEIQ_MEI_BNR WITH (UPDLOCK) "
			strSQL &= "WHERE "

			' The number is placed without quotes, unlike the string-quoted form used in
			' FncMakeSqlRead and FncUpdate.
			strSQL &= " SEIQ_MEI_BNR_NO = " & PI_SeiqMeiBnrNo & " AND "

			strSQL &= " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

			' コンポーネントの取得
			RS = New DataSet
			Select Case Database.ExecuteAdapter(strSQL, RS, "")
				Case Com01Def.Com01Err.LockErr
					PO_ErrMsg = "他の端末で処理中のため更新できません。"
					PO_ErrMsg &= "(請求明細分類マスタ　請求明細分類NO[" & PI_SeiqMeiBnrNo & "])"
					Exit Function
				' With the default -1, as after Initialize, the counter comparison is skipped and
				' only the lock and existence are checked.
				Case Com01Def.Com01Err.Ok
					'排他チェック(もう一度読込んで作成者が別端末で挿入済みの場合)
					If PI_OldCnter <> -1 AndAlso CInt(RS.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
						'余所で更新済みエラー
						PO_ErrMsg = "他の端末から更新処理が行われています。"
						PO_ErrMsg &= "(請求明細分類マスタ　請求明細分類NO[" & PI_SeiqMeiBnrNo & "])"
						FncLockMyRec = -100
						Exit Function
					Else
						'正常
					End If
				Case Com01Def.Com01Err.Inv
					'レコードなしエラー（更新の場合、おかしい）
					PO_ErrMsg = "他の端末により削除されています。"
					PO_ErrMsg &= "(請求明細分類マスタ　請求明細分類NO[" & PI_SeiqMeiBnrNo & "])"
					FncLockMyRec = -150
					Exit Function
				' Any other adapter result, including other non-negative codes, keeps the -255
				' failure result.
				Case Else
					PO_ErrMsg = c_ErrorInfo
					PO_ErrMsg &= "(請求明細分類マスタ　請求明細分類NO[" & PI_SeiqMeiBnrNo & "])"
					Exit Function
			End Select

			'後処理
			RS.Dispose()
			RS = Nothing

			FncLockMyRec = 0 'ＯＫ

		Catch ex As Exception
			Dim stkF As StackFrame = New StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
						stkF.GetMethod.ReflectedType.ToString & vbCrLf &
						stkF.GetMethod.Name
		Finally
			Try 'データセットのDispose
				If Not RS Is Nothing Then
					RS.Dispose()
				End If
			Catch ex As Exception
			End Try
		End Try
	End Function

#Region "構造体"

	''' <summary>
	''' CNTER carries the counter read with the row, and FncUpdate compares it with the database
	''' value. KousinSiji is not read or written by this class apart from Initialize.
	''' </summary>
	Public Structure BillingDetailCategoryRecord
		Dim CategoryNo As Int32
		Dim CategoryName As String
		Dim RENT_SYUKEI_FL As Int32
		Dim RegisteredDate As String
		Dim UpdatedDate As String
		Dim INPMAN As String
		Dim CNTER As Integer
		Dim INPMAN_RM As String
		Dim KousinSiji As MstDef.defKousin
		''' <summary>構造体の初期化(STRUCTUREのNewは未サポートの為)</summary>
		Public Sub Initialize()
			' Nothing sets an Int32 to 0, so the number and the flag start at 0 while the strings
			' start empty.
			Me.CategoryNo = Nothing
			Me.CategoryName = ""
			Me.RENT_SYUKEI_FL = Nothing
			Me.RegisteredDate = ""
			Me.UpdatedDate = ""
			Me.INPMAN = ""
			' -1 matches the optional default in FncLockMyRec, so an initialized record bypasses
			' the counter check.
			Me.CNTER = -1
			Me.INPMAN_RM = ""
			Me.KousinSiji = MstDef.defKousin.Skip
		End Sub
	End Structure

#End Region

End Class
