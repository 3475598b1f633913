' Base form that lays out a row of thirteen function buttons, each with a matching label, across a
' panel and logs when the screen is shown, cleared or closed. OnLoad fills the button and label
' lists outside design mode, and the Resize handler does nothing until those lists are filled. A
' write-only property stores the search flag and applies it to two info labels at once, and OnLoad
' applies it again.
Imports System.Windows.Forms
Imports LorvaNex
Imports DravaLia.Forms

Public Class FormExMain

#Region "定数"
    ''' <summary>ボタングループマージン</summary>
    Private Const BTN_GROUP_MARGIN As Integer = 6
    ''' <summary>ボタンマージン</summary>
    Private Const BTN_MARGIN As Integer = 0
#End Region

#Region "フィールド"
    ''' <summary>
    ''' Paired by index with _myLabels: Resize reads _myLabels(idx) for each button index, so both
    ''' lists must have the same count and order.
    ''' </summary>
    Private _myButtons As New List(Of Button)
    Private _myLabels As New List(Of Label)
    Private _myPrintAccessKey As List(Of String) = New List(Of String)
    ''' <summary>簡易検索アイコン表示フラグ</summary>
    Private _SearchButtonVisible As Boolean = False

#End Region

#Region "変数"
    Protected IsUpdForm As Boolean = True
    Protected _hasQRCodeImage As Boolean = True
#End Region
#Region "プロパティ"
#End Region
    ''' <summary>
    ''' プロパティを設定
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public WriteOnly Property SetVisibleSearchButton As Boolean
        Set(ByVal value As Boolean)
            _SearchButtonVisible = value
            ' Applied at once so a change after load shows immediately; OnLoad applies the flag
            ' again for values set before load.
            SetSearchControl()
        End Set
    End Property

    Protected Overrides Sub OnLoad(e As EventArgs)

        ' In the designer the lists stay empty, which makes the Resize handler exit early.
        If Not Me.DesignMode Then

            'ファンクションボタンとラベルを配置
            _myButtons.Add(btnFnc01)
            _myButtons.Add(btnFnc02)
            _myButtons.Add(btnFnc03)
            _myButtons.Add(btnFnc04)
            _myButtons.Add(btnFnc05)
            _myButtons.Add(btnFnc06)
            _myButtons.Add(btnFnc07)
            _myButtons.Add(btnFnc08)
            _myButtons.Add(btnFnc09)
            _myButtons.Add(btnFnc10)
            _myButtons.Add(btnFnc11)
            _myButtons.Add(btnFnc12)
            _myButtons.Add(btnFnc21)

            _myLabels.Add(lblFnc01)
            _myLabels.Add(lblFnc02)
            _myLabels.Add(lblFnc03)
            _myLabels.Add(lblFnc04)
            _myLabels.Add(lblFnc05)
            _myLabels.Add(lblFnc06)
            _myLabels.Add(lblFnc07)
            _myLabels.Add(lblFnc08)
            _myLabels.Add(lblFnc09)
            _myLabels.Add(lblFnc10)
            _myLabels.Add(lblFnc11)
            _myLabels.Add(lblFnc12)
            _myLabels.Add(lblFnc21)

        End If

        'プロパティのフラグに従い、表示/非表示状態を変える
        SetSearchControl()

        ' The base call raises Load, so Load handlers already see the filled lists.
        MyBase.OnLoad(e)

    End Sub

    Private Sub FormExMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Resize can fire before OnLoad fills the lists; this exit also prevents dividing by zero
        ' below.
        If Me.DesignMode OrElse _myButtons.Count = 0 Then
            Exit Sub
        End If

        Dim n As Integer = _myButtons.Count
        ' Four group margins cover the leading margin and the three gaps between groups. For
        ' example, a panel width of 800 gives w=776 and d=59, with a remainder of 9.
        Dim w As Integer = pnlButtons.Width - (BTN_GROUP_MARGIN * 4) - (BTN_MARGIN * 2)
        Dim d As Integer = w \ n
        Dim a As Integer = 0
        ' A remainder of 0 or 1 leaves a at 0; a larger remainder sets a to its parity, so the
        ' remainder of 9 shifts the row 1 px to the right.
        If w Mod n > 1 Then
            a += w Mod n
            a = a Mod 2
        End If

        ' 各ボタンとラベルを同じ幅に設定
        Dim x As Integer = BTN_GROUP_MARGIN + a

        For idx As Integer = 0 To n - 1
            _myButtons(idx).Width = d
            ' Each label is 2 px narrower and 1 px further right, so it sits inside its button's
            ' column.
            _myLabels(idx).Width = d - 2
            _myButtons(idx).Left = x
            _myLabels(idx).Left = x + 1
            x += d
            Select Case idx
                ' A group gap follows the 4th, 8th and 12th buttons. With d=59 and a start of 7,
                ' the buttons sit at 7, 66, 125 and 184, and the 5th at 249.
                Case 3, 7, 11
                    x += BTN_GROUP_MARGIN
                Case Else
                    x += BTN_MARGIN
            End Select
        Next

        Me.Refresh()
    End Sub

    Private Sub FormExMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The shown, cleared and closing handlers each log the form caption and Name as
        ' parameters.
        Dim colParam = LogWriterUtility.LogAdd("画面名", MyBase.Text, Nothing)
        colParam = LogWriterUtility.LogAdd("画面ID", MyBase.Name, colParam)
        LogWriterUtility.LogInfo("画面が閉じられました。", colParam)
    End Sub

    Private Sub FormExMain_MyControlCleared(sender As Object, e As MyControlClearedEventArgs) Handles Me.MyControlCleared
        Dim colParam = LogWriterUtility.LogAdd("画面名", MyBase.Text, Nothing)
        colParam = LogWriterUtility.LogAdd("画面ID", MyBase.Name, colParam)
        LogWriterUtility.LogInfo("画面がクリアされました。", colParam)
    End Sub

    ''' <summary>
    ''' Shown（開く）のイベント処理
    ''' ログにメッセージ出力する。
    ''' </summary>
    ''' <param name="sender">イベント発生媒体のインスタンス</param>
    ''' <param name="e">イベント変数</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub FormExMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim colParam = LogWriterUtility.LogAdd("画面名", MyBase.Text, Nothing)
        colParam = LogWriterUtility.LogAdd("画面ID", MyBase.Name, colParam)
        LogWriterUtility.LogInfo("画面が起動されました。", colParam)

    End Sub

    ''' <summary>
    ''' プロパティのフラグに従い、表示/非表示状態を変える
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSearchControl()
        Me.lblSearchInfo1.Visible = _SearchButtonVisible
        Me.lblSearchInfo2.Visible = _SearchButtonVisible
        ' A visible label is raised in z-order so other controls do not cover it.
        If _SearchButtonVisible = True Then
            Me.lblSearchInfo1.BringToFront()
            Me.lblSearchInfo2.BringToFront()
        Else
            Me.lblSearchInfo1.SendToBack()
            Me.lblSearchInfo2.SendToBack()
        End If
    End Sub
End Class
