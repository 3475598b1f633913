Imports System.Windows.Forms
Imports DravaLia.Forms

''' <summary>Builds and shows a real FormExBase holding the given controls (tab order as given).</summary>
Friend Module Part2Helpers
    Function ShowForm(ParamArray ctls As Control()) As FormExBase
        Dim f As New FormExBase With {.Name = "P2Form", .KeyPreview = True, .ClientSize = New Size(640, 480)}
        Dim y As Integer = 5
        For i As Integer = 0 To ctls.Length - 1
            ctls(i).TabIndex = i
            ctls(i).Location = New Point(5, y)
            y += ctls(i).Height + 5
            f.Controls.Add(ctls(i))
        Next
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Function NewText(name As String, Optional viewName As String = "") As TextBoxExBase
        Dim t As New TextBoxExBase With {.Name = name}
        t.ControlSetting.ViewItemName = viewName
        Return t
    End Function
End Module

''' <summary>
''' While alive, answers every modal window (message box, dialog) that appears: clicks the button
''' with the given text, or runs the given action. The message box texts seen are kept.
''' </summary>
Friend Class ModalCloser
    Implements IDisposable

    Private WithEvents _timer As New Timer With {.Interval = 30}
    Private ReadOnly _act As Action(Of Form)
    Public ReadOnly Texts As New List(Of String)

    Public Sub New(act As Action(Of Form))
        _act = act
        _timer.Start()
    End Sub

    Public Sub New(buttonText As String)
        Me.New(Sub(f) ClickButton(f, buttonText))
    End Sub

    Public Shared Sub ClickButton(f As Form, text As String)
        Dim b = f.Controls.OfType(Of Button)().FirstOrDefault(Function(x) x.Text = text)
        If b Is Nothing Then f.Close() Else b.PerformClick()
    End Sub

    ''' <summary>Mono's file dialogs: types the path into the file name box and presses the accept button.</summary>
    Public Shared Sub AcceptFile(f As Form, path As String)
        Dim cb = f.Controls.OfType(Of ComboBox)().OrderBy(Function(c) c.TabIndex).FirstOrDefault()
        If cb IsNot Nothing Then cb.Text = path
        Dim b = f.Controls.OfType(Of Button)().FirstOrDefault(Function(x) x.Text = "Save" OrElse x.Text = "Open" OrElse x.Text = "OK")
        If b Is Nothing Then f.Close() Else b.PerformClick()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs) Handles _timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal OrElse Not f.Visible Then Continue For
            Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Texts.Add(If(fi Is Nothing, f.Text, CStr(fi.GetValue(f))))
            _act(f)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
    End Sub
End Class

''' <summary>Shared information whose data root is a test folder.</summary>
Friend Class Part2SharedInfo
    Inherits DravaLia.MyApplication.SharedInformationBase
    Private ReadOnly _root As String
    Public Sub New(root As String)
        _root = root
    End Sub
    Public Overrides Function GetAppDataRoot() As String
        Return _root
    End Function
    Public Overrides Function GetUserSettingPath() As String
        Return _root
    End Function
End Class
