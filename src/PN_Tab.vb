''' <summary>
''' TabControl whose tabs have a fixed size, so that fPrincipal_Load's ItemSize of 1 x 1 hides
''' the tab headers; btnMenuH switches the pages instead.
''' </summary>
Public Class PN_Tab
    Inherits TabControl

    Public Sub New()
        SizeMode = TabSizeMode.Fixed
    End Sub
End Class
