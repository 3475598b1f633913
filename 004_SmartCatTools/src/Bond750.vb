' Shows two grids of downloaded notices, tracks which ones the user has read, and refreshes the
' notice files from configured URLs. On load and on refresh, fileTimeCheck asks each URL for its
' Last-Modified header and downloads the JSON only when that time is newer than the one stored in
' the exe config. ShowNoticeGrid then binds each downloaded file, and ReadNotice marks the rows
' listed in a local read-state JSON. Read state lives on the bound BnEntityNoticeList objects, and
' WriteNotice writes it back on a user close and before each refresh, because rebinding replaces
' those objects.
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Web.Script.Serialization
Imports LorvaNex.LogWriterUtility
Imports SmartCatTools.Entity.BoundaryEntity
Imports SmartCatTools.Entity.WorkEntity
Imports SmartCatTools.Forms
Imports SmartCatTools.Utility
Imports DravaLia.Exceptions
Imports System.Threading
Imports DravaLia.Forms


Public Class Bond750

	Inherits FormEx


	''' <summary>
	''' The values are passed around as Integer and select the config key in writeNoticeTimeStamp
	''' and the label in NoticeTypeGetName.
	''' </summary>
	Private Enum NoticeType
		GaldenexHdImportant = 1
		SmartCat = 2
	End Enum


	''' <summary>
	''' Local files that record read notices, one per grid. They are kept in the notice work
	''' directory beside the downloaded notice JSON, which they never overwrite.
	''' </summary>
	Private ReadOnly GaldenexHlReadJsonName As String = "important_read.json"
	Private ReadOnly SmartCatReadJsonName As String = "important_sc_read.json"
	''' <summary>
	''' Set by the two close buttons after they have written YokujituTutiOff themselves, so that
	''' Form_FormClosing does not reset that value to empty.
	''' </summary>
	Private _blnButtonClose As Boolean = False

	' ************************************
	' 外部パラメータ
	' ************************************
	' 0 又は パラメータ無し：ユーザーモード
	' 1 自動更新モード

	Public _sysAuto As String = "0"
	''' <summary>
	''' Full paths built in Form_Load. WriteNotice skips its work while a path is still empty.
	''' </summary>
	Private _galdenexHlJson As String
	Private _smartCatJson As String

	Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load

		'デザイナ上では実施していないコントロールの初期化を行う
		ControlInit()

		'コントロールのデータバインド（デザイナ上では行わない場合のコントロール格納用）
		ControlBaind()

		'Jsonファイルパスの設定
		_galdenexHlJson = Path.Combine(SharedInfo.GetNoticeWorkDirPath(), GaldenexHlReadJsonName)
		' The read-state paths must be set before any ReadNotice or WriteNotice call, which all
		' depend on them.
		_smartCatJson = Path.Combine(SharedInfo.GetNoticeWorkDirPath(), SmartCatReadJsonName)

		'取得処理
		fileTimeCheck()

		'表示
		ShowNoticeGrid()

		'Json読み込み
		ReadNotice(dgvGaldenexHdImp, _galdenexHlJson)
		' Reading runs after ShowNoticeGrid because ReadNotice walks the rows that the new binding
		' just created.
		ReadNotice(dgvSmartCatInfo, _smartCatJson)

		'自動実行フラグが立っている場合、未読がなければ閉じる
		If _sysAuto = "1" Then
			' In auto mode the form closes only when every row in both grids is read. For example,
			' 3 rows with 3 read plus an empty second grid gives 3 = 3 and 0 = 0, so the
			' application exits.
			Dim galdenex As Integer = 0
			Dim galdenexRed As Integer = 0
			Dim sc As Integer = 0
			Dim scRed As Integer = 0

			For i As Integer = 0 To dgvGaldenexHdImp.Rows.Count - 1
				If CType(dgvGaldenexHdImp.Rows(i).DataBoundItem, BnEntityNoticeList).ReadFlag = "1" Then
					galdenexRed += 1
				End If
				galdenex += 1
			Next

			For i As Integer = 0 To dgvSmartCatInfo.Rows.Count - 1
				If CType(dgvSmartCatInfo.Rows(i).DataBoundItem, BnEntityNoticeList).ReadFlag = "1" Then
					scRed += 1
				End If
				sc += 1
			Next

			If galdenex = galdenexRed AndAlso sc = scRed Then
				LogLineInfo("未読なしのため、終了しました。")
				' The FormClosing raised here does not have UserClosing as its reason, so nothing
				' is written back. End then stops the process at once.
				Application.Exit()
				End
			End If
		End If

	End Sub

	Private Sub Bond750_Shown(sender As Object, e As EventArgs) Handles Me.Shown

		' ヘッダー情報の設定
		Me.Text = My.Application.Info.Title
		' The title shows only the Major, Minor and Build parts of the assembly version.
		Me.Text &= " Version：" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & " "
	End Sub

	Private Sub Form_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

		'ユーザーまたは閉じるボタンでの動作
		If e.CloseReason = CloseReason.UserClosing Then

			'ユーザーでの閉じる動作制御
			If Not _blnButtonClose Then
				' A plain close with the window's X clears the suppression value. The buttons
				' write their own value and set _blnButtonClose first, and their Me.Close() still
				' arrives here as UserClosing.
				writeYokujituTuti("")
			End If

			' Read state is saved only on a user close, not when the app exits through
			' Application.Exit.
			WriteNotice(dgvGaldenexHdImp, _galdenexHlJson)
			WriteNotice(dgvSmartCatInfo, _smartCatJson)
		End If

	End Sub

	Private Sub Bond750_MyControlCleared(sender As Object, e As MyControlClearedEventArgs) Handles MyBase.MyControlCleared
		' The handler checks which container was cleared but does nothing for this form.
		If e.TargetContainer.Equals(Me) Then

		End If
	End Sub

	Private Sub dgvInfo_CellPainting(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvGaldenexHdImp.CellPainting, dgvSmartCatInfo.CellPainting
		Dim dgv As DataGridView = CType(sender, DataGridView)

		'ヘッダー以外
		If e.RowIndex >= 0 Then
			'選択状態
			dgv.Rows(e.RowIndex).DefaultCellStyle.SelectionBackColor = e.CellStyle.BackColor
			dgv.Rows(e.RowIndex).DefaultCellStyle.SelectionForeColor = e.CellStyle.ForeColor
			'非選択状態
			If CType(dgv.Rows(e.RowIndex).DataBoundItem, BnEntityNoticeList).ReadFlag = "1" Then
				' Read rows are grey. Rows are only ever turned grey here, never reset, so a row
				' stays grey until the grid is rebound.
				dgv.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightGray
			End If

		End If
	End Sub

	Private Sub dgvInfo_RowPostPaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgvGaldenexHdImp.RowPostPaint, dgvSmartCatInfo.RowPostPaint
		Dim dgv As DataGridView = CType(sender, DataGridView)

		' Only the current row gets the border.
		If e.RowIndex <> dgv.CurrentRow.Index Then Exit Sub

		Dim pen As Pen = New Pen(Color.Black, 2)
		' The border starts after the row header when the header is visible, and otherwise at x =
		' 0.
		Dim startX As Integer = Convert.ToInt32(IIf(dgv.RowHeadersVisible, dgv.RowHeadersWidth, 0))
		Dim startY As Integer = e.RowBounds.Top + 1
		' The right edge is the total width of the visible columns shifted by the horizontal
		' scroll. For example, 600 px of columns scrolled by 100 px puts the edge 500 px past
		' startX.
		Dim endX As Integer = startX + dgv.Columns.GetColumnsWidth(DataGridViewElementStates.Visible) - dgv.HorizontalScrollingOffset

		'行選択の枠を上書き描画する
		e.Graphics.DrawLine(pen, startX, startY, endX, startY)
		' The top, left and right edges of the border are drawn first. The bottom edge follows
		' once startY moves to the last pixel row.
		e.Graphics.DrawLine(pen, startX, startY, startX, startY + e.RowBounds.Height - 1)
		e.Graphics.DrawLine(pen, endX, startY, endX, startY + e.RowBounds.Height - 1)

		startY = e.RowBounds.Top + e.RowBounds.Height - 1
		e.Graphics.DrawLine(pen, startX, startY, endX, startY)
		pen.Dispose()

	End Sub

	Private Sub dgvInfo_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGaldenexHdImp.CellDoubleClick, dgvSmartCatInfo.CellDoubleClick
		' A double-click acts only on the title columns, and a single click only on the link
		' columns (see GridContentClick).
		GridContentClick(sender, e, True)
	End Sub

	Private Sub dgvInfo_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGaldenexHdImp.CellContentClick, dgvSmartCatInfo.CellContentClick
		GridContentClick(sender, e, False)
	End Sub

	Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click

		' Read marks are saved before refreshing, because ShowNoticeGrid rebinds to freshly
		' deserialized objects and would otherwise lose marks made in this session.
		WriteNotice(dgvGaldenexHdImp, _galdenexHlJson)
		WriteNotice(dgvSmartCatInfo, _smartCatJson)

		'取得処理
		fileTimeCheck()

		'表示
		ShowNoticeGrid()

		'Json読み込み
		ReadNotice(dgvGaldenexHdImp, _galdenexHlJson)
		ReadNotice(dgvSmartCatInfo, _smartCatJson)

	End Sub

	Private Sub btnSettings_Click(sender As Object, e As EventArgs) Handles btnSettings.Click
		Dim userMode As Boolean = True

		' 渡すべき値は、現在の自動更新モード状態を取る

		If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
			Using frm As Bond901 = New Bond901()
				frm.SharedInfo = Me.SharedInfo
				frm.ShowDialog()

				If Not frm.IsCheckOk Then
					'OKボタンが押されていない場合は処理終了
					Exit Sub
				End If
			End Using
			userMode = False
		End If

		Try
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

			Using frm As BondC01S = New BondC01S()
				frm.SharedInfo = Me.SharedInfo
				frm.UserMode = userMode
				frm.StartPosition = FormStartPosition.CenterParent
				frm.ShowDialog(Me)
			End Using

		Finally
			' The Finally restores the cursor even if the settings dialog throws.
			Me.Cursor = System.Windows.Forms.Cursors.Default
		End Try
	End Sub


	Private Sub btnReadAll_Click(sender As Object, e As EventArgs) Handles btnReadAll.Click

		' Marks every bound row as read and repaints. The flags reach disk only when WriteNotice
		' runs on close or refresh.
		SetNotice(dgvGaldenexHdImp, "1")
		SetNotice(dgvSmartCatInfo, "1")

	End Sub

	Private Sub btnAtoHyoji_Click(sender As Object, e As EventArgs) Handles btnAtoHyoji.Click
		writeYokujituTuti("")
		_blnButtonClose = True
		Me.Close()
	End Sub

	Private Sub btnYokujituTutiOff_Click(sender As Object, e As EventArgs) Handles btnYokujituTutiOff.Click
		' Stores today's date as yyyyMMdd. The other close paths store an empty string.
		writeYokujituTuti(Now.ToString("yyyyMMdd"))
		_blnButtonClose = True
		Me.Close()
	End Sub

	Private Sub ControlInit()

		' MyControlClear raises MyControlCleared, which Bond750_MyControlCleared receives.
		MyControlClear(Me)

		'タイトル列の折り返し表示
		dgvGaldenexHdImp.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
		' With wrapping on and AllCells auto-sizing, rows grow in height to show long titles in
		' full.
		dgvGaldenexHdImp.Columns("colYhdShowTitle").DefaultCellStyle.WrapMode = DataGridViewTriState.True
		dgvSmartCatInfo.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
		dgvSmartCatInfo.Columns("colScShowTitle").DefaultCellStyle.WrapMode = DataGridViewTriState.True

	End Sub

	Private Sub ControlBaind()

	End Sub

	''' <summary>
	''' The three config writers share one pattern: open the exe config, set one appSettings value,
	''' then save. Errors are logged and shown as a warning instead of being thrown, so callers
	''' carry on.
	''' </summary>
	Private Sub writeYokujituTuti(yokujituTutiOff As String)
		LogLineInfo("▼アプリケーション設定ファイルの更新")
		Try

			'構成ファイルを開く
			Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)

			LogLineInfo("翌日まで表示しない：" & yokujituTutiOff)

			'キーを探し、存在すれば値を変更する
			config.AppSettings.Settings("YokujituTutiOff").Value = yokujituTutiOff

			'設定を保存する
			config.Save()

		Catch ex As IOException
			LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
			MessageBoxExBase.ShowWarning("設定ファイルの書き込みでエラーが発生しました。：" & vbCrLf & ex.Message)
		Catch ex As Exception
			LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
			MessageBoxExBase.ShowWarning("設定ファイルの書き込みでエラーが発生しました。：" & vbCrLf & ex.Message)
		End Try
		LogLineInfo("▲アプリケーション設定ファイルの更新")
	End Sub

	Private Sub writeNoticeTimeStamp(type As Integer, fileTimeStamp As String)
		LogLineInfo("▼アプリケーション設定ファイルの更新")
		Try

			'構成ファイルを開く
			Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)

			LogLineInfo(NoticeTypeGetName(type) & "ファイルのタイムスタンプ：" & fileTimeStamp)

			'キーを探し、存在すれば値を変更する
			If type = NoticeType.GaldenexHdImportant Then
				' For a type other than the two enum values, no key changes but the config is
				' still saved.
				config.AppSettings.Settings("GaldenexHdFileLastWriteTime").Value = fileTimeStamp
			ElseIf type = NoticeType.SmartCat Then
				config.AppSettings.Settings("SmartCatFileLastWriteTime").Value = fileTimeStamp
			End If

			'設定を保存する
			config.Save()

		Catch ex As IOException
			LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
			MessageBoxExBase.ShowWarning("設定ファイルの書き込みでエラーが発生しました。：" & vbCrLf & ex.Message)
		Catch ex As Exception
			LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
			MessageBoxExBase.ShowWarning("設定ファイルの書き込みでエラーが発生しました。：" & vbCrLf & ex.Message)
		End Try
		LogLineInfo("▲アプリケーション設定ファイルの更新")
	End Sub

	Private Sub writeLastCheckTime(lastCheck As String)
		LogLineInfo("▼アプリケーション設定ファイルの更新")
		Try

			'構成ファイルを開く
			Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)

			LogLineInfo("最終チェック日時：" & lastCheck)

			'キーを探し、存在すれば値を変更する
			config.AppSettings.Settings("LastCheckTime").Value = lastCheck

			'設定を保存する
			config.Save()

		Catch ex As IOException
			LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
			MessageBoxExBase.ShowWarning("設定ファイルの書き込みでエラーが発生しました。：" & vbCrLf & ex.Message)
		Catch ex As Exception
			LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
			MessageBoxExBase.ShowWarning("設定ファイルの書き込みでエラーが発生しました。：" & vbCrLf & ex.Message)
		End Try
		LogLineInfo("▲アプリケーション設定ファイルの更新")
	End Sub

	Private Sub ShowNoticeGrid()

		'IMPORTANT
		If SharedInfo.GaldenexHdNoticeURL IsNot Nothing Then
			' The file name comes from the notice URL settings, and the downloaded file is read
			' from the notice work directory.
			ReadNoticeToGrid(bdsGaldenexHdImp, SharedInfo.GaldenexHdNoticeURL.FileName)
		End If

		'SMARTCAT
		If SharedInfo.SmartCatNoticeURL IsNot Nothing Then
			ReadNoticeToGrid(bdsSmartCatInfo, SharedInfo.SmartCatNoticeURL.FileName)
		End If

	End Sub

	Private Sub ReadNoticeToGrid(bind As BindingSourceEx, jsonFileName As String)

		Dim tempList As List(Of BnEntityNoticeList)
		'構成ファイル
		Dim NoticeConfigFilePath As String = String.Empty


		'Notice
		NoticeConfigFilePath = Path.Combine(SharedInfo.GetNoticeWorkDirPath(), jsonFileName)

		' When the file is missing, the grid is unbound and empty. ReadNotice and WriteNotice then
		' find no rows.
		If File.Exists(NoticeConfigFilePath) Then

			'Jsonの取得
			Using sr As New StreamReader(NoticeConfigFilePath)
				' JSONを読み込み
				Dim getStr As String = sr.ReadToEnd()

				'Notice
				Dim serializer As JavaScriptSerializer = New JavaScriptSerializer()
				' The JSON must be an array of BnEntityNoticeList objects. Any parse failure
				' propagates to the caller.
				tempList = serializer.Deserialize(Of List(Of BnEntityNoticeList))(getStr)

			End Using

			'型変換
			bind.DataSource = (From row As BnEntityNoticeList In tempList Select row).ToList

		Else

			'存在しない場合は　Null
			bind.DataSource = Nothing

		End If

	End Sub

	Private Sub GridContentClick(sender As Object, e As DataGridViewCellEventArgs, dblClick As Boolean)
		Dim dgv As DataGridView = CType(sender, DataGridView)
		Dim intNext As Boolean = False

		' The guard rejects clicks on headers (index -1) and clicks when no row is selected. The
		' action then applies to the first selected row, not necessarily the clicked row.
		If dgv.RowCount <> 0 AndAlso dgv.SelectedRows.Count >= 1 AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then

			Dim Column As String = dgv.Columns(e.ColumnIndex).Name.ToUpper

			'ダブルクリック
			If dblClick Then
				' Column names are compared in upper case, so their case does not matter.
				If Column = "colYhdShowTitle".ToUpper OrElse Column = "colScShowTitle".ToUpper Then
					' intNext is a Boolean gate for the action below, despite its name.
					intNext = True
				End If
			End If

			'単押し
			If Not dblClick Then
				If Column = "colYhdLink".ToUpper OrElse Column = "colScLink".ToUpper Then
					intNext = True
				End If
			End If


			If intNext Then
				' The row is marked read before its link opens. It turns grey once CellPainting
				' runs again.
				Dim selectedData As BnEntityNoticeList = CType(dgv.SelectedRows(0).DataBoundItem, BnEntityNoticeList)

				'既読
				selectedData.ReadFlag = "1"

				'リンクがある場合は、ブラウザを起動し終了　リンクがない場合は、ダイアログの呼出
				If selectedData.Link_url <> "" Then

					Dim linkUri As Uri = Nothing
					' Only absolute http or https links reach Process.Start; anything else is
					' logged and skipped. On Unix the link goes to xdg-open.
					If TryGetWebLink(selectedData.Link_url, linkUri) Then
						If Environment.OSVersion.Platform = PlatformID.Unix Then
							Process.Start("xdg-open", linkUri.AbsoluteUri)
						Else
							Process.Start(linkUri.AbsoluteUri)
						End If
					Else
						LogLineWarn("お知らせのリンクを開けませんでした。：" & selectedData.Link_url)
					End If

				Else

					' Notices without a link show their ShowTitle text in a modal dialog.
					Using frm As Bond750S01 = New Bond750S01()
						frm.StartPosition = FormStartPosition.CenterParent
						frm.Naiyo = selectedData.ShowTitle
						frm.ShowDialog(Me)
					End Using

				End If

			End If
		End If
	End Sub

	Private Sub fileTimeCheck()

		Try

			Dim TargetDownloadFlg As Boolean = True
			Dim TimeStamp As String

			Dim dtTime As DateTime = Now
			' The check time is captured before the downloads start, so it records when checking
			' began.
			TimeStamp = dtTime.ToString("yyyy/MM/dd HH:mm:ss")

			'Setting　Urlチェック
			'Importantの格納
			If Not jsonDownload(NoticeType.GaldenexHdImportant, SharedInfo.GaldenexHdNoticeURL, SharedInfo.AppSettings.GaldenexHdFileLastWriteTime) Then TargetDownloadFlg = False
			' The second notice is checked even when the first had no URL. An exception from
			' either one skips the rest and ends up in this method's Catch.
			If Not jsonDownload(NoticeType.SmartCat, SharedInfo.SmartCatNoticeURL, SharedInfo.AppSettings.SmartCatFileLastWriteTime) Then TargetDownloadFlg = False

			If TargetDownloadFlg Then
				' The last-check time is saved only when both URLs were configured and neither
				' request threw.
				writeLastCheckTime(TimeStamp)
			End If

		Catch ex As Exception
			LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
			MessageBoxExBase.ShowWarning("お知らせファイルを受信できませんでした。インターネットの接続を確認し、再実行してください。解消しない場合は、サポートにお問い合わせください。")
		End Try

	End Sub

	''' <summary>
	''' Returns False only when the URL is missing. Network and header failures propagate as
	''' exceptions. LastWriteTime is updated through ByRef whenever a newer file is found.
	''' </summary>
	Private Function jsonDownload(type As Integer, ByRef NoticeURL As WkEntityNoticeURL, ByRef LastWriteTime As String) As Boolean

		Try

			Dim dtLastWriteTime As DateTime
			Dim TargetDownloadFlg As Boolean = False
			Dim Name As String

			Name = NoticeTypeGetName(type)

			' A Nothing entity or a blank URL is logged and skipped without any request.
			If NoticeURL Is Nothing OrElse NoticeURL.URL.Trim().Length = 0 Then
				LogLineError(Name & " URLが設定されていません。")
				Return False
			End If

			LogLineInfo(Name & " の受信を開始しました。")

			'JSONの作成時間をチェック
			GetImportantFileCreateDate(NoticeURL, dtLastWriteTime)
			LogLineInfo("ファイル作成日時：" & dtLastWriteTime.ToString("yyyy/MM/dd HH:mm:ss"))

			' ファイル作成日よる判定処理
			If IsNothing(LastWriteTime) OrElse LastWriteTime < dtLastWriteTime.ToString("yyyy/MM/dd HH:mm:ss") Then
				LastWriteTime = dtLastWriteTime.ToString("yyyy/MM/dd HH:mm:ss")
				TargetDownloadFlg = True
			End If


			If TargetDownloadFlg Then
				LogLineDebug("▼ダウンロード処理を開始しました。")
				DownloadJSON(NoticeURL)
				' The new timestamp is saved only after DownloadJSON returns without throwing.
				writeNoticeTimeStamp(type, LastWriteTime)
				LogLineDebug("▲ダウンロード処理を終了しました。")
			End If

			LogLineInfo(Name & " の受信を終了しました。")

		Catch ex As Exception

			Throw

		End Try

		Return True

	End Function

	Private Sub GetImportantFileCreateDate(ByRef NoticeURLEntity As WkEntityNoticeURL, ByRef datCreateDate As DateTime)

		Dim response As HttpWebResponse = Nothing

		'webrequest timeout retrycount
		Dim retry As Integer = 5

		' There are up to 5 attempts. Only timeouts are retried, each after a 5 s sleep, so sleeps
		' add at most 4 × 5 = 20 s beyond the request timeouts. Any other failure, or a timeout on
		' attempt 5, is rethrown.
		For i = 1 To retry
			'webrequest timeout retryflag
			Dim retryflg As Boolean

			Try

				' The flag is reset on every attempt, so only the latest failure decides whether
				' to retry.
				retryflg = False

				Try
					Dim strUrl As String = NoticeURLEntity.URL
					Dim httpRequest As HttpWebRequest = DirectCast(WebRequest.Create(strUrl), HttpWebRequest)
					'proxy
					Select Case SharedInfo.ProxySetting.ProxyAuthType
						Case WebDownloadUtility.ProxyAuthTypes.NoProxy
							'Proxy:なし
							httpRequest.Proxy = Nothing
						Case WebDownloadUtility.ProxyAuthTypes.DefaultProxy
							'Proxy:指定PCを既定のProxyにしているPC
							httpRequest.Proxy.Credentials = CredentialCache.DefaultCredentials
						Case WebDownloadUtility.ProxyAuthTypes.ProxyUser
							'Proxy:ユーザー認証
							If Not String.IsNullOrWhiteSpace(SharedInfo.ProxySetting.ProxyUser) Then
								httpRequest.Proxy.Credentials = New System.Net.NetworkCredential(SharedInfo.ProxySetting.ProxyUser, SharedInfo.ProxySetting.ProxyPassword)
							End If
					End Select

					'WEBリクエストのタイムアウト時間
					httpRequest.Timeout = SharedInfo.AppSettings.WebRequestTimeOut

					'Basic認証
					If Not String.IsNullOrWhiteSpace(NoticeURLEntity.BasicUser) Then
						' Basic credentials are attached only when a Basic user is set, and they
						' are bound to this exact URL.
						Dim vc As New CredentialCache
						vc.Add(New Uri(strUrl), "Basic",
							   New System.Net.NetworkCredential(NoticeURLEntity.BasicUser, NoticeURLEntity.BasicPassWord))
						httpRequest.Credentials = vc
					End If

					response = DirectCast(httpRequest.GetResponse(), HttpWebResponse)

					'取得したファイル作成日時を返す
					If Not String.IsNullOrWhiteSpace(response.Headers(HttpResponseHeader.LastModified)) Then
						datCreateDate = response.LastModified
					Else
						'取得できない場合にエラー
						Console.WriteLine("ヘッダ情報の作成日を取得できません。")
						LogLineWarn("お知らせファイルの受信に失敗しました。" & vbCrLf & "ヘッダ情報の作成日を取得できません。")
						Throw New BaseException("お知らせファイルの受信に失敗しました。", True)
					End If

				Catch ex As WebException

					Select Case ex.Status
						' Receive and keep-alive failures are retried only when the underlying
						' socket error is TimedOut. A Timeout status is always retried.
						Case WebExceptionStatus.ReceiveFailure, WebExceptionStatus.KeepAliveFailure

							If Not ex.InnerException Is Nothing _
								AndAlso TypeOf ex.InnerException.InnerException Is SocketException _
								AndAlso CType(ex.InnerException.InnerException, SocketException).SocketErrorCode = SocketError.TimedOut Then
								retryflg = True
							End If
						Case WebExceptionStatus.Timeout
							retryflg = True
					End Select

					LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
					LogLineWarn("お知らせファイルの受信に失敗しました。")
					' The original WebException is logged here and replaced. The outer Catch reads
					' retryflg, not the exception type.
					Throw New BaseException("お知らせファイルを受信できませんでした。", True)

				Catch ex As Exception
					LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
					LogLineWarn("お知らせファイルの受信に失敗しました。")
					Throw New BaseException("お知らせファイルを受信できませんでした。", True)

				Finally
					If Not response Is Nothing Then
						' The response is closed on every attempt, whether it succeeded or failed.
						response.Close()
					End If

				End Try

			Catch ex As Exception

				If Not i = retry Then

					If retryflg Then
						LogLineWarn("お知らせファイル作成日時を取得する リトライ：" & i.ToString & "回目")
						Thread.Sleep(5000)
						Continue For
					End If

				End If

				Throw

			End Try

			' Reached only on success, and ends the retry loop.
			Exit For
		Next

	End Sub


	Private Sub DownloadJSON(ByRef NoticeURLEntity As WkEntityNoticeURL)

		' The settings go into shared WebDownloadUtility members before DownloadFg runs. The file
		' lands in the notice work directory under the same name ShowNoticeGrid reads.
		WebDownloadUtility.DLURL = NoticeURLEntity.UrlDir & "/"
		WebDownloadUtility.DLFileName = NoticeURLEntity.FileName
		WebDownloadUtility.DLFileSavePath = SharedInfo.GetNoticeWorkDirPath()
		WebDownloadUtility.Message = "Download IMPORTANT"
		WebDownloadUtility.ProxyAuthType = SharedInfo.ProxySetting.ProxyAuthType
		WebDownloadUtility.ProxyUser = SharedInfo.ProxySetting.ProxyUser
		WebDownloadUtility.ProxyPassword = SharedInfo.ProxySetting.ProxyPassword

		WebDownloadUtility.BasicUser = NoticeURLEntity.BasicUser
		WebDownloadUtility.BasicPassword = NoticeURLEntity.BasicPassWord

		'webrequest timeout retrycount
		Dim retry As Integer = 5

		' Uses the same retry rule as GetImportantFileCreateDate: 5 attempts, with timeouts
		' retried after a 5 s sleep.
		For i = 1 To retry
			'webrequest timeout retryflag
			Dim retryflg As Boolean

			Try

				retryflg = False

				Try
					WebDownloadUtility.DownloadFg()

				Catch ex As WebException

					Select Case ex.Status
						Case WebExceptionStatus.ReceiveFailure, WebExceptionStatus.KeepAliveFailure
							If Not ex.InnerException Is Nothing _
								AndAlso TypeOf ex.InnerException.InnerException Is SocketException _
								AndAlso CType(ex.InnerException.InnerException, SocketException).SocketErrorCode = SocketError.TimedOut Then
								retryflg = True
							End If
						Case WebExceptionStatus.Timeout
							retryflg = True
					End Select

					' The original exception is rethrown here, so callers see the WebUtility error
					' rather than a wrapped one.
					Throw

				Catch ex As Exception
					Throw

				End Try

			Catch ex As Exception

				If Not i = retry Then

					If retryflg Then
						LogLineWarn("JSONファイルのダウンロード リトライ：" & i.ToString & "回目")
						Thread.Sleep(5000)
						Continue For
					End If

				End If

				Throw

			End Try

			Exit For
		Next

	End Sub

	''' <summary>
	''' The record stored in the read-state JSON. Date is bracketed because it is a VB keyword.
	''' </summary>
	Public Class NoticeObject
		Public Property [Date] As String
		Public Property Title As String
		Public Property Link_Url As String
	End Class

	Private Sub ReadNotice(dgv As DataGridViewEx, jsonFile As String)
		Dim noticeJsonFile As String = jsonFile

		' With no read-state file, rows keep whatever ReadFlag they were bound with.
		If File.Exists(noticeJsonFile) Then
			' JSONファイルを読み込む
			Dim noticeJson As String = File.ReadAllText(noticeJsonFile)

			' シリアライズする
			Dim jss As New JavaScriptSerializer()
			Dim displayData As List(Of NoticeObject) = jss.Deserialize(Of List(Of NoticeObject))(noticeJson)

			'読み込み専用項目の変更
			For i As Integer = 0 To dgv.Rows.Count - 1
				Dim rowdate As BnEntityNoticeList = CType(dgv.Rows(i).DataBoundItem, BnEntityNoticeList)
				' A row counts as read when an entry matches both its Title and its Link_url. Date
				' is stored but not compared, so a reissued notice with the same title and link
				' stays read.
				If displayData.Where(Function(x) x.Title = rowdate.Title And x.Link_Url = rowdate.Link_url).Count <> 0 Then
					rowdate.ReadFlag = "1"
				End If
			Next
		End If

	End Sub

	Private Sub WriteNotice(dgv As DataGridViewEx, jsonFile As String)

		If String.IsNullOrEmpty(jsonFile) Then
			Exit Sub
		End If

		Dim writeData As List(Of NoticeObject) = New List(Of NoticeObject)()

		'既読のもの取得
		For i As Integer = 0 To dgv.Rows.Count - 1

			Dim dbi As BnEntityNoticeList = CType(dgv.Rows(i).DataBoundItem, BnEntityNoticeList)

			' Any flag other than "0" is saved as read, while CellPainting and the auto-close
			' count look for "1".
			If dbi.ReadFlag <> "0" Then
				writeData.Add(New NoticeObject() With {.Date = dbi.Date, .Title = dbi.Title, .Link_Url = dbi.Link_url})
			End If

		Next

		' シリアライズする
		Dim jss As New JavaScriptSerializer()
		Dim json As String = jss.Serialize(writeData)

		' 保存処理
		Dim savePath As String = jsonFile

		' 既に存在している場合は、上書き、存在しない場合は、新規作成
		If Not Directory.Exists(Path.GetDirectoryName(savePath)) Then
			' The directory is created when missing, so the first save works on a new machine.
			Directory.CreateDirectory(Path.GetDirectoryName(savePath))
		End If

		' File.CreateText replaces an existing file, so the file always holds the full current
		' read list for that grid.
		Using sw As StreamWriter = File.CreateText(savePath)

			' ファイルに書き込む
			sw.Write(json)

		End Using

	End Sub

	Private Sub SetNotice(dgv As DataGridViewEx, flg As String)

		For i As Integer = 0 To dgv.Rows.Count - 1
			Dim dbi As BnEntityNoticeList = CType(dgv.Rows(i).DataBoundItem, BnEntityNoticeList)
			dbi.ReadFlag = flg
		Next
		' Refresh repaints the grid so the new flags show through CellPainting at once.
		dgv.Refresh()

	End Sub

	Private Function TryGetWebLink(linkUrl As String, ByRef linkUri As Uri) As Boolean
		linkUri = Nothing
		' Relative or malformed links fail here, before the scheme is checked.
		If Not Uri.TryCreate(linkUrl, UriKind.Absolute, linkUri) Then
			Return False
		End If
		Return linkUri.Scheme = Uri.UriSchemeHttp OrElse linkUri.Scheme = Uri.UriSchemeHttps
	End Function

	''' <summary>
	''' Supplies the notice label used in log lines. An unknown type gives an empty string.
	''' </summary>
	Private Function NoticeTypeGetName(type As Integer) As String
		Select Case type
			Case NoticeType.GaldenexHdImportant
				Return "ヤマト運輸からの重要なお知らせ"
			Case NoticeType.SmartCat
				Return "スマートCatからのお知らせ"
			Case Else
				Return ""
		End Select
	End Function

End Class
