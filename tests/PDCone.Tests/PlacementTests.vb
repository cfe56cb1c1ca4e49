''' <summary>
''' Places circles through the main window's execute button on small designs and checks the printed
''' centres, radius, count message and symbology. PlaceOn gives each design level A, style S1 and an
''' active record, so every placement has valid symbology.
''' </summary>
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
        ' A 10-long line at spacing 3 is expected to get four centres 3.333 apart: three equal
        ' gaps, not gaps of exactly 3.
        Assert.Equal("0,0 3.333,0 6.667,0 10,0", Centres(Printed))
        Assert.All(Circles(Printed), Sub(c) Assert.Equal("0.5", c(1)))
        Assert.Contains("message: 4個のコーンを配置しました", Printed)
    End Sub

    <Theory>
    <InlineData("shape 0,0 4,0 4,4 0,4 0,0", 2, "0,0 2,0 4,0 4,2 4,4 2,4 0,4 0,2")>
    <InlineData("complexstring 0,0 4,0 | 4,0 4,4", 2, "0,0 2,0 4,0 4,2 4,4")>
    <InlineData("complexshape 0,0 4,0 | 4,0 4,4 | 4,4 0,0", 4, "0,0 4,0 4,4")>
    <InlineData("ellipse 9,9 1;line 0,0 2,0", 1, "0,0 1,0 2,0")>
    <InlineData("complexstring 0,0 4,0 | arc 4,0 1;line 0,0 2,0", 1, "0,0 1,0 2,0")>
    <InlineData("line 0,0 7.5,0", 3, "0,0 3.75,0 7.5,0")>
    Public Sub FollowsTheRulesOfEachElement(ByVal Records As String, ByVal Space As Double, ByVal Expected As String)
        ' In the rows that start with a circle, or with a complex string holding an arc, the
        ' expected centres lie only on the line after it. At spacing 3, a 7.5 line gets two gaps
        ' of 3.75.
        Assert.Equal(Expected, Centres(PlaceOn(Records, Space)))
    End Sub

    <Theory>
    <InlineData(False, "B 7 S2 3 1 5")>
    <InlineData(True, "A ByLevel S1 ByCell 2 9")>
    Public Sub CirclesCarryTheChosenOrTheActiveSymbology(ByVal IsActive As Boolean, ByVal Expected As String)
        Saved.IsActive = IsActive
        Saved.Level = "B"
        Saved.Color = "7"
        Saved.LStyle = "S2"
        Saved.Weight = "3"
        Saved.FillMode = "べた塗り"
        Saved.FillColor = "5"
        Using Form = Open("level A;level B;style S1;style S2;active A ByLevel S1 ByCell 2 9;line 0,0 2,0")
            Dim Placed = Circles(Place(Form))
            Assert.NotEmpty(Placed)
            ' Skip(2) drops the centre and radius, leaving level, colour, style, weight, fill mode
            ' and fill colour. The saved べた塗り is expected as fill mode 1.
            Assert.All(Placed, Sub(c) Assert.Equal(Expected, String.Join(" ", c.Skip(2))))
        End Using
    End Sub
End Class
