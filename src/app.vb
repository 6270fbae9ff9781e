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
        ' Mono's WCF client waits on the calling thread for callbacks that it posts to that thread's
        ' synchronization context, so a service call made by a window would now and then sit out its
        ' whole timeout: there the windows' thread gets no such context.
        System.Windows.Forms.WindowsFormsSynchronizationContext.AutoInstall = (Environment.OSVersion.Platform = PlatformID.Win32NT)
        System.Windows.Forms.Application.Run(New fSplash())

    End Sub

End Module
