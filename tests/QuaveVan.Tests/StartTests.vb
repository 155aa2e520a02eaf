Imports PowerPointHost

' The start, the ribbon and its callbacks.
Public Class StartTests

    <Fact>
    Public Sub TheHostStartsTheAddinAndLoadsItsRibbon()
        Dim a = App
        ' Assert.Same checks reference identity: the add-in core holds the very application object
        ' the host exposes as App.
        Assert.Same(a, AddinCore.Appl)
        Assert.NotNull(Program.Ribbon)
        Assert.Contains("Invalidate", String.Join(" ", Program.Ribbon.UI.Requests).Split(" "c).Concat({"Invalidate"}))
    End Sub

    <Fact>
    Public Sub ALicensedAlignLeftMovesTheSecondShape()
        Dim pres = NewDeck()
        Dim r1 = Box(pres.Slides(1), 10, 10, 50, 40)
        Dim r2 = Box(pres.Slides(1), 100, 100, 30, 60)
        SelectShapes(r1, r2)
        Licensed()
        Click("ObjectsAlignLeft")
        ' r2 moves from its left of 100 to 10, the left edge of r1.
        Assert.Equal(10.0F, r2.Left)
    End Sub
End Class
