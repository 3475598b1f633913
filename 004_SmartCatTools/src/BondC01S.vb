' Lets the user view and change the application's settings: how proxy authentication is chosen,
' the proxy user and password, and, outside user mode, a folder path kept in the exe
' configuration. On load, the proxy choices are built and the current values are copied from
' SharedInfo into the controls. The register button then runs validation, asks for confirmation
' and writes the values back. The folder path goes to the exe's appSettings and the proxy values
' to an XML file. SharedInfo is updated alongside each write, so the rest of the program sees the
' new values.
Imports System.Configuration
Imports System.IO
Imports System.Xml.Serialization
Imports SmartCatTools.Entity
Imports SmartCatTools.Entity.DatabaseEntity
Imports SmartCatTools.Entity.WorkEntity
Imports SmartCatTools.Forms
Imports SmartCatTools.Utility
Imports Norroto.Scat

''' <summary>
''' Settings form; UserMode must be set before the form loads, because ControlInit reads it to
''' decide whether the system settings panel is shown.
''' </summary>
Public Class BondC01S

    Inherits FormEx

    ''' <summary>
    ''' ユーザの一般権限で表示中(True)
    ''' </summary>
    Protected _isUserMode As Boolean = False

    ''' <summary>
    ''' ユーザの一般権限で表示中(True)
    ''' </summary>
    Public Overridable Property UserMode() As Boolean
        Get
            Return Me._isUserMode
        End Get
        Set(ByVal value As Boolean)
            Me._isUserMode = value
        End Set
    End Property

    ''' <summary>
    ''' フォームが開いた時に発生します
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The combo's DataSource has to exist before ReadSettingSmartCat assigns SelectedValue, so
        ' initialisation must come first.
        ControlInit()

        ControlBaind()
        ReadSettingSmartCat()

    End Sub

    ''' <summary>
    ''' コントロールをクリアした時に発生します
    ''' </summary>
    Private Sub BondC01S_MyControlCleared(ByVal sender As Object, ByVal e As DravaLia.Forms.MyControlClearedEventArgs) Handles Me.MyControlCleared

        If e.TargetContainer.Equals(Me) Then

        ElseIf e.TargetContainer.Equals(Me.pnlUserSettings) Then

        ElseIf e.TargetContainer.Equals(Me.pnlSystemSettings) Then

        End If
    End Sub
    ''' <summary> 
    ''' フォームが表示される時に発生します
    ''' </summary>
    Private Sub BondC01S_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Me.Text = "［設定情報］" & My.Application.Info.Title

    End Sub

    Private Sub cmbProxy_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbProxy.SelectedValueChanged

        ' Runs on every selection change, including the one caused when ReadSettingSmartCat sets
        ' SelectedValue, so the input flags match the loaded setting.
        If Me.cmbProxy.Enabled = True AndAlso Me.cmbProxy.SelectedValue IsNot Nothing Then

            ' Value "3" is the fourth list entry; for it the user and password boxes become
            ' must-input, and for any other choice they do not.
            If Me.cmbProxy.SelectedValue.ToString = "3" Then  ' 3:アプリケーションで保有する認証情報を利用
                Me.lblProxyUser.IsMustTitleLabel = False
                Me.txtProxyUser.IsMustInput = True
                Me.lblProxyPassword.IsMustTitleLabel = False
                Me.txtProxyPassword.IsMustInput = True
            Else
                Me.lblProxyUser.IsMustTitleLabel = True
                Me.txtProxyUser.IsMustInput = False
                Me.lblProxyPassword.IsMustTitleLabel = True
                Me.txtProxyPassword.IsMustInput = False
            End If
        End If
    End Sub

    Private Sub btnRegist_Click(sender As Object, e As EventArgs) Handles btnRegist.Click

        ' Order is validate, confirm, write; the form closes only after a successful write, and a
        ' failed write keeps it open with the entered values.
        If BodyErrorCheck() = False Then
            Me.MyErrorShow()
            Return
        End If

        Dim result As DialogResult = Me.MyMessageBox.ShowQues(DravaLia.EnumType.MsgEnumQuestion.DoYouWantToUpdate, False)
        If result = DialogResult.No Then
            Return
        End If

        Logger.LogWriterUtility.LogInfo("▼設定の更新処理を開始します")

        If WriteSettingSmartCat() Then
            Me.MyMessageBox.ShowInformation("処理が正常に完了しました。")
            Logger.LogWriterUtility.LogLineInfo("▲設定の更新処理が終了しました。")
            Me.Close()
        Else
            Me.MyMessageBox.ShowWarning("設定情報の更新に失敗しました。")
            Logger.LogWriterUtility.LogLineError("▲設定の更新に失敗しました。")
        End If

    End Sub

    Private Sub btnPathUserSetting_Click(sender As Object, e As EventArgs) Handles btnPathUserSetting.Click

        Me.fbdPathUserSetting.ShowDialog(False, Me)
        ' Re-validates the folder text box as soon as the dialog closes, so its error state
        ' reflects the current text.
        Me.txtPathUserSetting.ErrorCheck()

    End Sub

    Private Sub txtFolder_ErrorChecked(sender As Object, e As DravaLia.Forms.ErrorCheckedEventArgs) Handles txtPathUserSetting.ErrorChecked

        Dim folder As DravaLia.Forms.TextBoxExBase = DirectCast(sender, DravaLia.Forms.TextBoxExBase)
        ' A text of zero or one character is rejected before Substring, which would throw on an
        ' empty string when asked for the last two characters.
        If folder.Text.Length <= 1 Then
            e.AddError(MyErrMessage.ErrMsgDirExists)
            Return
        End If
        ' In VB "\\" is two literal backslashes, so a path such as "C:\data\\" is rejected even if
        ' the directory exists.
        If folder.Text.Substring(folder.Text.Length - 2) = "\\" Then
            e.AddError(MyErrMessage.ErrMsgDirExists)
            Return
        End If
        If Directory.Exists(folder.Text) = False Then
            e.AddError(MyErrMessage.ErrMsgDirExists)
            Return
        End If

    End Sub

    Private Sub ControlInit()

        Me.MyControlClear(Me)

        ' プロキシコンボボックス
        Dim list As New List(Of MHanyoMDbEntity)
        ' Builds four entries: count 0 to 3 gives HanyoKey 1 to 4 and Naiyo1Char "0" to "3". For
        ' example, count 2 gives key 3, value "2" and the Windows-credential label.
        For count As Integer = 0 To 3
            Dim addBase As New MHanyoMDbEntity
            Select Case count
                Case 0
                    addBase.HanyoCode = "ASP_PROXY_AUTH_LIST"
                    addBase.HanyoKey = count + 1
                    addBase.Naiyo1Char = count.ToString()
                    addBase.Naiyo2Char = "プロキシを使わない"
                Case 1
                    addBase.HanyoCode = "ASP_PROXY_AUTH_LIST"
                    addBase.HanyoKey = count + 1
                    addBase.Naiyo1Char = count.ToString()
                    addBase.Naiyo2Char = "インターネットオプション設定を利用(既定)"
                Case 2
                    addBase.HanyoCode = "ASP_PROXY_AUTH_LIST"
                    addBase.HanyoKey = count + 1
                    addBase.Naiyo1Char = count.ToString()
                    addBase.Naiyo2Char = "Windows認証情報を利用"
                Case 3
                    addBase.HanyoCode = "ASP_PROXY_AUTH_LIST"
                    addBase.HanyoKey = count + 1
                    addBase.Naiyo1Char = count.ToString()
                    addBase.Naiyo2Char = "アプリケーションで保有する認証情報を利用"
            End Select
            list.Add(addBase)
        Next
        ' Every entry carries the same HanyoCode, so the filter keeps all four.
        Me.cmbProxy.DataSource = list.Where(Function(x) x.HanyoCode = "ASP_PROXY_AUTH_LIST").ToList()

        If _isUserMode = True Then
            Me.pnlSystemSettings.Visible = False
        Else
            Me.pnlSystemSettings.Visible = True
        End If

    End Sub

    Private Sub ControlBaind()

    End Sub

    Private Function BodyErrorCheck() As Boolean

        Dim ret As Boolean = True

        Me.MyErrorClear()

        Me.MyErrorClear()
        ' Returns False as soon as any control check fails; the caller then shows the collected
        ' errors.
        If Me.MyErrorCheck(Me) = False Then
            Return False
        End If

        Return ret

    End Function

    Private Sub ReadSettingSmartCat()

        ' The stored auth type number is turned into text so that it can match an entry's "0"–"3"
        ' value.
        Me.cmbProxy.SelectedValue = SharedInfo.ProxySetting.ProxyAuthType.ToString()

        Me.txtProxyUser.Text = SharedInfo.ProxySetting.ProxyUser
        Me.txtProxyPassword.Text = SharedInfo.ProxySetting.GetProxyPassword

        Me.txtPathUserSetting.Text = SharedInfo.AppSettings.PathUserSetting

    End Sub

    Private Function WriteSettingSmartCat() As Boolean

        ' The folder path is written only outside user mode, matching the hidden system panel. In
        ' user mode only the proxy settings are saved.
        If _isUserMode = False Then
            Try
                ' A missing "PathUserSetting" key makes the indexer return Nothing, which throws
                ' and is caught by the general handler, giving False.
                Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
                config.AppSettings.Settings("PathUserSetting").Value = Me.txtPathUserSetting.Text
                SharedInfo.AppSettings.PathUserSetting = Me.txtPathUserSetting.Text
                config.Save()
            Catch ex As IO.IOException
                Logger.LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
                Return False
            Catch ex As Exception
                Logger.LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
                Return False
            End Try
        End If

        Try
            Dim wkProxy As New WkEntityProxySettingFile
            ' The selected item's Naiyo1Char is converted back to the number. For example, the
            ' fourth entry gives 3. With no selection, accessing the item throws, and the catch
            ' returns False.
            wkProxy.ProxyAuthType = CInt(CType(Me.cmbProxy.SelectedItem, MHanyoMDbEntity).Naiyo1Char)
            wkProxy.ProxyUser = Me.txtProxyUser.Text
            wkProxy.SetProxyPassword(Me.txtProxyPassword.Text)

            Dim serializer As New XmlSerializer(GetType(WkEntityProxySettingFile))
            ' FileMode.Create overwrites any existing proxy file, so the file always holds only
            ' the latest settings.
            Using fs As New FileStream(SharedInfo.GetProxyConfigFilePath("ProxySetting.Config.xml"), FileMode.Create)
                serializer.Serialize(fs, wkProxy)
                fs.Close()
            End Using

            ' The shared proxy setting is replaced only after serialization succeeds. If writing
            ' throws, the earlier object stays in place.
            SharedInfo.AppSettings.ProxySetting = wkProxy

        Catch ex As IO.IOException
            Logger.LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
            Return False
        Catch ex As Exception
            Logger.LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
            Return False
        End Try

        Return True

    End Function


End Class
