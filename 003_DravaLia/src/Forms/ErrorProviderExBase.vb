' An ErrorProvider with designer-settable default icon padding and alignment. It has SetError
' overloads that turn the literal "\n" marker into real line breaks. The three-argument SetError
' applies per-call icon settings from InputErrorProviderSetting, falling back to the defaults,
' then sets the message and raises SetErrored with the converted text. An empty message takes the
' plain clearing path instead, which applies no icon settings and raises no event.
Option Strict On
Option Explicit On

Imports DravaLia.Errors
Imports System.Runtime.CompilerServices
Imports System.ComponentModel

Namespace Forms

    ''' <summary>
    ''' エラー表示　クラスの基底ベースクラス
    ''' </summary>
    Public Class ErrorProviderExBase
        Inherits ErrorProvider

#Region "const value"

#End Region

#Region "define delegate, event"
        Public Event SetErrored(sender As Object, e As SetErroredEventArgs)

#End Region

#Region "defined property"
        ''' <summary>
        ''' Defaults kept in sync with the DefaultValue attributes below, so the designer treats 5
        ''' and MiddleRight as unchanged values.
        ''' </summary>
        Private _iconPadding As Integer = 5
        Private _iconAlignment As ErrorIconAlignment = ErrorIconAlignment.MiddleRight
#End Region

#Region "init method"
        ''' <summary>
        ''' デフォルトコンストラクタ
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' 親コンテナに適用
        ''' </summary>
        Public Sub New(parentControl As ContainerControl)
            MyBase.New(parentControl)
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

#End Region

#Region "defined property2"
        <Browsable(True)>
        <DefaultValue(5)>
        <Description("標準でエラーアイコンを表示するコントロールとの間隔を指定します。")>
        <Category("Extend - 表示")>
        Public Property IconPadding() As Integer
            Get
                Return _iconPadding
            End Get
            Set(value As Integer)
                _iconPadding = value
            End Set
        End Property

        <Browsable(True)>
        <DefaultValue(GetType(ErrorIconAlignment), "MiddleRight")>
        <Description("標準でエラーアイコンの配置される位置を指定します。")>
        <Category("Extend - 表示")>
        Public Property IconAlignment() As ErrorIconAlignment
            Get
                Return _iconAlignment
            End Get
            Set(value As ErrorIconAlignment)
                _iconAlignment = value
            End Set
        End Property
#End Region

#Region "defined method"

        ''' <summary>
        ''' 設定されているはずのIconPaddingを指定されたコントロールに適用する
        ''' </summary>
        ''' <param name="control"></param>        
        Public Overloads Sub SetIconPadding(control As Control)
            ' Applies the stored IconPadding to one control. Changing IconPadding later does not
            ' update controls already set.
            MyBase.SetIconPadding(control, Me.IconPadding)
        End Sub

        ''' <summary>
        ''' 設定されているはずのIconAlignmentを指定されたコントロールに適用する
        ''' </summary>
        ''' <param name="control"></param>
        Public Overloads Sub SetIconAlignment(control As Control)
            ' Applies the stored IconAlignment to one control, with the same one-time effect as
            ' SetIconPadding.
            MyBase.SetIconAlignment(control, Me.IconAlignment)
        End Sub

        '''エラーメッセージを関連付けるコントロールとメッセージのセットを行う。
        '''空文字列が指定された場合、メッセージはクリアされ、エラーアイコンは非表示になる。
        Public Overloads Sub SetError(control As Control, value As String)
            ' value must not be Nothing, since Replace is called on it. An empty String passes
            ' through unchanged and clears the error.
            MyBase.SetError(control, value.Replace("\n", ControlChars.NewLine))
        End Sub

        '<summary>
        '指定された設定でコントロールへのエラーの設定を行う。(新規追加)
        '</summary>
        Public Overloads Sub SetError(control As Control, value As String, errinfo As InputErrorProviderSetting)

            ' An empty message goes straight to the two-argument overload. The control keeps its
            ' earlier icon settings and no SetErrored event is raised.
            If value.Length = 0 Then
                SetError(control, value)
                Exit Sub
            End If

            'オリジナル設定
            If errinfo.IconPadding IsNot Nothing Then
                ' A padding supplied in errinfo takes priority over this provider's IconPadding
                ' for this control only.
                MyBase.SetIconPadding(control, errinfo.IconPadding.Value)
            Else
                MyBase.SetIconPadding(control, IconPadding)
            End If

            ' The same override rule applies to alignment: errinfo's value wins when present,
            ' otherwise IconAlignment is used.
            If errinfo.IconAlignment IsNot Nothing Then
                MyBase.SetIconAlignment(control, errinfo.IconAlignment.Value)
            Else
                MyBase.SetIconAlignment(control, IconAlignment)
            End If

            'オーバーライド
            SetError(control, value)

            ' The event carries the text after "\n" has become a newline, matching what the
            ' provider now displays.
            Dim msea As New SetErroredEventArgs(control, value.Replace("\n", ControlChars.NewLine))
            RaiseEvent SetErrored(Me, msea)
        End Sub

#End Region

    End Class

End Namespace
