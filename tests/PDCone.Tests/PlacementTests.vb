Public Class PlacementTests
    Private Shared Function PlaceOn(ByVal Records As String, ByVal Space As Double) As String()
        Saved.IsActive = True
        Saved.Space = Space
        Saved.Radius = 0.5
        Using Form = Open("level A;style S1;active A 1 S1 0 0 0;" & Records)
            Return Place(Form)
        End Using
    End Function

    <Fact>
    Public Sub PlacesCirclesAlongALine()
        Dim Printed = PlaceOn("line 0,0 10,0", 3)
        Assert.Equal("0,0 3.333,0 6.667,0 10,0", Centres(Printed))
        Assert.All(Circles(Printed), Sub(c) Assert.Equal("0.5", c(1)))
        Assert.Contains("message: 4個のコーンを配置しました", Printed)
    End Sub

    <Theory>
    <InlineData("shape 0,0 4,0 4,4 0,4 0,0", 2, "0,0 2,0 4,0 4,2 4,4 2,4 0,4 0,2")>
    <InlineData("complexstring 0,0 4,0 | 4,0 4,4", 2, "0,0 2,0 4,0 4,0 4,2 4,4")>
    <InlineData("complexshape 0,0 4,0 | 4,0 4,4 | 4,4 0,0", 4, "0,0 4,0 4,4")>
    <InlineData("ellipse 9,9 1;line 0,0 2,0", 1, "0,0 1,0 2,0")>
    <InlineData("line 0,0 7.5,0", 3, "0,0 3.75,0 7.5,0")>
    Public Sub FollowsTheRulesOfEachElement(ByVal Records As String, ByVal Space As Double, ByVal Expected As String)
        Assert.Equal(Expected, Centres(PlaceOn(Records, Space)))
    End Sub

End Class
