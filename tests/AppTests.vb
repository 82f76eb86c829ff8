Imports System.IO
Imports Xunit

Public Class AppTests
    ' Runs the app on the given lines of input; returns its output.
    Private Shared Function Run(ParamArray taps As String()) As String
        Dim output As New StringWriter
        ' When the joined lines run out, ReadLine gives Nothing and Activate returns, letting Main
        ' finish.
        Console.SetIn(New StringReader(String.Join(vbLf, taps)))
        Console.SetOut(output)
        Win8_Michitomo.App.Main()
        Return output.ToString()
    End Function

    <Fact>
    Public Sub StartCentresOnTheLastTempleWithAPinForEach()
        Assert.Equal("Map zoom 8 centre 34.1472,134.4681
1: Pushpin 1 at 34.1597,134.5031
2: Pushpin 2 at 34.159,134.4908
3: Pushpin 3 at 34.1472,134.4681
", Run())
    End Sub

    <Fact>
    Public Sub APinOpensOnlyItsCardAndATapOnItClosesIt()
        ' Each screen starts with the Map line, so rounds(1) is the first screen, rounds(2)
        ' follows the first tap and rounds(3) follows the second.
        Dim rounds = Run("2", "2").Split("Map")
        Assert.Contains("2: 2番札所=極楽寺" & vbCrLf & "所在地=徳島県鳴門市大麻町檜" & vbLf & "3: [検索]", rounds(2))
        ' One occurrence of that text means only one card is open.
        Assert.Equal(2, rounds(2).Split("番札所").Length)
        Assert.Equal(rounds(1), rounds(3))
    End Sub

    <Fact>
    Public Sub SearchLaunchesBingForTheTemplesName()
        Assert.Contains("Launch http://www.bing.com/search?q=%E9%87%91%E6%B3%89%E5%AF%BA" & vbLf, Run("3", "4"))
    End Sub
End Class
