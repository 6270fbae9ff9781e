Module app
	Private Enum DpiAwareness
		None = 0
		SystemAware = 1
		PerMonitorAware = 2
	End Enum
	Private Declare Function SetProcessDpiAwareness Lib "Shcore.dll" (ByVal PROCESS_DPI_AWARENESS As Integer) As Integer

    <STAThread>
    Public Sub Main()
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then SetProcessDpiAwareness(DpiAwareness.PerMonitorAware)
        System.Windows.Forms.Application.Run(New fSplash())

    End Sub

End Module
