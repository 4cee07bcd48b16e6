Module Program
    ''' <summary>
    '''  The main entry point for the application.
    ''' </summary>
    <STAThread>
    Public Sub Main()
        ' To customize application configuration such as set high DPI settings or default font,
        ' see https://aka.ms/applicationconfiguration.
        System.Windows.Forms.Application.EnableVisualStyles()
        ' This must run before any window is created.
        System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

        'loads from ini
        Settings.LoadFromIni(Nothing)

        Dim args() As String = Environment.GetCommandLineArgs()

        ' The args include the program path at index 0.
        Application.Run(New StartupContext(args))


    End Sub
End Module
