Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs ScVersionUpForAWS's Sub Main (MainModule.Main) in this process, so that this process's
''' command line is the program's command line. The test driver named in SCVERUP_DRIVER (a Public
''' Sub of ScVersionUpForAWS.Tests.Drivers) runs on a thread of its own to work the windows.
''' </summary>
Module Host
    <STAThread>
    Sub Main()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim driver As String = Environment.GetEnvironmentVariable("SCVERUP_DRIVER")
        If Not String.IsNullOrEmpty(driver) Then
            Dim sub1 As MethodInfo = Assembly.LoadFrom(Path.Combine(dir, "ScVersionUpForAWS.Tests.dll")).GetType("ScVersionUpForAWS.Tests.Drivers").GetMethod(driver)
            Dim th As New Thread(Sub() sub1.Invoke(Nothing, Nothing)) With {.IsBackground = True}
            th.Start()
        End If
        Assembly.LoadFrom(Path.Combine(dir, "ScVersionUpForAWS.exe")).GetType("SmartCatTools.MainModule").
            GetMethod("Main", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(Nothing, Nothing)
    End Sub
End Module
