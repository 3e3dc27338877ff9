' What the XAML compiler would generate from App.xaml and MainPage.xaml.
Partial Class App
    Shared Sub Main()
        Start(Function(p) New App())
    End Sub
End Class

Partial Class MainPage
    Private AppBar1 As WinRTXamlToolkit.Controls.CustomAppBar
    Private WebBrowser1 As WinRTXamlToolkit.Controls.WebBrowser

    Private Sub InitializeComponent()
        Windows.UI.Xaml.Application.LoadComponent(Me, New Uri("ms-appx:///MainPage.xaml"))
        AppBar1 = FindName("AppBar1")
        WebBrowser1 = FindName("WebBrowser1")
    End Sub
End Class
