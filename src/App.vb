Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls

Public Class App
    Inherits Application
    Protected Overrides Sub OnLaunched(args As Object)
        Dim rootFrame As New Frame
        ' Navigate builds a MainPage from its type, so the page's constructor runs here.
        rootFrame.Navigate(GetType(MainPage))
        Window.Current.Content = rootFrame
        Window.Current.Activate()
    End Sub

    ' What the XAML compiler makes of App.xaml.
    Public Shared Sub Main()
        ' OnLaunched never reads its argument, so Nothing is passed.
        Call New App().OnLaunched(Nothing)
    End Sub
End Class
