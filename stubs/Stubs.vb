' A plain stand-in for the Windows 8 XAML framework and shell and the Bing Maps control, which don't
' run here: only what the app calls. The window is a text host.
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Media
Imports Windows.UI.Xaml.Navigation

Namespace Windows.UI
Public Enum Colors
    Crimson
    Navy
    Pink
End Enum
End Namespace

Namespace Windows.UI.Xaml
Public Enum Visibility
    Visible
    Collapsed
End Enum

Public Class Thickness
    Public Sub New(uniformLength As Double)
    End Sub
End Class

Public Class RoutedEventArgs
End Class

Public Class UIElement
    Public Visibility As Visibility, Background As SolidColorBrush
    Public Event Tapped()
    Friend Parent As UIElement, Position As Bing.Maps.Location
    Friend Overridable Function Line() As String
        Return Nothing
    End Function

    Friend Overridable Sub Show(shown As List(Of UIElement))
        If Visibility = Visibility.Collapsed Then Return
        shown.Add(Me)
        Console.WriteLine($"{shown.Count}: {Line()}")
    End Sub

    ' A tap bubbles up the tree.
    Friend Overridable Sub Tap()
        RaiseEvent Tapped()
        Parent?.Tap()
    End Sub
End Class

Public MustInherit Class Application
    Protected MustOverride Sub OnLaunched(args As Object)
End Class

Public Class Window
    Public Shared Current As New Window
    Public Content As UIElement
    ''' <summary>
    ''' This loops, printing the tree and tapping the element numbered by each input line until
    ''' input ends, whereas the WinRT Activate brings the window forward and returns.
    ''' </summary>
    Public Sub Activate()
        Do
            Dim shown As New List(Of UIElement), n As Integer
            Content.Show(shown)
            Dim input = Console.ReadLine()
            If input Is Nothing Then Return
            If Integer.TryParse(input, n) Then shown.ElementAtOrDefault(n - 1)?.Tap()
        Loop
    End Sub
End Class
End Namespace

Namespace Windows.UI.Xaml.Media
Public Class SolidColorBrush
    ''' <summary>
    ''' The colour is ignored here, whereas a WinRT brush keeps it as its Color.
    ''' </summary>
    Public Sub New(color As Colors)
    End Sub
End Class
End Namespace

Namespace Windows.UI.Xaml.Navigation
Public Class NavigationEventArgs
End Class
End Namespace

Namespace Windows.UI.Xaml.Controls
Public Class Canvas
    ''' <summary>
    ''' This does nothing, whereas WinRT sets the element's z-order.
    ''' </summary>
    Public Shared Sub SetZIndex(element As UIElement, value As Integer)
    End Sub
End Class

Public Class Panel
    Inherits UIElement
    Public Children As New List(Of UIElement)
    Friend Overrides Sub Show(shown As List(Of UIElement))
        If Visibility = Visibility.Collapsed Then Return
        For Each child In Children
            child.Parent = Me
            child.Show(shown)
        Next
    End Sub
End Class

Public Class StackPanel
    Inherits Panel
End Class

Public Class Page
    Inherits UIElement
    Public Content As UIElement
    Protected Friend Overridable Sub OnNavigatedTo(e As NavigationEventArgs)
    End Sub
End Class

Public Class Frame
    Inherits Panel
    Public Sub Navigate(sourcePageType As Type)
        Dim page As Page = Activator.CreateInstance(sourcePageType)
        Children.Add(page.Content)
        page.OnNavigatedTo(New NavigationEventArgs)
    End Sub
End Class

Public Class TextBlock
    Inherits UIElement
    Public Text As String, Padding As Thickness, Foreground As SolidColorBrush, FontSize As Double
    Friend Overrides Function Line() As String
        Return Text
    End Function
End Class

Public Class Button
    Inherits UIElement
    Public Content, Tag As Object
    Public Event Click(sender As Object, e As RoutedEventArgs)
    Friend Overrides Function Line() As String
        Return $"[{Content}]"
    End Function

    Friend Overrides Sub Tap()
        RaiseEvent Click(Me, New RoutedEventArgs)
    End Sub
End Class
End Namespace

Namespace Bing.Maps
Public Class Location
    Public Latitude, Longitude As Double
    Public Sub New(latitude As Double, longitude As Double)
        Me.Latitude = latitude
        Me.Longitude = longitude
    End Sub
End Class

Public Class MapLayer
    Public Shared Sub SetPosition(element As UIElement, location As Location)
        element.Position = location
    End Sub
End Class

Public Class Map
    Inherits Panel
    Public ZoomLevel As Double, Center As Location
    Friend Overrides Sub Show(shown As List(Of UIElement))
        Console.WriteLine($"Map zoom {ZoomLevel} centre {Center.Latitude},{Center.Longitude}")
        MyBase.Show(shown)
    End Sub
End Class

Public Class Pushpin
    Inherits UIElement
    Public Text As String
    Friend Overrides Function Line() As String
        Return $"Pushpin {Text} at {Position.Latitude},{Position.Longitude}"
    End Function
End Class
End Namespace

Namespace Windows.System
Public Class Launcher
    ''' <summary>
    ''' This only prints the URI and always returns True, unlike Windows, which opens it in the
    ''' default handler.
    ''' </summary>
    Public Shared Function LaunchUriAsync(uri As Uri) As Task(Of Boolean)
        Console.WriteLine($"Launch {uri.AbsoluteUri}")
        Return Task.FromResult(True)
    End Function
End Class
End Namespace
