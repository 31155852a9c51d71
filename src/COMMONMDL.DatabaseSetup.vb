' Provides shared helpers for rounding unit cost and quantity, filtering stock rows, filling a
' kana combo box and enabling the main menu, plus the DDL that builds the Access database. The
' module-level settings FC00300Z and FC00320Z are read on each call and choose how cost and
' quantity are rounded. The menu is enabled only when ExistINI finds artemis_sys.ini beside the
' application and ExistMDB finds hk.mdb in the folder named by that ini's PATH key. tbCheck joins
' the create-table strings from the private builders, followed by seed inserts, and runs them all
' in one FETCHCLS.exeSQL call.
Option Strict Off
Option Explicit On

Partial Module COMMONMDL
	
	' Purpose   : 原価（単価）の端数処理
	' Return    : 原価
	Public Function cmp売上原価(ByVal sng仕入金額 As Single, ByVal sng売上原価合計 As Single, ByVal sng仕入数量 As Single, ByVal sng売上数量 As Single, Optional ByVal cmpSw As Boolean = True) As Single
		' Holds the unrounded unit cost. It stays 0 when the tested amount or quantity is zero, so
		' a zero quantity gives 0 instead of a division by zero.
		Dim cmpStr売上原価 As Single = 0
		Try
			If cmpSw = True Then
				' With cmpSw True, the cost is the unsold remainder spread over the unsold
				' quantity. For example, amount 1000, cost total 400, quantity 10 and sold 4 give
				' (1000-400)/(10-4) = 100. Both differences must be nonzero.
				If sng仕入金額 - sng売上原価合計 <> 0 And sng仕入数量 - sng売上数量 <> 0 Then
					cmpStr売上原価 = (sng仕入金額 - sng売上原価合計) / (sng仕入数量 - sng売上数量)
				End If
			Else
				' With cmpSw False, the cost is the plain average of the purchase amount over the
				' purchase quantity. For example, 250 / 3 gives 83.333.
				If sng仕入金額 <> 0 And sng仕入数量 <> 0 Then
					cmpStr売上原価 = sng仕入金額 / sng仕入数量
				End If
			End If
			
			' FC00300Z picks how the cost is rounded to two decimals. A value that matches none of
			' the cases assigns nothing, so the function returns the Single default of 0.
			Select Case FC00300Z
				Case "1" '四捨五入
					' Rounds half away from zero. For example, 0.8333 becomes 83.33 + 0.5 = 83.83,
					' Fix gives 83 and the result is 0.83, while 0.837 reaches 84.2, then 84, and
					' returns 0.84.
					If cmpStr売上原価 > 0 Then
						cmpStr売上原価 = cmpStr売上原価 * 100
						cmpStr売上原価 = cmpStr売上原価 + 0.5
						cmpStr売上原価 = Fix(cmpStr売上原価)
						cmp売上原価 = cmpStr売上原価 / 100
					Else
						' Zero and negative costs take this branch. Fix truncates toward zero, so
						' subtracting 0.5 mirrors the positive case: -0.837 gives -83.7 - 0.5 =
						' -84.2, then -84 and -0.84. A zero cost gives Fix(-0.5) = 0.
						cmpStr売上原価 = cmpStr売上原価 * 100
						cmpStr売上原価 = cmpStr売上原価 - 0.5
						cmpStr売上原価 = Fix(cmpStr売上原価)
						cmp売上原価 = cmpStr売上原価 / 100
					End If
				Case "2" '切り上げ
					cmpStr売上原価 = cmpStr売上原価 * 100
					' 切り上げ adds 0.99 before Fix. So 1.234 becomes 123.4 + 0.99 = 124.39, truncates
					' to 124 and returns 1.24. A value already on a hundredth, such as 1.23, stays
					' 1.23 because 123.99 truncates to 123. A negative cost is raised away from zero
					' the same way, so -1.23 stays -1.23.
					cmpStr売上原価 = cmpStr売上原価 + Math.Sign(cmpStr売上原価) * 0.99
					cmpStr売上原価 = Fix(cmpStr売上原価)
					cmp売上原価 = cmpStr売上原価 / 100
				Case "3" '切り捨て
					' Truncates toward zero at two decimals. For example, 0.837 gives 83.7, Fix
					' gives 83 and the result is 0.83, and -0.837 gives -0.83.
					cmpStr売上原価 = cmpStr売上原価 * 100
					cmpStr売上原価 = Fix(cmpStr売上原価)
					cmp売上原価 = cmpStr売上原価 / 100
			End Select
		Catch ex As Exception
			' Rethrows with the original stack trace, so the caller sees the exception exactly as
			' raised inside the calculation.
			Throw 
		End Try
	End Function
	
	'********************************************************************************
	'処  理：在庫マスタデータ設定
	'戻り値：TRUE/FALSE
	'引数　：在庫管理表データArrayList
	'作成日：2013/04/18
	'********************************************************************************
	Public Function 在庫管理表データEdit(ByRef zaikoArray As ArrayList, ByVal blnSelAll As Boolean) As Boolean
		Dim iCnt As Long    '件数
		' Scratch list that holds the rows kept by the filter until zaikoArray is rebuilt from it.
		Dim BkZaiko As New ArrayList
		Dim rec As FETCHCLS.Zaiko
		Dim w_zaiZan1 As Single
		
		Try
			' Rows are filtered only when blnSelAll is False. With True, the list is returned
			' untouched and the result is True even if the list is empty.
			If blnSelAll = False Then
				'1.在庫残作成
				For iCnt = 0 To zaikoArray.Count - 1 Step 1                 '件数ループ
					' The ArrayList items are read late bound because Option Strict is Off. The
					' sum of zaiKuri and zaiTasu is one of the three values tested next.
					w_zaiZan1 = zaikoArray.Item(iCnt).zaiKuri + zaikoArray.Item(iCnt).zaiTasu
					' A row survives if that sum, zaiNyu or zaiSyu is nonzero. For example,
					' zaiKuri 5, zaiTasu -5, zaiNyu 0 and zaiSyu 0 sum to 0, so the row is
					' dropped; with zaiSyu 2 it is kept.
					If w_zaiZan1 <> 0 Or zaikoArray.Item(iCnt).zaiNyu <> 0 Or zaikoArray.Item(iCnt).zaiSyu <> 0 Then
						' Each kept row is copied field by field into a new Zaiko, so BkZaiko
						' holds new objects rather than the caller's row objects.
						rec = New FETCHCLS.Zaiko
						rec.zaiCode = zaikoArray.Item(iCnt).zaiCode
						rec.zaiBunCode = zaikoArray.Item(iCnt).zaiBunCode
						rec.zaiName = zaikoArray.Item(iCnt).zaiName
						rec.zaiTana = zaikoArray.Item(iCnt).zaiTana
						rec.zaiTasu = zaikoArray.Item(iCnt).zaiTasu
						rec.zaiKuri = zaikoArray.Item(iCnt).zaiKuri
						rec.zaiKuriTanka = zaikoArray.Item(iCnt).zaiKuriTanka
						rec.zaiKuriKin = zaikoArray.Item(iCnt).zaiKuriKin
						rec.zaiNyu = zaikoArray.Item(iCnt).zaiNyu
						rec.zaiShi = zaikoArray.Item(iCnt).zaiShi
						rec.zaiSyu = zaikoArray.Item(iCnt).zaiSyu
						rec.zaiUri = zaikoArray.Item(iCnt).zaiUri
						rec.zaiZan = zaikoArray.Item(iCnt).zaiZan
						rec.zaiTanka = zaikoArray.Item(iCnt).zaiTanka
						rec.zaiKin = zaikoArray.Item(iCnt).zaiKin
						rec.zaiTgTanaSu = zaikoArray.Item(iCnt).zaiTgTanaSu
						rec.zaiTgTanka = zaikoArray.Item(iCnt).zaiTgTanka
						rec.zaiIdoTanka = zaikoArray.Item(iCnt).zaiIdoTanka
						rec.zaiDataCnt = zaikoArray.Item(iCnt).zaiDataCnt
						'作業用在庫残Arrayにデータ設定
						BkZaiko.Add(rec)
					End If
				Next 
				' The caller's list object is cleared and refilled in place, so every other
				' reference to the same ArrayList sees the filtered rows. An exception during the
				' refill leaves it holding only the rows added so far.
				Call zaikoArray.Clear()
				' When no row passes the filter, the list stays empty and the result is False.
				If BkZaiko.Count <> 0 Then                                  'リストデータがある場合
					'検索されたデータの件数分Arrayにデータを設定する
					For iCnt = 0 To BkZaiko.Count - 1 Step 1                 '件数ループ
						' Copies each kept row again with the same fields as the first loop. A
						' field that must reach the result has to be copied in both loops.
						rec = New FETCHCLS.Zaiko
						rec.zaiCode = BkZaiko.Item(iCnt).zaiCode
						rec.zaiBunCode = BkZaiko.Item(iCnt).zaiBunCode
						rec.zaiName = BkZaiko.Item(iCnt).zaiName
						rec.zaiTana = BkZaiko.Item(iCnt).zaiTana
						rec.zaiTasu = BkZaiko.Item(iCnt).zaiTasu
						rec.zaiKuri = BkZaiko.Item(iCnt).zaiKuri
						rec.zaiKuriTanka = BkZaiko.Item(iCnt).zaiKuriTanka
						rec.zaiKuriKin = BkZaiko.Item(iCnt).zaiKuriKin
						rec.zaiNyu = BkZaiko.Item(iCnt).zaiNyu
						rec.zaiShi = BkZaiko.Item(iCnt).zaiShi
						rec.zaiSyu = BkZaiko.Item(iCnt).zaiSyu
						rec.zaiUri = BkZaiko.Item(iCnt).zaiUri
						rec.zaiZan = BkZaiko.Item(iCnt).zaiZan
						rec.zaiTanka = BkZaiko.Item(iCnt).zaiTanka
						rec.zaiKin = BkZaiko.Item(iCnt).zaiKin
						rec.zaiTgTanaSu = BkZaiko.Item(iCnt).zaiTgTanaSu
						rec.zaiTgTanka = BkZaiko.Item(iCnt).zaiTgTanka
						rec.zaiIdoTanka = BkZaiko.Item(iCnt).zaiIdoTanka
						rec.zaiDataCnt = BkZaiko.Item(iCnt).zaiDataCnt
						zaikoArray.Add(rec)
					Next 
					'正常終了
					在庫管理表データEdit = True
				Else
					'異常終了
					在庫管理表データEdit = False
				End If
			Else
				在庫管理表データEdit = True
			End If
			
		Catch ex As Exception
			Throw 
		End Try
	End Function
	
	'********************************************************************************
	'処  理：入力項目の数量を編集する
	'戻り値：編集後の数量
	'引数　：入力値
	'作成日：2013/04/18
	'********************************************************************************
	Public Function 数量Edit(ByVal sngInpSu As Single) As Single
		Dim intInpSu As Integer
		
		Try
			' FC00320Z sets how many decimals of quantity are kept. "0" returns the input
			' unchanged, "1" and "2" keep one or two decimals, and any other value keeps three.
			If FC00320Z = "0" Then
				数量Edit = sngInpSu
			Else
				If FC00320Z = "1" Then
					' Int floors rather than truncating. So 2.37 gives Int(23.7) = 23 and 2.3,
					' while -2.37 gives Int(-23.7) = -24 and -2.4.
					intInpSu = Int(sngInpSu * 10)
					数量Edit = intInpSu / 10
				Else
					If FC00320Z = "2" Then
						intInpSu = Int(sngInpSu * 100)
						数量Edit = intInpSu / 100
					Else
						' Storing the scaled value in an Integer overflows once it passes the
						' Integer range, which is about 2147483 at three decimals. The
						' OverflowException is then rethrown.
						intInpSu = Int(sngInpSu * 1000)
						数量Edit = intInpSu / 1000
					End If
				End If
			End If
			
		Catch ex As Exception
			Throw 
		End Try
	End Function
	
	'********************************************************************************
	'処  理：五十音コンボに値を設定する
	'戻り値：無し
	'引数　：コントロール[ComboBox]
	'作成日：2013/04/18
	'********************************************************************************
	Public Function kanaCmbSet(ByVal cmbKana As ComboBox) As Boolean
		Dim i As Integer
		' Index 0 is the select-all entry and indexes 1 to 10 are the kana rows in order, so
		' SelectedIndex maps directly to a position in this array.
		Dim sArray() As String = {"---全て選択---", "ア～オ", "カ～コ", "サ～ソ", _
								  "タ～ト", "ナ～ノ", "ハ～ホ", "マ～モ", "ヤ～ヨ", "ラ～ロ", "ワ～ン"}
		
		' Nothing assigns the return value, so the function returns False after filling the combo.
		Try
			With cmbKana
				' Clearing first stops repeated calls from appending a second copy of the entries.
				.Items.Clear()
				For i = LBound(sArray) To UBound(sArray)
					.Items.Add(sArray(i))
				Next 
				' After Clear the index is -1, so setting it to 0 is a change and raises the
				' combo's selection-changed event during this call.
				.SelectedIndex = 0
				.Enabled = True
			End With
			
		Catch ex As Exception
			Throw 
		End Try
	End Function
	'********************************************************************************
	'処  理：メニューの有効／無効を設定する
	'戻り値：無し
	'引数　：なし
	'作成日：2013/04/18
	'********************************************************************************
	Public Sub menuEnabled()
		Dim i As Integer
		
		Try
			' And does not short-circuit, so ExistMDB still runs, and reads the ini, even after
			' ExistINI has returned False.
			If ExistINI() = True And ExistMDB() = True Then
				' Items 0 to 7 are switched together. The MenuStrip must hold at least nine items,
				' or the indexer throws.
				For i = 0 To 7
					MellaVex.MenuStrip.Items(i).Enabled = True
				Next 
				' Item 8 is disabled only on this branch. When either file is missing, it keeps
				' whatever state it already had.
				MellaVex.MenuStrip.Items(8).Enabled = False
			Else
				For i = 0 To 7
					MellaVex.MenuStrip.Items(i).Enabled = False
				Next 
			End If
		Catch ex As Exception
			Throw 
		End Try
	End Sub
	
	'********************************************************************************
	'処  理：iniファイルの存在チェック
	'戻り値：iniファイルの存在する: True
	'　　　：iniファイルの存在しない: False
	'引数　：なし
	'作成日：2013/04/18
	'********************************************************************************
	Public Function ExistINI() As Boolean
		Dim strFilePath As String = Nothing
		
		Try
			' The backslash is added only when GetAppPath does not already end in one, so the
			' joined path never gets a doubled separator.
			If Right(FETCHCLS.GetAppPath(), 1) = "\" Then
				strFilePath = FETCHCLS.GetAppPath() & "artemis_sys.ini"
			Else
				strFilePath = FETCHCLS.GetAppPath() & "\artemis_sys.ini"
			End If
			
			'ファイルの存在チェック
			ExistINI = System.IO.File.Exists(strFilePath)
			
		Catch ex As Exception
			Throw 
		End Try
		
	End Function
	
	'********************************************************************************
	'処  理：mdbファイルの存在チェック
	'戻り値：mdbファイルの存在する: True
	'　　　：mdbファイルの存在しない: False
	'引数　：なし
	'作成日：2013/04/18
	'********************************************************************************
	Public Function ExistMDB() As Boolean
		Dim strFilePath As String = Nothing
		Dim strDBPath As String = Nothing
		
		Try
			' The database folder comes from the PATH key of the ARTeMiS section in the same
			' artemis_sys.ini that ExistINI checks, with the ini path built through filePathName.
			strDBPath = IniFileRead("ARTeMiS", "PATH", "", filePathName(FETCHCLS.GetAppPath(), "artemis_sys.ini"))
			If Right(strDBPath, 1) = "\" Then
				strFilePath = strDBPath & "hk.mdb"
			Else
				strFilePath = strDBPath & "\hk.mdb"
			End If
			
			' Dir returns an empty string when nothing matches, so an empty result means hk.mdb
			' was not found at that path.
			If Dir(strFilePath) = vbNullString Then
				ExistMDB = False
			Else
				ExistMDB = True
			End If
			
			ExistMDB = ExistMDB
			
		Catch ex As Exception
			Throw 
		End Try
		
	End Function
	
	
	'********************************************************************************
	'処  理：テーブルを作成
	'戻り値：TRUE/FALSE
	'引数　：なし
	'作成日：2013/04/18
	'********************************************************************************
	Public Function tbCheck() As Boolean
		Dim i As Integer
		Dim strSQL As String = Nothing
		
		Try
			'実行ＳＱＬ
			strSQL = MDBLOCKSQL() 'MDBLOCK
			' Each builder returns one or more semicolon-terminated statements, so the pieces join
			' into a single batch in this order.
			strSQL = strSQL & fc00SQL() 
			strSQL = strSQL & fd00SQL()
			strSQL = strSQL & ft10SQL()
			strSQL = strSQL & fs10SQL()
			strSQL = strSQL & fs30SQL()
			strSQL = strSQL & fs40SQL()
			strSQL = strSQL & fs41SQL()
			strSQL = strSQL & fs411SQL()
			strSQL = strSQL & fs42SQL()
			strSQL = strSQL & ft47SQL()
			strSQL = strSQL & fs47SQL()
			strSQL = strSQL & fs48SQL()
			strSQL = strSQL & fs49SQL()
			strSQL = strSQL & bankSQL()
			strSQL = strSQL & fs50SQL()
			strSQL = strSQL & fz60SQL()
			strSQL = strSQL & fk00SQL()
			strSQL = strSQL & trZanSQL()
			' The insert statements are appended after every create statement, so their target
			' tables are defined earlier in the batch.
			strSQL = strSQL & MDBLOCKINS() 'MDBLOCK
			strSQL = strSQL & fc00INS()
			strSQL = strSQL & fd00INS()
			
			' The whole batch goes to exeSQL in one call, and its Boolean result becomes the
			' result of tbCheck. Exceptions are rethrown instead.
			If FETCHCLS.exeSQL(strSQL, Nothing, Nothing) = False Then
				tbCheck = False
			Else
				tbCheck = True
			End If
		Catch ex As Exception
			Throw 
		End Try
	End Function
	'********************************************************************************
	'処  理：MDBLOCKのテーブル作成SQL
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	'処理ユーザーの操作を中止するためのテーブルです（排他制御用）
	'********************************************************************************
	Private Function MDBLOCKSQL() As String
		Dim w_Str As String = Nothing
		
		' Two text columns and no index, so the table has no key and accepts duplicate rows.
		w_Str = "create table MDBLOCK("
		w_Str = w_Str & "ID text(1) not null,"
		w_Str = w_Str & "LIMIT_Z text(10) not null);"
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：会社期間マスタのテーブル作成SQL
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	'********************************************************************************
	'FC00 会社期間マスタ
	Private Function fc00SQL() As String
		Dim w_Str As String = Nothing
		
		' Thirty-two not-null columns, FC00010 through FC00320, with no index, so nothing limits
		' the table to a single row.
		w_Str = "create table FC00("
		w_Str = w_Str & "FC00010 text(1) not null," ' 1.処理区分
		w_Str = w_Str & "FC00020 long not null,"  ' 2.前回処理年月１
		w_Str = w_Str & "FC00030 long not null,"  ' 3.当月処理年月１
		w_Str = w_Str & "FC00040 text(1) not null," ' 4.端末印字区分
		w_Str = w_Str & "FC00050 text(50) not null," ' 5.会社名
		w_Str = w_Str & "FC00060 text(1) not null," ' 6.大小文字区分
		w_Str = w_Str & "FC00070 text(50) not null," ' 7.社長タイトル
		w_Str = w_Str & "FC00080 text(50) not null," ' 8.社長名
		w_Str = w_Str & "FC00090 text(50) not null," ' 9.営業所名
		w_Str = w_Str & "FC00100 text(50) not null," '10.部長タイトル
		w_Str = w_Str & "FC00110 text(50) not null," '11.部長名
		w_Str = w_Str & "FC00120 text(50) not null," '12.課長タイトル
		w_Str = w_Str & "FC00130 text(50) not null," '13.課長名
		w_Str = w_Str & "FC00140 text(50) not null," '14.会計担当タイトル
		w_Str = w_Str & "FC00150 text(50) not null," '15.会計担当
		w_Str = w_Str & "FC00160 text(50) not null," '16.起動タイトル
		w_Str = w_Str & "FC00170 text(50) not null," '17.起動名
		w_Str = w_Str & "FC00180 text(50) not null," '18.承認タイトル
		w_Str = w_Str & "FC00190 single not null," '19.承認名
		w_Str = w_Str & "FC00200 text(50) not null," '20.景気1表示タイトル
		w_Str = w_Str & "FC00210 text(50) not null," '21.景気1表示
		w_Str = w_Str & "FC00220 single not null," '22.利息倍率
		w_Str = w_Str & "FC00230 single not null," '23.交通費倍率
		w_Str = w_Str & "FC00240 text(50) not null," '24.特記事項1
		w_Str = w_Str & "FC00250 text(50) not null," '25.特記事項2
		w_Str = w_Str & "FC00260 single not null," '26.消費税率
		w_Str = w_Str & "FC00270 single not null," '27.消費税転嫁割合
		w_Str = w_Str & "FC00280 text(50) not null," '28.消費税表示
		w_Str = w_Str & "FC00290 text(50) not null," '29.会社名２
		w_Str = w_Str & "FC00300 text(50) not null," '30.金額改行区分
		w_Str = w_Str & "FC00310 text(50) not null," '31.データ数
		w_Str = w_Str & "FC00320 text(50) not null);" '32.データ数
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：端末マスタのテーブル作成SQL
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	'MDB名    ：HK.mdb
	'ファイル名：FD00
	'ファイル名：端末マスタ
	'********************************************************************************
	'FD00 端末マスタ
	Private Function fd00SQL() As String
		Dim w_Str As String = Nothing
		
		' Five not-null columns and no index or key.
		w_Str = "create table FD00("
		w_Str = w_Str & "FD00010 text(1) not null," ' 1.端末印字区分
		w_Str = w_Str & "FD00020 long not null," ' 2.処理年月１
		w_Str = w_Str & "FD00030 long not null," ' 3.処理年月２
		w_Str = w_Str & "FD00040 long not null," ' 4.処理年月３
		w_Str = w_Str & "FD00050 long not null);"  ' 5.処理年月４
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：得意先マスタのテーブル作成SQL
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	'MDB名    ：HK.mdb
	'ファイル名：FS30
	'ファイル名：得意先マスタ
	'********************************************************************************
	'FS30 得意先マスタ
	Private Function fs30SQL() As String
		Dim w_Str As String = Nothing
		
		w_Str = "create table FS30("
		w_Str = w_Str & "FS30010 text(13) not null," ' 1.得意先コード
		w_Str = w_Str & "FS30020 text(3) not null," ' 2.得意先部門コード
		w_Str = w_Str & "FS30030 text(50) not null," ' 3.得意先名０１
		w_Str = w_Str & "FS30040 text(50) not null,"  ' 4.得意先名０２
		w_Str = w_Str & "FS30050 text(50) not null," ' 5.得意先敬称
		w_Str = w_Str & "FS30060 text(50) not null," ' 6.得意先名０４
		w_Str = w_Str & "FS30070 single not null," ' 7.月額手数料
		w_Str = w_Str & "FS30080 single not null," ' 8.１件あたり料金
		w_Str = w_Str & "FS30090 int not null," ' 9.起算日
		w_Str = w_Str & "FS30100 text(1) not null," '10.定額/定率区分
		w_Str = w_Str & "FS30110 text(50) not null," '11.振込先情報０１
		w_Str = w_Str & "FS30120 text(50) not null," '12.振込先情報０２
		w_Str = w_Str & "FS30130 text(50) not null);" '13.振込先情報０３
		
		' The primary index covers FS30010 alone, so a code can appear only once, even with
		' different FS30020 department codes.
		w_Str = w_Str & "create unique index FS30IX1 on FS30(FS30010) with primary;"
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：部門マスタのテーブル作成SQL
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	'MDB名    ：HK.mdb
	'ファイル名：FS40
	'ファイル名：部門マスタ
	'********************************************************************************
	'FS40 部門マスタ
	Private Function fs40SQL() As String
		Dim w_Str As String = Nothing
		
		w_Str = "create table FS40("
		w_Str = w_Str & "FS40010 text(3) not null," ' 1.部門コード
		w_Str = w_Str & "FS40020 text(50) not null);"  ' 2.部門名
		
		' FS40010 is the primary key, so each department code is stored once.
		w_Str = w_Str & "create unique index FS40IX1 on FS40(FS40010) with primary;"
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：大分類マスタのテーブル作成SQL
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	' MDB名    ：HK.mdb
	'ファイル名：FS41
	'ファイル名：大分類マスタ
	'********************************************************************************
	
	'FS41 大分類
	Private Function fs41SQL() As String
		Dim w_Str As String = Nothing
		
		w_Str = "create table FS41("
		w_Str = w_Str & "FS41010 text(3) not null," ' 1.大分類コード
		w_Str = w_Str & "FS41020 text(3) not null," ' 2.グレード
		w_Str = w_Str & "FS41030 text(50) not null);" ' 3.分類名称（大）
		
		' Only FS41010 is in the key, so two rows cannot share a code even when their FS41020
		' grades differ.
		w_Str = w_Str & "create unique index FS41IX1 on FS41(FS41010) with primary;"
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：品目マスタ最小分類名のテーブル作成SQL
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	'********************************************************************************
	'FS411 品目マスタ最小分類名
	Private Function fs411SQL() As String
		Dim w_Str As String = Nothing
		w_Str = "create table FS411("
		w_Str = w_Str & "FS411010 text(3) not null," ' 1.分類コード（大）
		w_Str = w_Str & "FS411020 text(4) not null," ' 2.分類コード（中）
		w_Str = w_Str & "FS411030 text(2) not null,"  ' 3.分類コード（最小）
		w_Str = w_Str & "FS411040 long not null," ' 4.チェックデジット開始位置
		w_Str = w_Str & "FS411050 long not null);"  ' 5.チェックデジットゴール位置
		
		' The key combines FS411010 and FS411030 and leaves out FS411020, so rows sharing those
		' two codes collide even when FS411020 differs.
		w_Str = w_Str & "create unique index FS411IX1 on FS411(FS411010,FS411030) with primary;"
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：集計コードマスタのテーブル作成SQL
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	' MDB名    ：HK.mdb
	' ファイル名：FS42
	'       ファイル名：集計コードマスタ
	'********************************************************************************
	'FS42 集計コードマスタ
	Private Function fs42SQL() As String
		Dim w_Str As String = Nothing
		
		w_Str = "create table FS42("
		w_Str = w_Str & "FS42010 text(50) not null);" ' 1. 集計コード
		
		' The single column is also the primary key, so the table holds a list of distinct codes.
		w_Str = w_Str & "create unique index FS42IX1 on FS42(FS42010) with primary;"
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：在庫マスタ
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	' MDB名    ：HK.mdb
	' ファイル名：FT47
	'       ファイル名：在庫マスタトランザクション
	'********************************************************************************
	'FT47 在庫マスタトランザクション
	Private Function ft47SQL() As String
		Dim w_Str As String = Nothing
		
		w_Str = "create table FT47("
		w_Str = w_Str & "FT47010 text(13) not null," ' 1.得意先コード
		w_Str = w_Str & "FT47020 text(13) not null," ' 2.在庫コード
		w_Str = w_Str & "FT47030 text(3) not null," ' 3.在庫部門コード
		w_Str = w_Str & "FT47040 single not null," ' 4.数量
		w_Str = w_Str & "FT47050 text(50) not null);"  ' 5.在庫棚番
		
		' The key pairs FT47010 with FT47020. FT47030 is outside it, so each FT47020 code appears
		' once per FT47010 whatever its department.
		w_Str = w_Str & "create unique index FT47IX1 on FT47(FT47010,FT47020) with primary;"
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：在庫マスタ
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	'       在庫マスタ残り
	'       ファイル名：在庫マスタトランザクション
	'********************************************************************************
	'FS47 在庫残マスタトランザクション
	Private Function fs47SQL() As String
		Dim w_Str As String = Nothing
		
		' Same layout and key shape as FT47, under FS47 column names.
		w_Str = "create table FS47("
		w_Str = w_Str & "FS47010 text(13) not null," ' 1.得意先コード
		w_Str = w_Str & "FS47020 text(13) not null," ' 2.在庫コード
		w_Str = w_Str & "FS47030 text(3) not null," ' 3.在庫部門コード
		w_Str = w_Str & "FS47040 single not null," ' 4.数量
		w_Str = w_Str & "FS47050 text(50) not null);"  ' 5.在庫棚番
		
		w_Str = w_Str & "create unique index FS47IX1 on FS47(FS47010,FS47020) with primary;"
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：在庫集計コードマスタ
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	'********************************************************************************
	'FS48 在庫残集計コードマスタ
	Private Function fs48SQL() As String
		Dim w_Str As String = Nothing
		
		' Unlike its neighbours, this table gets no index, so duplicate FS48010 values are
		' accepted.
		w_Str = "create table FS48("
		w_Str = w_Str & "FS48010 text(1) not null," ' 1.集計コード区分
		w_Str = w_Str & "FS48020 text(50) not null);" ' 2.集計コード区分名
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：在庫売上履歴マスタデータ作成SQL
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	' MDB名    ：HK.mdb
	' ファイル名：FT10
	'       ファイル名：在庫売上履歴マスタトランザクション
	'********************************************************************************
	Private Function ft10SQL() As String
		Dim w_Str As String = Nothing
		
		w_Str = "create table FT10("
		w_Str = w_Str & "FT10010 text(13) not null," ' 1.得意先コード
		w_Str = w_Str & "FT10020 text(3) not null," ' 2.得意先部門コード
		w_Str = w_Str & "FT10030 text(3) not null," ' 3.在庫部門コード
		w_Str = w_Str & "FT10040 text(3) not null," ' 4.分類コード
		w_Str = w_Str & "FT10050 text(3) not null," ' 5.集計コード
		w_Str = w_Str & "FT10060 text(30) not null," ' 6.仕入先コード
		w_Str = w_Str & "FT10070 text(30) not null," ' 7.仕入先名
		w_Str = w_Str & "FT10080 text(50) not null," ' 8.在庫コード
		w_Str = w_Str & "FT10090 text(50) not null," ' 9.在庫名１
		w_Str = w_Str & "FT10100 text(50) not null," '10.在庫名２
		w_Str = w_Str & "FT10110 text(50) not null," '11.在庫名３
		w_Str = w_Str & "FT10120 text(50) not null," '12.在庫名４
		w_Str = w_Str & "FT10130 text(50) not null," '13.在庫単位
		w_Str = w_Str & "FT10140 text(50) not null," '14.直間区分
		w_Str = w_Str & "FT10150 text(50) not null," '15.納価金額
		w_Str = w_Str & "FT10160 text(1) not null," '16.処理区分
		w_Str = w_Str & "FT10170 long not null);" '  17.チェックデジット

		' The primary index is on FT10010 alone, so the table holds one row per FT10010 value.
		w_Str = w_Str & "create unique index FT10IX1 on FT10(FT10010) with primary;"
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：在庫売上履歴マスタデータ作成SQL（集計）
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	' MDB名    ：HK.mdb
	' ファイル名：FS10
	'********************************************************************************
	Private Function fs10SQL() As String
		Dim w_Str As String = Nothing
		
		' Same columns and key shape as FT10, under FS10 names. Both tables are created in the
		' same batch.
		w_Str = "create table FS10("
		w_Str = w_Str & "FS10010 text(13) not null," ' 1.得意先コード
		w_Str = w_Str & "FS10020 text(3) not null," ' 2.得意先部門コード
		w_Str = w_Str & "FS10030 text(3) not null," ' 3.在庫部門コード
		w_Str = w_Str & "FS10040 text(3) not null," ' 4.分類コード
		w_Str = w_Str & "FS10050 text(3) not null," ' 5.集計コード
		w_Str = w_Str & "FS10060 text(30) not null," ' 6.仕入先コード
		w_Str = w_Str & "FS10070 text(30) not null," ' 7.仕入先名
		w_Str = w_Str & "FS10080 text(50) not null," ' 8.在庫コード
		w_Str = w_Str & "FS10090 text(50) not null," ' 9.在庫名１
		w_Str = w_Str & "FS10100 text(50) not null," '10.在庫名２
		w_Str = w_Str & "FS10110 text(50) not null," '11.在庫名３
		w_Str = w_Str & "FS10120 text(50) not null," '12.在庫名４
		w_Str = w_Str & "FS10130 text(50) not null," '13.在庫単位
		w_Str = w_Str & "FS10140 text(50) not null," '14.直間区分
		w_Str = w_Str & "FS10150 text(50) not null," '15.納価金額
		w_Str = w_Str & "FS10160 text(1) not null," '16.処理区分
		w_Str = w_Str & "FS10170 long not null);" '  17.チェックデジット
		
		w_Str = w_Str & "create unique index FS10IX1 on FS10(FS10010) with primary;"
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：直行品レジマスタ
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	' MDB名    ：HK.mdb
	' ファイル名：FS49
	'       ファイル名：直行品レジマスタ
	'********************************************************************************
	'FS49 直行レジマスタ
	Private Function fs49SQL() As String
		Dim w_Str As String = Nothing
		
		w_Str = "create table FS49("
		w_Str = w_Str & "FS49010 text(50) not null);" ' 1. チェックデジット
		
		' The single column is the primary key, so each FS49010 value is stored once.
		w_Str = w_Str & "create unique index FS49IX1 on FS49(FS49010) with primary;"
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：銀行マスタ
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	'********************************************************************************
	'銀行マスタ
	Private Function bankSQL() As String
		Dim w_Str As String = Nothing
		
		w_Str = "create table BANK("
		w_Str = w_Str & "BANKCODE text(50) not null," ' 1.銀行コード
		w_Str = w_Str & "BANKNAME text(50) not null);" ' 2.銀行名称
		
		' BANKCODE is the primary key, so each bank code appears once.
		w_Str = w_Str & "create unique index BANKIX1 on BANK(BANKCODE) with primary;"
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：在庫移動情報マスタデータ作成SQL
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	'        MDB名    ：HK.mdb
	'        ファイル名：FS50
	'       ファイル名：在庫移動情報マスタ(仕入・売上)
	'********************************************************************************
	Private Function fs50SQL() As String
		Dim w_Str As String = Nothing
		
		w_Str = "create table FS50("
		w_Str = w_Str & "FS50010 text(1) not null," ' 1.処理区分
		w_Str = w_Str & "FS50020 text(1) not null," ' 2.取引区分
		w_Str = w_Str & "FS50030 text(50) not null," ' 3.取引区分コード１
		w_Str = w_Str & "FS50040 text(50) not null," ' 4.取引区分コード２
		w_Str = w_Str & "FS50050 long not null," ' 5.行番号（仕入）用
		w_Str = w_Str & "FS50060 integer not null," ' 6.取込区分
		w_Str = w_Str & "FS50070 text(13) not null," ' 7.伝票番号
		w_Str = w_Str & "FS50080 text(50) not null," ' 8.得意先コード
		w_Str = w_Str & "FS50090 text(50) not null," ' 9.伝票日付
		w_Str = w_Str & "FS50100 text(50) not null," '10.得意先部門コード
		w_Str = w_Str & "FS50110 text(50) not null," '11.仕入先コード
		w_Str = w_Str & "FS50120 text(50) not null," '12.仕入先名
		w_Str = w_Str & "FS50130 text(50) not null," '13.在庫・品目コード
		w_Str = w_Str & "FS50140 text(50) not null," '14.商品名 1
		w_Str = w_Str & "FS50150 text(50) not null," '15.商品名 2
		w_Str = w_Str & "FS50160 text(50) not null," '16.受払単位
		' FS50170 through FS50270 carry no labels here. The builder fixes only their types, which
		' are text, long or single, all not null.
		w_Str = w_Str & "FS50170 text(1) not null,"
		w_Str = w_Str & "FS50180 long not null,"
		w_Str = w_Str & "FS50190 single not null,"
		w_Str = w_Str & "FS50200 long not null,"
		w_Str = w_Str & "FS50210 single not null,"
		w_Str = w_Str & "FS50220 long not null,"
		w_Str = w_Str & "FS50230 text(50) not null,"
		w_Str = w_Str & "FS50240 text(50) not null,"
		w_Str = w_Str & "FS50250 text(50) not null,"
		w_Str = w_Str & "FS50260 text(50) not null,"
		w_Str = w_Str & "FS50270 text(50) not null);"

		' The primary key spans FS50010, FS50040, FS50050 and FS50060. Two rows may share FS50040
		' as long as one of the other three columns differs.
		w_Str = w_Str & "create unique index FS50IX1 on FS50(FS50010,FS50040,FS50050,FS50060) with primary;"
		' These non-unique indexes serve lookups by FS50040 alone, or by FS50070 together with
		' FS50040, without changing what rows are allowed.
		w_Str = w_Str & "create index FS50IX2 on FS50(FS50040);"
		w_Str = w_Str & "create index FS50IX3 on FS50(FS50070,FS50040);"
		
		Return w_Str
	End Function
	
	'********************************************************************************
	'処  理：在庫移動情報マスタトランザクション
	'戻り値：SQL文
	'引数　：なし
	'作成日：2013/04/18
	'        MDB名    ：HK.mdb
	'        ファイル名：FZ60
	'       ファイル名：在庫移動情報マスタトランザクション
	'********************************************************************************
	'FZ60 在庫棚卸しマスタトランザクション
	Private Function fz60SQL() As String
		Dim w_Str As String = Nothing
		
		w_Str = "create table FZ60("
		w_Str = w_Str & "FZ60010 text(10) not null," ' 1.IDコード
		w_Str = w_Str & "FZ60020 text(13) not null," ' 2.在庫コード
		w_Str = w_Str & "FZ60030 text(3) not null," ' 3.在庫部門コード
		w_Str = w_Str & "FZ60040 text(50) not null," ' 4.在庫棚番
		' FZ60050 and FZ60070 are long, so they hold whole numbers only, while FZ60060 is single.
		w_Str = w_Str & "FZ60050 long not null," ' 5.帳簿在庫
		w_Str = w_Str & "FZ60060 single not null," ' 6.単価
		w_Str = w_Str & "FZ60070 long not null,"  ' 7.実在庫
		w_Str = w_Str & "FZ60080 text(50) not null);"  ' 8.ID
		
		' The key pairs FZ60010 with FZ60020, so each FZ60020 code appears once per FZ60010 value.
		w_Str = w_Str & "create unique index FZ60IX1 on FZ60(FZ60010,FZ60020) with primary;"
		
		Return w_Str
	End Function
		
End Module
