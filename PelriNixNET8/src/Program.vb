''' <summary>
''' Starts the app DPI-unaware on .NET 5 or later, with visual styles, running Principal as its main
''' form.
''' </summary>
Module Program
    <STAThread>
    Sub Main()
#If NET5_0_OR_GREATER Then
        Application.SetHighDpiMode(HighDpiMode.DpiUnaware)
#End If
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(New Principal())
    End Sub
End Module
