' Puts one crimson pushpin and one hidden pink info card on the map for each 札所 element in the
' loaded XML, placing both at that element's latitude and longitude. Tapping a pin shows its card,
' and tapping the card hides it again. Each card's search button stores the entry's position in
' the sequence. The click handler uses that position to find the same element in the stored
' document, then opens a Bing search for that element's text.
Imports System.Xml.Linq
Imports Bing.Maps
Imports Windows.UI
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Controls.Primitives
Imports Windows.UI.Xaml.Media
Imports Windows.UI.Xaml.Input
Imports Windows.UI.Xaml.Navigation



Public NotInheritable Class MainPage
    Inherits Page
    ''' <summary>
    ''' Goes up by one for each entry, so later cards get a higher z-index than earlier ones.
    ''' </summary>
    Private zIndexNo As Integer = 0
    ''' <summary>
    ''' Counts entries in the same order that Descendants returns them, so each button's tag matches
    ''' its element; for example, the third entry gets the tag "2".
    ''' </summary>
    Private Index As Integer = 0
    Private xmldoc As XElement
    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Protected Overrides Sub OnNavigatedTo(e As NavigationEventArgs)
        myMap.ZoomLevel = 8                                                         '中心となるZoomLevelを指定
        xmldoc = XElement.Load("michitomo.xml")                                     'ろーど

        Dim Lat As String = String.Empty
        Dim Lng As String = String.Empty
        Dim number As String = String.Empty
        For Each Element As XElement In xmldoc.Descendants("札所")
            zIndexNo += 1
            Lat = Element.Attribute("緯度").Value           'エレメントの中の緯度経度の数値を文字型で取得
            Lng = Element.Attribute("経度").Value
            number = Element.Attribute("番号").Value

            Dim pin As New Pushpin
            pin.Background = New SolidColorBrush(Colors.Crimson)
            pin.Text = number
            ' This is reassigned on every pass, so the map ends up centred on the last entry.
            myMap.Center = New Location(Lat, Lng)
            Dim dialog As New StackPanel
            Canvas.SetZIndex(dialog, zIndexNo)
            dialog.Background = New SolidColorBrush(Colors.Pink)
            dialog.Visibility = Visibility.Collapsed

            Dim Txt As New TextBlock
            Txt.Padding = New Thickness(5)
            Txt.Text = number & "番札所=" & Element.Value & vbCrLf & "所在地=" & Element.Attribute("所在地").Value
            Txt.Foreground = New SolidColorBrush(Colors.Navy)
            Txt.FontSize = 20


            ' The position is stored as a string, and SearchButton_Click converts it back to an
            ' Integer.
            Dim btn As New Button With {.Background = New SolidColorBrush(Colors.Navy), .Content = "検索", .Tag = Index.ToString}

            dialog.Children.Add(Txt)
            dialog.Children.Add(btn)

            MapLayer.SetPosition(dialog, New Location(Lat, Lng))                                       'set
            myMap.Children.Add(dialog)

            MapLayer.SetPosition(pin, New Location(Lat, Lng))
            myMap.Children.Add(pin)

            Index += 1
            AddHandler btn.Click, AddressOf SearchButton_Click
            ' Each lambda captures this pass's dialog, so a pin opens only its own card;
            ' tapping the card hides it.
            AddHandler pin.Tapped, Sub() dialog.Visibility = Visibility.Visible
            AddHandler dialog.Tapped, Sub() dialog.Visibility = Visibility.Collapsed
        Next
    End Sub

    Private Async Sub SearchButton_Click(mySender As Object, myArgs As RoutedEventArgs)

        Dim index As Integer = CType(DirectCast(mySender, Button).Tag, Integer)
        ' Walks the same Descendants sequence again, so the tag picks out the element whose button
        ' was clicked.
        Dim query As String = xmldoc.Descendants("札所").ElementAtOrDefault(index).Value
        ' EscapeDataString percent-encodes the Japanese text so it is valid in the query string.
        Dim site As Uri = New Uri("http://www.bing.com/search?q=" & System.Uri.EscapeDataString(query))
        Await Windows.System.Launcher.LaunchUriAsync(site)
    End Sub
End Class
