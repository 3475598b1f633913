Imports System.IO
Imports SmartCatTools.Consts.Status
Imports SmartCatTools.Entity.WorkEntity
Imports SmartCatTools.Utility
Imports DravaLia.Forms

''' <summary>
''' 設定画面：プロキシ設定（ProxySetting.Config.xml）を登録します。管理者モードではスマートCatの
''' アプリケーションフォルダ(APath)とユーザー設定フォルダ(DPath)もユーザー設定に登録します。
''' 登録した設定はアプリケーションの再起動後に有効になります。
''' </summary>
Public Class Bond740S

    ''' <summary>利用者モード(True)：プロキシ設定のみ  管理者モード(False)：スマートCatのフォルダも設定</summary>
    Public Property UserMode As Boolean = True

    ''' <summary>データベースに接続できている場合 True</summary>
    Public Property IsDbConnection As Boolean = True

    Private _isUpdate As Boolean = False

    ''' <summary>設定を登録した場合 True（再起動が必要）</summary>
    Public ReadOnly Property IsUpdate As Boolean
        Get
            Return _isUpdate
        End Get
    End Property

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MyControlClear(Me)

        'プロキシ設定
        Dim proxy As WkEntityProxySettingFile = If(SharedInfo.ProxySetting, New WkEntityProxySettingFile)
        cmbProxy.DisplayMember = "Value"
        cmbProxy.ValueMember = "Key"
        cmbProxy.DataSource = {ProxyAuthType.NoProxy, ProxyAuthType.InternetOption, ProxyAuthType.Windows, ProxyAuthType.Application}.
            Select(Function(x) New KeyValuePair(Of Integer, String)(x, ProxyAuthType.GetName(x))).ToList()
        cmbProxy.SelectedValue = proxy.ProxyAuthType
        txtProxyUser.Text = proxy.ProxyUser
        txtProxyPassword.Text = proxy.GetProxyPassword

        'スマートCatのフォルダ（管理者モードのみ）
        pnlSystemSettings.Visible = Not UserMode
        txtScApath.Text = SharedInfo.PathScAplication
        txtScDpath.Text = SharedInfo.PathScUserSetting

        If Not IsDbConnection Then
            lblInfo.Text = "データベースに接続できません。" & ControlChars.NewLine & "スマートCatのフォルダを確認してください。"
        End If
    End Sub

    Private Sub btnRegist_Click(sender As Object, e As EventArgs) Handles btnRegist.Click
        If Not BodyErrorCheck() Then
            MyErrorShow()
            Return
        End If
        If MessageBoxExBase.ShowQues("設定を登録します。よろしいですか？", False) = DialogResult.No Then
            Return
        End If

        Try
            Dim proxy As New WkEntityProxySettingFile With {
                .ProxyAuthType = CInt(cmbProxy.SelectedValue),
                .ProxyUser = txtProxyUser.Text
            }
            proxy.SetProxyPassword(txtProxyPassword.Text)
            DravaLia.Utility.SharedIO.XmlSerialize(SharedInfo.GetProxyConfigFilePath(), GetType(WkEntityProxySettingFile), proxy)
            SharedInfo.ProxySetting = proxy
            LogMessageUtility.InfoLineMessage("プロキシ設定を登録しました。種別：" & proxy.ProxyAuthType.ToString(), False)

            If Not UserMode Then
                My.Settings.ScApath = txtScApath.Text
                My.Settings.ScDpath = txtScDpath.Text
                My.Settings.Save()
                LogMessageUtility.InfoLineMessage("スマートCat APATH変更：" & txtScApath.Text & " DPATH変更：" & txtScDpath.Text, False)
            End If
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            LogMessageUtility.WarnMessage("設定の登録に失敗しました。", True)
            Return
        End Try

        _isUpdate = True
        Me.Close()
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 入力チェック：認証情報を利用するプロキシはユーザー名とパスワードが必須、スマートCatのフォルダは存在すること
    ''' </summary>
    Private Function BodyErrorCheck() As Boolean
        MyErrorClear()
        If CInt(cmbProxy.SelectedValue) = ProxySetting.ProxyAuthTypeList.TYPE_BASIC_AUTH Then
            If String.IsNullOrEmpty(txtProxyUser.Text) Then
                MyErrorAdd("プロキシ認証ユーザー名を入力してください。", txtProxyUser)
            End If
            If String.IsNullOrEmpty(txtProxyPassword.Text) Then
                MyErrorAdd("プロキシ認証パスワードを入力してください。", txtProxyPassword)
            End If
        End If
        If Not UserMode Then
            If Not Directory.Exists(txtScApath.Text) Then
                MyErrorAdd("スマートCatアプリケーションフォルダ(APath)が存在しません。", txtScApath)
            End If
            If Not Directory.Exists(txtScDpath.Text) Then
                MyErrorAdd("スマートCatユーザー設定フォルダ(DPath)が存在しません。", txtScDpath)
            End If
        End If
        Return Not IsMyError()
    End Function

End Class
