' What the XAML compiler makes of MainPage.xaml.
Partial Class MainPage
    Friend myMap As Bing.Maps.Map

    Private Sub InitializeComponent()
        myMap = New Bing.Maps.Map
        Content = myMap
    End Sub
End Class
