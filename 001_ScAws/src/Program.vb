''' <summary>
''' Starts the ScAws form. Its ReturnValue ("0" success, "1" failure) becomes the process exit
''' code, for the programs that run this one from the command line.
''' </summary>
Module Program
    <STAThread>
    Function Main() As Integer
        Application.EnableVisualStyles()
        Dim frm As New ScAws
        Application.Run(frm)
        Return CInt(frm.ReturnValue)
    End Function
End Module
