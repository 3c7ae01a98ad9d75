''' <summary>
''' Starts the program by handing control to MainForm.StartApplication on a single-threaded
''' apartment.
''' </summary>
Module Startup

    <STAThread()> _
    Sub Main()
        MainForm.StartApplication()
    End Sub

End Module
