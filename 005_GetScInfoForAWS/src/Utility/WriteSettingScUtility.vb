Imports System.IO
Imports System.Reflection
Imports System.Xml.Serialization
Imports LorvaNex
Imports DravaLia.Forms

Namespace Utility
    ''' <summary>
    ''' Serializes the three settings entities held in the shared information to XML files. On
    ''' failure each writer logs and shows a warning instead of throwing.
    ''' </summary>
    Public Class WriteSettingScUtility

        Public Sub New()


        End Sub

        '===============================================================================
        ' 機能                  設定ファイル書き込み(全て)
        ' 返り値                なし
        ' 機能説明              
        ' 備考                  以下の関数を呼び出す
        '                         ・WriteSettingScInfo
        '                         ・WriteSettingProxy
        '                         ・WriteSettingAwsS3
        '===============================================================================
        Public Sub WriteSettingConfigAll(ByVal SharedInfo As MyApplication.SharedInformation)
            ' Each writer catches its own errors, so a failure writing one file does not stop the
            ' other two.
            Call Me.WriteSettingScInfo(SharedInfo)
            Call Me.WriteSettingProxy(SharedInfo)
            Call Me.WriteSettingAwsS3(SharedInfo)

        End Sub

        '===============================================================================
        ' 機能                  ScInfoファイル 書き込み
        ' 返り値                なし
        ' 機能説明              
        ' 備考                  
        '===============================================================================
        Public Sub WriteSettingScInfo(ByVal SharedInfo As MyApplication.SharedInformation)

            Dim wFleName As String
            ' The file sits beside the executing assembly and is named by GetInfoAutoFileName.
            wFleName = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), SharedInfo.GetInfoAutoFileName)

            Dim workEntity As Entity.WorkEntity.WkEntityScInfoConfigFile
            workEntity = SharedInfo.SetWkEntityScInfoConfigFile
            ' SetDbPassword is assigned from DbPass just before serialization. DbPass is
            ' reassigned from GetDbPassword only after the file has been written, so a failure
            ' skips that step.
            workEntity.SetDbPassword = workEntity.DbPass
            Try
                'Entity をシリアライズするインスタンスを作成します
                Dim serializer As New XmlSerializer(GetType(Entity.WorkEntity.WkEntityScInfoConfigFile))

                'シリアライズするオブジェクトをファイルに書き込みます
                Using fs As New System.IO.FileStream(
                wFleName, FileMode.Create)
                    ' FileMode.Create replaces any existing file, and XmlSerializer writes the
                    ' entity's public read/write members.
                    serializer.Serialize(fs, workEntity)
                    fs.Close()
                End Using
                workEntity.DbPass = workEntity.GetDbPassword
            Catch ex As IOException
                ' The full exception chain is logged, and then the user sees a warning. The
                ' IOException and general branches handle errors identically.
                Call LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))

                Call MessageBoxExBase.ShowWarning( _
                    "設定ファイル(情報収集ツール)の書き込みでエラーが発生しました。：" & vbCrLf & ex.Message)
            Catch ex As Exception
                Call LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))

                Call MessageBoxExBase.ShowWarning( _
                    "設定ファイル(情報収集ツール)の書き込みでエラーが発生しました。：" & vbCrLf & ex.Message)

            End Try

        End Sub

        '===============================================================================
        ' 機能                  Proxyファイル 書き込み
        ' 返り値                なし
        ' 機能説明              
        ' 備考                  
        '===============================================================================
        Public Sub WriteSettingProxy(ByVal SharedInfo As MyApplication.SharedInformation)

            Dim wFleName As String
            ' Unlike the other two files, the proxy file is placed in the parent of the assembly's
            ' folder.
            wFleName = Path.Combine(Directory.GetParent(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)).ToString(), SharedInfo.ProxySettingFileName)

            Dim wkEntity As Entity.WorkEntity.WkEntityProxySettingFile
            'プロキシエンティティ設定
            wkEntity = SharedInfo.SetWkEntityProxyFile
            ' SetProxyPassword is filled before serialization, and ProxyPassword is reassigned
            ' from GetProxyPassword only after a successful write.
            wkEntity.SetProxyPassword = wkEntity.ProxyPassword
            Try
                'Entity をシリアライズするインスタンスを作成します
                Dim serializer As New XmlSerializer(GetType(Entity.WorkEntity.WkEntityProxySettingFile))

                'シリアライズするオブジェクトをファイルに書き込みます
                Using fs As New System.IO.FileStream(
                wFleName, FileMode.Create)
                    serializer.Serialize(fs, wkEntity)
                    fs.Close()
                End Using
                ' This step is reached only when the file was written without an exception.
                wkEntity.ProxyPassword = wkEntity.GetProxyPassword
            Catch ex As IOException
                Call LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))

                Call MessageBoxExBase.ShowWarning( _
                    "設定ファイル(プロキシ承認)の書き込みでエラーが発生しました。：" & vbCrLf & ex.Message)
            Catch ex As Exception
                ' Errors are logged with their inner exceptions and then shown as a warning;
                ' nothing propagates to the caller.
                Call LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))

                Call MessageBoxExBase.ShowWarning( _
                    "設定ファイル(プロキシ承認)の書き込みでエラーが発生しました。：" & vbCrLf & ex.Message)

            End Try

        End Sub

        '===============================================================================
        ' 機能                  AWS S3接続設定ファイル書き込み
        ' 返り値                なし
        ' 機能説明              
        ' 備考                  
        '===============================================================================
        Public Sub WriteSettingAwsS3(ByVal SharedInfo As MyApplication.SharedInformation)

            Dim wFleName As String
            ' The AWS S3 file sits beside the assembly, like the ScInfo file.
            wFleName = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), SharedInfo.AwsS3SettingFileName)

            Dim wAwsEntity As Entity.WorkEntity.WkEntityAwsS3ConfigFile
            wAwsEntity = SharedInfo.SetWkEntityAwsS3ConfigFile
            ' Both keys follow the same pattern as the passwords: the Set properties are filled
            ' before serializing, and the Get values are copied back after a successful write.
            wAwsEntity.SetAccessKey = wAwsEntity.AccessKey
            wAwsEntity.SetSecretKey = wAwsEntity.SecretKey
            Try
                'Entity をシリアライズするインスタンスを作成します
                Dim serializer As New XmlSerializer(GetType(Entity.WorkEntity.WkEntityAwsS3ConfigFile))

                'シリアライズするオブジェクトをファイルに書き込みます
                Using fs As New System.IO.FileStream(
                wFleName, FileMode.Create)
                    serializer.Serialize(fs, wAwsEntity)
                    fs.Close()
                End Using
                ' Both keys are reassigned only after the file was written without an exception.
                wAwsEntity.AccessKey = wAwsEntity.GetAccessKey
                wAwsEntity.SecretKey = wAwsEntity.GetSecretKey
            Catch ex As IOException
                Call LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))

                Call MessageBoxExBase.ShowWarning( _
                    "設定ファイル(AWS S3)の書き込みでエラーが発生しました。：" & vbCrLf & ex.Message)
            Catch ex As Exception
                ' As with the other writers, the failure is logged and shown but not rethrown.
                Call LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))

                Call MessageBoxExBase.ShowWarning( _
                    "設定ファイル(AWS S3)の書き込みでエラーが発生しました。：" & vbCrLf & ex.Message)

            End Try

        End Sub

    End Class

End Namespace
