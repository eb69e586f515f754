Module Startup
    <STAThread()>
    Public Sub Main()
        Application.EnableVisualStyles()
        ' Must run before any window is created, so before Form1 is first touched.
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(My.Forms.Form1)
    End Sub
End Module
