Imports System.IO
Imports Xunit

Public Class AppTests
    ' Runs the app on the given lines of input; returns its output.
    Private Shared Function Run(ParamArray taps As String()) As String
        Dim output As New StringWriter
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
End Class
