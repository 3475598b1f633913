Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Amazon.S3
Imports Amazon.S3.Model

''' <summary>
''' Buckets on the local S3 server (the SDK reads AWS_ENDPOINT_URL_S3), and the ScAws form driven
''' as a user drives it.
''' </summary>
Friend Module TestHelper
    Friend ReadOnly S3 As New AmazonS3Client("testing", "testing", New AmazonS3Config())

    ''' <summary>A new bucket holding one object per key, each object's content being its key.</summary>
    Function NewBucket(ParamArray keys() As String) As String
        Dim name = "scaws-" & Guid.NewGuid().ToString("N").Substring(0, 12)
        S3.PutBucket(name)
        For Each k In keys
            S3.PutObject(New PutObjectRequest With {.BucketName = name, .Key = k, .ContentBody = k})
        Next
        Return name
    End Function

    Function Keys(bucket As String) As List(Of String)
        Return S3.ListObjectsV2(New ListObjectsV2Request With {.BucketName = bucket}).S3Objects.Select(Function(o) o.Key).ToList()
    End Function

    Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "scaws-" & Guid.NewGuid().ToString("N"))).FullName
    End Function

    Function NewFile(name As String, text As String) As String
        Dim p = Path.Combine(NewFolder(), name)
        File.WriteAllText(p, text)
        Return p
    End Function

    Function Ctl(Of T As Control)(frm As Form, name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Clicks the mode radios, then types the S3 boxes and the other boxes (name, text, ...).</summary>
    Sub Fill(frm As Form, bucket As String, key As String, radios As String(), ParamArray boxes() As String)
        For Each r In radios
            Ctl(Of RadioButton)(frm, r).PerformClick()
        Next
        Ctl(Of TextBox)(frm, "txtAccessKey").Text = "testing"
        Ctl(Of TextBox)(frm, "txtSecretKey").Text = "testing"
        Ctl(Of TextBox)(frm, "txtBucketName").Text = bucket
        Ctl(Of TextBox)(frm, "txtKey").Text = key
        For i = 0 To boxes.Length - 1 Step 2
            Ctl(Of TextBox)(frm, boxes(i)).Text = boxes(i + 1)
        Next
    End Sub

    ''' <summary>
    ''' Shows ScAws, lets fill type into it and presses 実行. Every message box the run shows is
    ''' closed; their texts are returned in order.
    ''' </summary>
    Function RunForm(fill As Action(Of Form), ByRef returnValue As String) As List(Of String)
        Dim shown As New List(Of String), rv As String = Nothing, err As Exception = Nothing
        Dim th As New Thread(
            Sub()
                Try
                    Using frm As New Sc_Aws.ScAws, closer As New Windows.Forms.Timer With {.Interval = 200}
                        AddHandler closer.Tick,
                            Sub()
                                For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                    shown.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                    box.Close()
                                Next
                            End Sub
                        closer.Start()
                        frm.Show()
                        ' The runner's own command line makes Load start a run with the designer values.
                        shown.Clear()
                        fill(frm)
                        Ctl(Of Button)(frm, "btnRun").PerformClick()
                        rv = frm.ReturnValue
                    End Using
                Catch ex As Exception
                    err = ex
                End Try
            End Sub)
        th.SetApartmentState(ApartmentState.STA)
        th.Start()
        th.Join()
        If err IsNot Nothing Then Throw New Exception("The form run failed.", err)
        returnValue = rv
        Return shown
    End Function
End Module

''' <summary>Finds the top-level windows of the X display and asks one to close, as a window manager does.</summary>
Friend Class X11
    <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XDefaultRootWindow(d As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XQueryTree(d As IntPtr, w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef n As Integer) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XFetchName(d As IntPtr, w As IntPtr, ByRef name As IntPtr) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XInternAtom(d As IntPtr, name As String, onlyIfExists As Boolean) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XSendEvent(d As IntPtr, w As IntPtr, propagate As Boolean, mask As IntPtr, ByRef ev As ClientMessage) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XFlush(d As IntPtr) As Integer
    End Function

    <StructLayout(LayoutKind.Sequential, Size:=192)>
    Private Structure ClientMessage
        Public Type As Integer, Serial As IntPtr, SendEvent As Integer, Display As IntPtr, Window As IntPtr, MessageType As IntPtr, Format As Integer, Data0 As IntPtr
    End Structure

    Private Shared ReadOnly Dpy As IntPtr = XOpenDisplay(IntPtr.Zero)

    ''' <summary>The named top-level windows, by id.</summary>
    Shared Function Windows() As Dictionary(Of IntPtr, String)
        Dim result As New Dictionary(Of IntPtr, String), root, parent, children As IntPtr, n As Integer
        XQueryTree(Dpy, XDefaultRootWindow(Dpy), root, parent, children, n)
        For i = 0 To n - 1
            Dim w = Marshal.ReadIntPtr(children, i * IntPtr.Size), name As IntPtr
            If XFetchName(Dpy, w, name) <> 0 Then result(w) = Marshal.PtrToStringAnsi(name)
        Next
        Return result
    End Function

    ''' <summary>Sends WM_DELETE_WINDOW, the close request of the title bar's close button.</summary>
    Shared Sub Close(w As IntPtr)
        Dim ev As New ClientMessage With {.Type = 33, .Window = w, .Format = 32,
            .MessageType = XInternAtom(Dpy, "WM_PROTOCOLS", False), .Data0 = XInternAtom(Dpy, "WM_DELETE_WINDOW", False)}
        XSendEvent(Dpy, w, False, IntPtr.Zero, ev)
        XFlush(Dpy)
    End Sub
End Class
