' Static helpers for Windows Forms screens. They filter KeyPress input for Enter/Tab and for a
' byte-length limit, decide whether an automatic input check should run for a control, and read or
' toggle a suspend-check flag held by the owning FormExBase. They also walk control trees, show
' file and folder dialogs, and copy Enabled or Visible onto linked controls. The dialog helpers
' are layered: a typed wrapper creates and disposes a dialog, an Init routine sets title and
' filter, and a path overload splits a full path into folder and file. The directory/file overload
' then applies any non-empty initial values, and the base overload shows the dialog and returns
' the chosen path or an empty string. MaxLengthSJisKeyPress calls IsKeyPressSystemKey first, so
' editing and navigation keys are never blocked by the length limit.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports DravaLia.Errors
Imports DravaLia.Forms
Imports RunErrorCheckEnum = DravaLia.EnumType.ControlErrorCheckMode

Namespace Utility
    ''' <summary>
    ''' コントロール操作の共有クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class SharedControl
        ''' <summary>
        ''' エンター、タブキー押下の判定
        ''' </summary>
        ''' <param name="e">キープレスイベント用引数</param>
        ''' <returns>エンター、タブキーの場合はTrue</returns>
        ''' <remarks>Shift同時押しＯＫ Alt、Ctrl同時押し判定</remarks>
        Public Shared Function IsKeyPressEnterOrTabKey(ByVal e As KeyPressEventArgs) As Boolean
            ' Any character other than carriage return (Enter) or tab is rejected before the
            ' modifier keys are looked at.
            If e.KeyChar <> ControlChars.Cr AndAlso e.KeyChar <> ControlChars.Tab Then Return False
            ' Modifier state is read from the live keyboard, because e carries only the character.
            ' Enter or Tab counts with no modifier or with Shift alone (e.g. Shift+Tab), and any
            ' combination that includes Alt or Ctrl returns False.
            With My.Computer.Keyboard
                If .AltKeyDown = False AndAlso .CtrlKeyDown = False AndAlso .ShiftKeyDown = False Then
                    Return True
                ElseIf .AltKeyDown = False AndAlso .CtrlKeyDown = False AndAlso .ShiftKeyDown = True Then
                    Return True
                Else
                    Return False
                End If
            End With
        End Function

        ''' <summary>
        ''' 文字列の最大桁数のキープレスとタブ文字の制限
        ''' </summary>
        ''' <param name="value">入力文字列</param>
        ''' <param name="maxlen">最大桁数</param>
        ''' <param name="e">キープレスイベント用引数</param>
        ''' <param name="isLimit">制限の有無</param>
        ''' <returns>最大レングスを超える場合はTrue</returns>
        ''' <remarks></remarks>
        Public Shared Function MaxLengthSJisKeyPress(ByVal value As String, _
                                                     ByVal maxlen As Integer, _
                                                     ByVal selectlen As String, _
                                                     ByVal e As KeyPressEventArgs, _
                                                     ByVal isLimit As Boolean) As Boolean
            ' When limiting is off, every key is accepted and e is left untouched.
            If isLimit = False Then Return False
            ' Backspace, Enter, Tab, Alt combinations and the listed Ctrl shortcuts skip the
            ' limit, so deleting, moving focus and clipboard or undo keys keep working even when
            ' the text is at full length.
            If IsKeyPressSystemKey(e) = True Then Return False

            ' The projected size is the current text plus the typed character minus the selection
            ' it would replace, each measured by SharedString.GetByteCountUni. For example, with
            ' maxlen 10, a current count of 10, a character counting 1 and a selection counting 2,
            ' 10+1-2=9 is accepted. With no selection the same key gives 11 and is rejected.
            If SharedString.GetByteCountUni(value) + SharedString.GetByteCountUni(e.KeyChar) - SharedString.GetByteCountUni(selectlen) > maxlen Then
                ' Setting Handled swallows the character so the control never receives it; the
                ' True result tells the caller the key was refused.
                e.Handled = True
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' システムキーの判定
        ''' </summary>
        ''' <param name="e">キープレスイベント用引数</param>
        ''' <returns>システムキーの場合はTrue</returns>
        ''' <remarks></remarks>
        Public Shared Function IsKeyPressSystemKey(ByVal e As KeyPressEventArgs) As Boolean
            ' Returns True for keys that edit or navigate rather than insert text. Unlike
            ' IsKeyPressEnterOrTabKey, Enter and Tab count here whatever modifiers are held.
            If e.KeyChar = ControlChars.Back Then Return True
            If e.KeyChar = ControlChars.Cr Then Return True
            If e.KeyChar = ControlChars.Tab Then Return True
            ' Any character typed while Alt is held is treated as a system key, judged from the
            ' live keyboard state.
            If My.Computer.Keyboard.AltKeyDown = True Then Return True

            ' Ctrl+letter combinations arrive as control characters. Only these five codes are
            ' treated as shortcuts, so other Ctrl combinations fall through as ordinary input.
            If Asc(e.KeyChar) = 1 Then Return True 'Ctrl-A
            If Asc(e.KeyChar) = 26 Then Return True 'Ctrl-Z
            If Asc(e.KeyChar) = 24 Then Return True 'Ctrl-X
            If Asc(e.KeyChar) = 3 Then Return True 'Ctrl-C
            If Asc(e.KeyChar) = 22 Then Return True 'Ctrl-V

            Return False
        End Function

        ''' <summary>
        ''' コントロールのバリデート判定
        ''' </summary>
        ''' <param name="control">対象コントロール</param>
        ''' <param name="errorSetting">エラー設定クラス</param>
        ''' <returns>判定</returns>
        ''' <remarks></remarks>
        Public Shared Function IsNeedControlAutoCheck(ByVal control As Control, ByVal errorSetting As InputErrorSetting) As Boolean
            ' Calls the three-argument overload with isReadOnly False, so the
            ' IsErrorCheckForReadOnly setting never affects this result.
            Return IsNeedControlAutoCheck(control, errorSetting, False)
        End Function

        ''' <summary>
        ''' コントロールのバリデート判定
        ''' </summary>
        ''' <param name="control">対象コントロール</param>
        ''' <param name="errorSetting">エラー設定クラス</param>
        ''' <param name="isReadOnly">Readonlyプロパティを参照するときTrue</param>
        ''' <returns>判定</returns>
        ''' <remarks></remarks>
        Public Shared Function IsNeedControlAutoCheck(ByVal control As Control, ByVal errorSetting As InputErrorSetting, ByVal isReadOnly As Boolean) As Boolean
            ' Conditions are tested in order and any one can veto. A stopped RunErrorCheck mode
            ' turns off all checks. A hidden control, a disabled control, or one the caller
            ' reports as read-only is checked only if the matching errorSetting flag allows it.
            ' True is returned only when no veto applies.
            If errorSetting.RunErrorCheck = RunErrorCheckEnum.Stop Then Return False
            If control.Visible = False AndAlso errorSetting.IsErrorCheckForHide = False Then Return False
            If control.Enabled = False AndAlso errorSetting.IsErrorCheckForDisabled = False Then Return False
            If isReadOnly = True AndAlso errorSetting.IsErrorCheckForReadOnly = False Then Return False
            Return True
        End Function

        ''' <summary>
        ''' 自動値チェック抑止フラグの参照
        ''' </summary>
        ''' <param name="ctrl">ベースコントロール</param>
        ''' <returns>フラグ</returns>
        ''' <remarks></remarks>
        Public Shared Function GetSuspendCheckValidate(ByVal ctrl As Control) As Boolean
            ' FindForm walks up the parent chain to the containing Form. A control not yet placed
            ' on a form, or on a form that is not a FormExBase, reports False, meaning checks are
            ' not suspended.
            If ctrl.FindForm Is Nothing Then Return False
            If TypeOf ctrl.FindForm Is FormExBase = False Then Return False
            Return CType(ctrl.FindForm, FormExBase).SuspendCheckValidate
        End Function

        ''' <summary>
        ''' 自動値チェック抑止フラグの切替
        ''' </summary>
        ''' <param name="ctrl">ベースコントロール</param>
        ''' <param name="value">フラグ</param>
        ''' <remarks></remarks>
        Public Shared Sub SetSuspendCheckValidate(ByVal ctrl As Control, ByVal value As Boolean)
            ' The flag is stored on the owning FormExBase instance, so every control on that form
            ' reads and writes the same value. The call is silently ignored when there is no such
            ' form.
            If ctrl.FindForm Is Nothing Then Return
            If TypeOf ctrl.FindForm Is FormExBase = False Then Return
            CType(ctrl.FindForm, FormExBase).SuspendCheckValidate = value
        End Sub

        ''' <summary>
        ''' コントロールコレクションをTabOrder順に取得
        ''' </summary>
        ''' <param name="grp">コントロールコレクションを所有する親コントロール</param>
        ''' <returns>ソート済のコントール(インスタンス)コレクション</returns>
        ''' <remarks>階層を考慮し各レベル毎に０詰する</remarks>
        Public Shared Function GetTabOrderControls(ByVal grp As Control) As SortedDictionary(Of String, Control)
            ' Keys are strings built from zero-padded tab indices, so the SortedDictionary's key
            ' order follows nested tab order; callers should iterate the values in key order.
            Dim collectionSource As New SortedDictionary(Of String, Control)
            GetTabOrderControls(grp, collectionSource, "")
            Return collectionSource
        End Function

        ''' <summary>
        ''' コントロールコレクションをTabOrder順に取得
        ''' </summary>
        ''' <param name="grp">コントロールコレクションを所有する親コントロール</param>
        ''' <param name="result">結果</param>
        ''' <param name="parentID">親コントロールを識別するためＩＤ</param>
        ''' <remarks>コントロールコレクションを所有していればサブルーチン再帰呼出し実行</remarks>
        Private Shared Sub GetTabOrderControls(ByVal grp As Control, ByVal result As SortedDictionary(Of String, Control), ByVal parentID As String)
            Dim key As String
            For Each ctrl As Control In grp.Controls
                ' Each level appends four digits to its parent's key. For example, a panel with
                ' TabIndex 2 gets "0002" and a text box inside it with TabIndex 1 gets "00020001".
                ' That key sorts after the panel and before a sibling panel with TabIndex 3
                ' ("0003").
                key = parentID & ctrl.TabIndex.ToString.PadLeft(4, "0"c)
                If ctrl.Controls.Count > 0 Then
                    ' Children are added before the container itself. This is harmless because the
                    ' dictionary orders by key, and the container's key is a prefix of its
                    ' children's keys, so the container still sorts first.
                    GetTabOrderControls(ctrl, result, key)
                End If
                ' Siblings with the same TabIndex produce the same key, so the later one gets its
                ' Name appended (e.g. "0005" and "0005txtCode"). Both entries are kept and the
                ' first one sorts ahead.
                If result.ContainsKey(key) = True Then
                    result.Add(key & ctrl.Name, ctrl)
                Else
                    result.Add(key, ctrl)
                End If
            Next
        End Sub

        ''' <summary>
        ''' 子孫コントロールリストを取得
        ''' </summary>
        ''' <param name="grp">コントロールコレクションを所有する親コントロール</param>
        ''' <returns>リスト</returns>
        ''' <remarks></remarks>
        Public Shared Function GetChildControls(ByVal grp As Control) As List(Of Control)
            ' Returns every descendant, not only direct children, in depth-first pre-order: each
            ' control is followed by its own descendants before its next sibling. grp itself is
            ' not included.
            Dim collectionSource As New List(Of Control)
            GetChildControls(grp, collectionSource)
            Return collectionSource
        End Function

        ''' <summary>
        ''' 子孫コントロールリストを取得
        ''' </summary>
        ''' <param name="grp">コントロールコレクションを所有する親コントロール</param>
        ''' <param name="result">結果</param>
        ''' <remarks>子孫コントロールの再帰呼出し</remarks>
        Private Shared Sub GetChildControls(ByVal grp As Control, ByRef result As List(Of Control))
            ' All recursive calls append to the one list created by the public overload.
            For Each ctrl As Control In grp.Controls
                result.Add(ctrl)
                If ctrl.Controls.Count > 0 Then
                    GetChildControls(ctrl, result)
                End If
            Next
        End Sub

        ''' <summary>
        ''' OpenFileDialogの表示(コモンまとめ)
        ''' </summary>
        ''' <param name="dlg">OpenFileDialogインスタンス</param>
        ''' <returns>フルパスファイル名</returns>
        ''' <remarks>ファイル名指定後 OKが押された場合にフルパスファイル名</remarks>
        Public Shared Function ShowOpenFileDialog(ByVal dlg As OpenFileDialog) As String
            ' Returns an empty string when the user cancels or closes the dialog, so callers test
            ' for "" rather than a DialogResult. The dialog is not disposed here; whoever created
            ' it is responsible for that.
            If dlg.ShowDialog() <> DialogResult.OK Then Return ""
            Return dlg.FileName
        End Function

        ''' <summary>
        ''' OpenFileDialogの表示（初期値をセットする）
        ''' </summary>
        ''' <param name="dlg">OpenFileDialogインスタンス</param>
        ''' <param name="initialDirectory">初期フォルダ指定</param>
        ''' <param name="initialFile">初期ファイル指定</param>
        ''' <returns>フルパスファイル名</returns>
        ''' <remarks>初期が未指定の時は既存値等が使用される</remarks>
        Public Shared Function ShowOpenFileDialog(ByVal dlg As OpenFileDialog, ByVal initialDirectory As String, ByVal initialFile As String) As String
            ' Null or empty arguments leave the dialog's current InitialDirectory and FileName as
            ' they are, so values preset by the caller are kept.
            If String.IsNullOrEmpty(initialDirectory) = False Then dlg.InitialDirectory = initialDirectory
            If String.IsNullOrEmpty(initialFile) = False Then dlg.FileName = initialFile
            Return ShowOpenFileDialog(dlg)
        End Function

        ''' <summary>
        ''' OpenFileDialogの表示(フルパス指定)
        ''' </summary>
        ''' <param name="dlg">OpenFileDialogインスタンス</param>
        ''' <param name="initialPath">初期ファイ指定</param>
        ''' <returns>フルパスファイル名</returns>
        ''' <remarks>格納ディレクトリ名とファイル名に分けてセット</remarks>
        Public Shared Function ShowOpenFileDialog(ByVal dlg As OpenFileDialog, ByVal initialPath As String) As String
            ' The defaults stay empty when no path is given, which the next overload treats as
            ' "keep the current values".
            Dim initialDirectory As String = ""
            Dim initialFile As String = ""
            If String.IsNullOrEmpty(initialPath) = False Then
                ' Splitting the path lets the dialog open in the folder with the name already
                ' filled in. For example, C:\work\list.csv gives directory C:\work and file
                ' list.csv. A bare file name yields an empty directory, which is then skipped.
                initialDirectory = System.IO.Path.GetDirectoryName(initialPath)
                initialFile = System.IO.Path.GetFileName(initialPath)
            End If
            Return ShowOpenFileDialog(dlg, initialDirectory, initialFile)
        End Function

        ''' <summary>
        ''' OpenFileDialogの表示[◇使用可）CSVファイル（*.csv）指定
        ''' </summary>
        ''' <param name="dlg">OpenFileDialogインスタンス</param>
        ''' <remarks></remarks>
        Protected Shared Sub ShowOpenFileDialogInitCsv(ByVal dlg As OpenFileDialog)
            ' Only Title and Filter are set. CSV is listed first, so it is the default selection
            ' (FilterIndex starts at 1), with an all-files fallback.
            dlg.Title = "ファイルを選択してください"
            dlg.Filter = "CSVファイル|*.csv|すべてのファイル|*.*"
        End Sub

        ''' <summary>
        ''' OpenFileDialogの表示[■使用可）CSVファイル（*.csv）指定
        ''' </summary>
        ''' <param name="initialDirectory">初期フォルダ指定</param>
        ''' <param name="initialFile">初期ファイル指定</param>
        ''' <returns>フルパスファイル名</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowOpenFileDialogCsv(ByVal initialDirectory As String, ByVal initialFile As String) As String
            ' Using disposes the dialog after the chosen path has been read, including when the
            ' user cancels.
            Using dlg As New OpenFileDialog
                ShowOpenFileDialogInitCsv(dlg)
                Return ShowOpenFileDialog(dlg, initialDirectory, initialFile)
            End Using
        End Function

        ''' <summary>
        ''' OpenFileDialogの表示[■使用可）CSVファイル（*.csv）指定
        ''' </summary>
        ''' <param name="initialPath">初期パス指定</param>
        ''' <returns>フルパスファイル名</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowOpenFileDialogCsv(ByVal initialPath As String) As String
            ' Same as the two-argument form, but takes one full path and lets ShowOpenFileDialog
            ' split it.
            Using dlg As New OpenFileDialog
                ShowOpenFileDialogInitCsv(dlg)
                Return ShowOpenFileDialog(dlg, initialPath)
            End Using
        End Function

        ''' <summary>
        ''' OpenFileDialogの表示[◇使用可）テキストファイル（*.txt）指定
        ''' </summary>
        ''' <param name="dlg">OpenFileDialogインスタンス</param>
        ''' <remarks></remarks>
        Protected Shared Sub ShowOpenFileDialogInitTxt(ByVal dlg As OpenFileDialog)
            ' Text-file counterpart of the CSV setup; *.txt is the default filter entry.
            dlg.Title = "ファイルを選択してください"
            dlg.Filter = "テキストファイル|*.txt|すべてのファイル|*.*"
        End Sub

        ''' <summary>
        ''' OpenFileDialogの表示[■使用可）テキストファイル（*.txt）指定
        ''' </summary>
        ''' <param name="initialDirectory">初期フォルダ指定</param>
        ''' <param name="initialFile">初期ファイル指定</param>
        ''' <returns>フルパスファイル名</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowOpenFileDialogTxt(ByVal initialDirectory As String, ByVal initialFile As String) As String
            ' Creates, configures, shows and disposes a dialog in one call, returning the full
            ' path or "" on cancel.
            Using dlg As New OpenFileDialog
                ShowOpenFileDialogInitTxt(dlg)
                Return ShowOpenFileDialog(dlg, initialDirectory, initialFile)
            End Using
        End Function

        ''' <summary>
        ''' OpenFileDialogの表示[■使用可）テキストファイル（*.txt）指定
        ''' </summary>
        ''' <param name="initialPath">初期パス指定</param>
        ''' <returns>フルパスファイル名</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowOpenFileDialogTxt(ByVal initialPath As String) As String
            ' The single full path is split into folder and name by the dlg/initialPath overload.
            Using dlg As New OpenFileDialog
                ShowOpenFileDialogInitTxt(dlg)
                Return ShowOpenFileDialog(dlg, initialPath)
            End Using
        End Function

        ''' <summary>
        ''' OpenFileDialogの表示[●使用せず）すべてのファイル（*.*）指定
        ''' </summary>
        ''' <param name="dlg">OpenFileDialogインスタンス</param>
        ''' <remarks></remarks>
        Protected Shared Sub ShowOpenFileDialogInitAll(ByVal dlg As OpenFileDialog)
            ' Offers only the all-files filter, so no file type is preselected.
            dlg.Title = "ファイルを選択してください"
            dlg.Filter = "すべてのファイル|*.*"
        End Sub

        ''' <summary>
        ''' OpenFileDialogの表示[●使用せず）すべてのファイル（*.*）指定
        ''' </summary>
        ''' <param name="initialDirectory">初期フォルダ指定</param>
        ''' <param name="initialFile">初期ファイル指定</param>
        ''' <returns>フルパスファイル名</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowOpenFileDialogAll(ByVal initialDirectory As String, ByVal initialFile As String) As String
            ' Same lifecycle as the CSV and text wrappers, using the all-files setup.
            Using dlg As New OpenFileDialog
                ShowOpenFileDialogInitAll(dlg)
                Return ShowOpenFileDialog(dlg, initialDirectory, initialFile)
            End Using
        End Function

        ''' <summary>
        ''' OpenFileDialogの表示[●使用せず）すべてのファイル（*.*）指定
        ''' </summary>
        ''' <param name="initialPath">初期パス指定</param>
        ''' <returns>フルパスファイル名</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowOpenFileDialogAll(ByVal initialPath As String) As String
            ' Full-path variant of the all-files wrapper.
            Using dlg As New OpenFileDialog
                ShowOpenFileDialogInitAll(dlg)
                Return ShowOpenFileDialog(dlg, initialPath)
            End Using
        End Function

        ''' <summary>
        ''' SaveFileDialogの表示(コモンまとめ)
        ''' </summary>
        ''' <param name="dlg">OpenFileDialogインスタンス</param>
        ''' <returns>フルパスファイル名</returns>
        ''' <remarks>保存名を指定後 OKが押された場合にフルパスファイル名</remarks>
        Public Shared Function ShowSaveFileDialog(ByVal dlg As SaveFileDialog) As String
            ' Same contract as the open-file base: the selected path on OK, otherwise "".
            If dlg.ShowDialog() <> DialogResult.OK Then Return ""
            Return dlg.FileName
        End Function

        ''' <summary>
        ''' SaveFileDialogの表示（初期値をセットする）
        ''' </summary>
        ''' <param name="dlg">OpenFileDialogインスタンス</param>
        ''' <param name="initialDirectory">初期フォルダ指定</param>
        ''' <param name="initialFile">初期ファイル指定</param>
        ''' <returns>フルパスファイル名</returns>
        ''' <remarks>初期が未指定の時は既存値等が使用される</remarks>
        Public Shared Function ShowSaveFileDialog(ByVal dlg As SaveFileDialog, ByVal initialDirectory As String, ByVal initialFile As String) As String
            ' Non-empty values override the dialog's current ones; for SaveFileDialog, FileName
            ' pre-fills the name box.
            If String.IsNullOrEmpty(initialDirectory) = False Then dlg.InitialDirectory = initialDirectory
            If String.IsNullOrEmpty(initialFile) = False Then dlg.FileName = initialFile
            Return ShowSaveFileDialog(dlg)
        End Function

        ''' <summary>
        ''' SaveFileDialogの表示(フルパス指定)
        ''' </summary>
        ''' <param name="dlg">SaveFileDialogインスタンス</param>
        ''' <param name="initialPath">初期ファイイルパス</param>
        ''' <returns>フルパスファイル名</returns>
        ''' <remarks>格納ディレクトリ名とファイル名に分けてセット</remarks>
        Public Shared Function ShowSaveFileDialog(ByVal dlg As SaveFileDialog, ByVal initialPath As String) As String
            Dim initialDirectory As String = ""
            Dim initialFile As String = ""
            ' The path is split into folder and file name exactly as on the open side, and an
            ' empty path keeps the dialog's existing values.
            If String.IsNullOrEmpty(initialPath) = False Then
                initialDirectory = System.IO.Path.GetDirectoryName(initialPath)
                initialFile = System.IO.Path.GetFileName(initialPath)
            End If
            Return ShowSaveFileDialog(dlg, initialDirectory, initialFile)
        End Function

        ''' <summary>
        ''' SaveFileDialogの表示[◇使用可）CSVファイル（*.csv）指定
        ''' </summary>
        ''' <param name="dlg">SaveFileDialogインスタンス</param>
        ''' <remarks></remarks>
        Protected Shared Sub ShowSaveFileDialogInitCsv(ByVal dlg As SaveFileDialog)
            ' Save-side CSV setup: a prompt title and a filter with *.csv first.
            dlg.Title = "保存するファイル名を選択又は入力してください"
            dlg.Filter = "CSVファイル|*.csv|すべてのファイル|*.*"
        End Sub

        ''' <summary>
        ''' SaveFileDialogの表示[■使用可）CSVファイル（*.csv）指定
        ''' </summary>
        ''' <param name="initialDirectory">初期フォルダ指定</param>
        ''' <param name="initialFile">初期ファイル指定</param>
        ''' <returns>保存されたフルパスファイル名</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowSaveFileDialogCsv(ByVal initialDirectory As String, ByVal initialFile As String) As String
            ' The dialog lives only for this call; the return value is the path typed or chosen,
            ' or "" on cancel.
            Using dlg As New SaveFileDialog
                ShowSaveFileDialogInitCsv(dlg)
                Return ShowSaveFileDialog(dlg, initialDirectory, initialFile)
            End Using
        End Function

        ''' <summary>
        ''' SaveFileDialogの表示[■使用可）CSVファイル（*.csv）指定
        ''' </summary>
        ''' <param name="initialPath">初期パス指定</param>
        ''' <returns>保存されたフルパスファイル名</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowSaveFileDialogCsv(ByVal initialPath As String) As String
            ' Full-path variant of the CSV save wrapper.
            Using dlg As New SaveFileDialog
                ShowSaveFileDialogInitCsv(dlg)
                Return ShowSaveFileDialog(dlg, initialPath)
            End Using
        End Function

        ''' <summary>
        ''' SaveFileDialogの表示[◇使用可）テキストファイル（*.txt）指定
        ''' </summary>
        ''' <param name="dlg">SaveFileDialogインスタンス</param>
        ''' <remarks></remarks>
        Protected Shared Sub ShowSaveFileDialogInitTxt(ByVal dlg As SaveFileDialog)
            ' Text-file save setup, with *.txt as the default filter.
            dlg.Title = "保存するファイル名を選択又は入力してください"
            dlg.Filter = "テキストファイル|*.txt|すべてのファイル|*.*"
        End Sub

        ''' <summary>
        ''' SaveFileDialogの表示[■使用可）テキストファイル（*.txt）指定
        ''' </summary>
        ''' <param name="initialDirectory">初期フォルダ指定</param>
        ''' <param name="initialFile">初期ファイル指定</param>
        ''' <returns>保存されたフルパスファイル名</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowSaveFileDialogTxt(ByVal initialDirectory As String, ByVal initialFile As String) As String
            ' Creates, configures, shows and disposes a text save dialog.
            Using dlg As New SaveFileDialog
                ShowSaveFileDialogInitTxt(dlg)
                Return ShowSaveFileDialog(dlg, initialDirectory, initialFile)
            End Using
        End Function

        ''' <summary>
        ''' SaveFileDialogの表示[■使用可）テキストファイル（*.txt）指定
        ''' </summary>
        ''' <param name="initialPath">初期パス指定</param>
        ''' <returns>保存されたフルパスファイル名</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowSaveFileDialogTxt(ByVal initialPath As String) As String
            ' Full-path variant of the text save wrapper.
            Using dlg As New SaveFileDialog
                ShowSaveFileDialogInitTxt(dlg)
                Return ShowSaveFileDialog(dlg, initialPath)
            End Using
        End Function

        ''' <summary>
        ''' SaveFileDialogの表示[●使用不可）すべてのファイル指定
        ''' </summary>
        ''' <param name="dlg">SaveFileDialogインスタンス</param>
        ''' <remarks></remarks>
        Protected Shared Sub ShowSaveFileDialogInitAll(ByVal dlg As SaveFileDialog)
            ' All-files save setup; no extension filter is preselected.
            dlg.Title = "保存するファイル名を選択又は入力してください"
            dlg.Filter = "すべてのファイル|*.*"
        End Sub

        ''' <summary>
        ''' SaveFileDialogの表示[●使用不可）すべてのファイル指定
        ''' </summary>
        ''' <param name="initialDirectory">初期フォルダ指定</param>
        ''' <param name="initialFile">初期ファイル指定</param>
        ''' <returns>保存されたフルパスファイル名</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowSaveFileDialogAll(ByVal initialDirectory As String, ByVal initialFile As String) As String
            ' Creates, configures, shows and disposes an all-files save dialog.
            Using dlg As New SaveFileDialog
                ShowSaveFileDialogInitAll(dlg)
                Return ShowSaveFileDialog(dlg, initialDirectory, initialFile)
            End Using
        End Function

        ''' <summary>
        ''' SaveFileDialogの表示[●使用不可）すべてのファイル指定
        ''' </summary>
        ''' <param name="initialPath">初期パス指定</param>
        ''' <returns>保存されたフルパスファイル名</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowSaveFileDialogAll(ByVal initialPath As String) As String
            ' Full-path variant of the all-files save wrapper.
            Using dlg As New SaveFileDialog
                ShowSaveFileDialogInitAll(dlg)
                Return ShowSaveFileDialog(dlg, initialPath)
            End Using
        End Function

        ''' <summary>
        ''' FolderBrowserDialogの表示
        ''' </summary>
        ''' <param name="dlg">フォルダダイアログインスタンス</param>
        ''' <returns>選択したフォルダ</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowFolderBrowserDialog(ByVal dlg As FolderBrowserDialog) As String
            ' Returns SelectedPath on OK, otherwise "".
            If dlg.ShowDialog() <> DialogResult.OK Then Return ""
            Return dlg.SelectedPath
        End Function

        ''' <summary>
        ''' FolderBrowserDialogの表示
        ''' </summary>
        ''' <param name="dlg">フォルダダイアログインスタンス</param>
        ''' <param name="initialDirectory">初期値</param>
        ''' <returns>選択したフォルダ</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowFolderBrowserDialog(ByVal dlg As FolderBrowserDialog, ByVal initialDirectory As String) As String
            ' A non-empty initialDirectory preselects that folder; otherwise the dialog keeps
            ' whatever SelectedPath it already has.
            If String.IsNullOrEmpty(initialDirectory) = False Then dlg.SelectedPath = initialDirectory
            Return ShowFolderBrowserDialog(dlg)
        End Function

        ''' <summary>
        ''' FolderBrowserDialog指定
        ''' </summary>
        ''' <param name="dlg">フォルダダイアログインスタンス</param>
        ''' <remarks></remarks>
        Protected Shared Sub ShowFolderBrowserDialogInitRead(ByVal dlg As FolderBrowserDialog)
            ' The read and write variants differ only in this Description text.
            dlg.Description = "読込み先を選択してください"
        End Sub

        ''' <summary>
        ''' FolderBrowserDialog指定(Read用)
        ''' </summary>
        ''' <param name="initialDirectory">初期値</param>
        ''' <returns>選択したフォルダ</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowFolderBrowserDialogRead(ByVal initialDirectory As String) As String
            ' Creates the folder dialog, sets the read prompt, shows it and disposes it, returning
            ' the folder or "".
            Using dlg As New FolderBrowserDialog
                ShowFolderBrowserDialogInitRead(dlg)
                Return ShowFolderBrowserDialog(dlg, initialDirectory)
            End Using
        End Function

        ''' <summary>
        ''' FolderBrowserDialog指定
        ''' </summary>
        ''' <param name="dlg">フォルダダイアログインスタンス</param>
        ''' <remarks></remarks>
        Protected Shared Sub ShowFolderBrowserDialogInitWrite(ByVal dlg As FolderBrowserDialog)
            ' Write-side prompt text for the folder dialog.
            dlg.Description = "出力先を選択してください"
        End Sub

        ''' <summary>
        ''' FolderBrowserDialog指定(Write用)
        ''' </summary>
        ''' <param name="initialDirectory">初期値</param>
        ''' <returns>選択したフォルダ</returns>
        ''' <remarks></remarks>
        Public Shared Function ShowFolderBrowserDialogWrite(ByVal initialDirectory As String) As String
            ' Same flow as the read variant, with the output prompt.
            Using dlg As New FolderBrowserDialog
                ShowFolderBrowserDialogInitWrite(dlg)
                Return ShowFolderBrowserDialog(dlg, initialDirectory)
            End Using
        End Function

        ''' <summary>
        ''' 親コンテナーコントロールの調査
        ''' </summary>
        ''' <param name="ctrl">対象コントロール</param>
        ''' <param name="cntn">親コントロール</param>
        ''' <returns>True:含まれている</returns>
        ''' <remarks></remarks>
        Public Shared Function IsContainer(ByVal ctrl As Control, ByVal cntn As Control) As Boolean
            ' Walks from ctrl's parent up to the top-level ancestor; ctrl itself is never
            ' compared.
            Dim wCtrl As Control = ctrl
            Do While wCtrl.Parent IsNot Nothing
                wCtrl = wCtrl.Parent
                ' Ancestors are matched by Name, not by reference, so any ancestor whose Name
                ' equals cntn.Name returns True. A control with no parent returns False at once.
                If wCtrl.Name = cntn.Name Then Return True
            Loop
            Return False
        End Function


        ''' <summary>
        ''' 押されたＥｎｔｅｒキーをフォームに通知
        ''' </summary>
        ''' <param name="frm">イベントオーナー</param>
        ''' <remarks>フォーカスを識別する制御コントロールに送る</remarks>
        Public Shared Sub EnterKeyMoveClick(ByVal frm As Form)
            ' Only the form's currently focused control is considered.
            Dim ctrl As Control = frm.ActiveControl
            ' Other control types are ignored, so Enter on a plain Button or a text box triggers
            ' nothing here.
            If TypeOf ctrl Is ButtonExBase Then
                Dim btn As ButtonExBase = CType(ctrl, ButtonExBase)
                'Enterキーでクリック可能な場合のみクリックする
                If btn.IsEnterKeyMoveClick = True Then
                    btn.PerformClick()
                End If
            End If
        End Sub

#Region "リンクコントロール操作関連"
        ''' <summary>
        ''' リンクコントロールのEnabled値連動処理
        ''' </summary>
        ''' <param name="src">本体コントロール</param>
        ''' <param name="infoList">リンクコントロール情報リスト</param>
        ''' <remarks></remarks>
        Protected Friend Shared Sub LinkEnabledExcute(ByVal src As Control, ByVal infoList As List(Of LinkControlSetteing))
            ' A null or empty list means nothing is linked, and the source's state is not
            ' propagated.
            If infoList Is Nothing OrElse infoList.Count = 0 Then Return
            For Each info As LinkControlSetteing In infoList
                ' Entries without a control are skipped, so one unset link does not stop the rest.
                If info.LinkControl Is Nothing = True Then Continue For
                ' Each linked control takes the source's current value. This has to be called
                ' again whenever src.Enabled changes to keep the links in step.
                info.LinkControl.Enabled = src.Enabled
            Next
        End Sub

        ''' <summary>
        ''' リンクコントロールのVisible値連動処理
        ''' </summary>
        ''' <param name="src">本体コントロール</param>
        ''' <param name="infoList">リンクコントロール情報リスト</param>
        ''' <remarks></remarks>
        Protected Friend Shared Sub LinkEnabledVisible(ByVal src As Control, ByVal infoList As List(Of LinkControlSetteing))
            If infoList Is Nothing OrElse infoList.Count = 0 Then Return
            For Each info As LinkControlSetteing In infoList
                If info.LinkControl Is Nothing = True Then Continue For
                ' src.Visible is read as WinForms reports it, which is False while any parent is
                ' hidden, so linked controls follow the source's effective visibility.
                info.LinkControl.Visible = src.Visible
            Next
        End Sub
#End Region


    End Class
End Namespace
