' Detail form that shows text handed in by the caller: on Load it clears its controls through the
' inherited MyControlClear, then copies Naiyo into txtNaiyo, and pressing Escape closes it. Naiyo
' must be assigned before the form loads.
Imports DravaLia.Forms
Public Class Bond750S01
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Starts empty, so if the property is never set, txtNaiyo is shown blank.
    ''' </summary>
    Protected _Naiyo As String = String.Empty

    Public Property Naiyo As String
        Get
            Return _Naiyo
        End Get
        Set(value As String)
            _Naiyo = value
        End Set
    End Property
#Region "画面ロード"
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.ControlInit()
        ' Runs after ControlInit, so this text is written after the clearing.
        Me.ControlBaind()

    End Sub

    Private Sub Bond750S01_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' The caption is the prefix joined to the application title from the assembly info.
        Me.Text = "［詳細］" & My.Application.Info.Title

    End Sub
    Private Sub Bond750S01_MyControlCleared(sender As Object, e As MyControlClearedEventArgs) Handles MyBase.MyControlCleared

        Dim objContainer As Object
        With e
            objContainer = .TargetContainer
        End With
        If objContainer.Equals(Me) Then

        End If
    End Sub

#End Region

#Region "各種イベント"
    Private Sub Bond750S01_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        If e.KeyChar = Chr(Keys.Escape) Then
            'フォームを閉じる
            Me.Close()
        End If
    End Sub

    Private Sub ControlInit()
        '内容的初期化
        Me.MyControlClear(Me)
    End Sub

    Private Sub ControlBaind()
        Me.txtNaiyo.Text = Naiyo

    End Sub

#End Region

End Class
