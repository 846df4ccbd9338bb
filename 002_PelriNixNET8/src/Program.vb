Module Program
    <STAThread>
    Sub Main()
        ' Windows scales the whole window as a bitmap, keeping the pixel layout fixed.
        Application.SetHighDpiMode(HighDpiMode.DpiUnaware)
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(New Form1())
    End Sub
End Module
