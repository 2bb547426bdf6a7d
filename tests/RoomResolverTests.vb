Imports GARTERO.Shared.CAD.RoomResolver
Imports GARTERO.Shared.CAD.RoomResolver.Model
Imports GARTERO.Shared.Drawing

''' <summary>Job G7: the room resolver over a LineSet of walls.</summary>
Public Class RoomResolverTests

    ''' <summary>One wall per four numbers (x1, y1, x2, y2), each its own reference; reversed draws every wall the other way.</summary>
    Private Shared Function Walls(reversed As Boolean, ParamArray c As Double()) As LineSet
        Dim ls As New LineSet("walls")
        For i = 0 To c.Length - 1 Step 4
            If reversed Then
                ls.Add(i, c(i + 2), c(i + 3), c(i), c(i + 1), ExternalSideEnum.Left, ValidSidesEnum.Internal)
            Else
                ls.Add(i, c(i), c(i + 1), c(i + 2), c(i + 3), ExternalSideEnum.Right, ValidSidesEnum.Internal)
            End If
        Next
        Return ls
    End Function

    <Fact>
    Public Sub G7_Resolver_SplitRectangle_SeedsStepsAndGrid()
        Dim walls = RoomResolverTests.Walls(False, 0, 0, 5000, 0, 5000, 0, 5000, 4000, 5000, 4000, 0, 4000, 0, 4000, 0, 0)
        walls.Add(99, 2500, 0, 2500, 4000, ExternalSideEnum.Right, ValidSidesEnum.Both)
        Dim r As New Resolver(walls)
        For Each seed In {New Point2D(1000, 2000), New Point2D(4000, 1000)}
            Assert.Equal(Resolver.ResolveStateEnum.Stopped, r.Start(seed))
            Assert.Equal(10000000.0, r.Rooms.Single().GetArea(), 0)
            Assert.True(r.Rooms.Single().IsPointInside(seed))
        Next

        ' Stepping: pause after the ray, walk on one wall at a time, step back once, then finish.
        Assert.Equal(Resolver.ResolveStateEnum.Paused, r.Start(New Point2D(1000, 2000), 1))
        Assert.Single(r.GetCurrentLineSegs())
        Assert.Equal(Resolver.ResolveStateEnum.Paused, r.Next())
        Assert.Equal(Resolver.ResolveStateEnum.Paused, r.Next())
        Assert.Equal(3, r.GetCurrentLineSegs().Count)
        Assert.Equal(Resolver.ResolveStateEnum.Paused, r.Back())
        Assert.Equal(2, r.GetCurrentLineSegs().Count)
        Dim state = r.Next()
        While state = Resolver.ResolveStateEnum.Paused
            state = r.Next()
        End While
        Assert.Equal(Resolver.ResolveStateEnum.Stopped, state)
        Assert.Equal(10000000.0, r.Rooms.Single().GetArea(), 0)
        Assert.Equal(Resolver.ResolveStateEnum.Aborted, r.Next())

        Assert.Equal(Resolver.ResolveStateEnum.Stopped, r.Start())
        Assert.Equal(2, r.Rooms.Count)
        Assert.All(r.Rooms, Sub(room) Assert.Equal(10000000.0, room.GetArea(), 0))
        Assert.Contains(r.Rooms, Function(room) room.IsPointInside(New Point2D(1000, 2000)))
        Assert.Contains(r.Rooms, Function(room) room.IsPointInside(New Point2D(4000, 2000)))
    End Sub

    ''' <summary>Fault 11: a 10-unit gap at a corner, drawn either way round, is bridged.</summary>
    <Fact>
    Public Sub Resolver_BridgesCornerGap_InBothDrawingDirections()
        For Each reversed In {False, True}
            Dim r As New Resolver(Walls(reversed, 0, 0, 5000, 0, 5000, 0, 5000, 4000, 5000, 4000, 0, 4000, 0, 4000, 0, 10)) With {.LineGapTolerance = 20}
            r.Start(New Point2D(2500, 2000))
            Assert.Equal(20000000.0, r.Rooms.Single().GetArea(), 100000.0)
        Next
    End Sub

    ''' <summary>A wall from 0 to 1000 on y = 0 and a second wall from x1 to x2 on the same line, after FixOverlappingSections.</summary>
    <Fact>
    Public Sub FixOverlappingSections_WallsSharingAnEndPoint()
        Dim fixedWalls = Function(x1 As Double, x2 As Double) As String
                             Dim ls = Walls(False, 0, 0, 1000, 0, x1, 0, x2, 0)
                             ls.FixOverlappingSections()
                             Return String.Join(" ", ls.Lines.Select(Function(l) $"{l.Start.X}-{l.End.X}:{l.ValidSide}"))
                         End Function
        ' Walls that only touch end to end do not overlap, so both stay as drawn.
        Assert.Equal("0-1000:Internal -1000-0:Internal", fixedWalls(-1000, 0))
        ' A wall drawn back over one end counts on both sides there; the rest of the first wall keeps its side.
        Assert.Equal("600-1000:Internal 600-0:Both", fixedWalls(600, 0))
        Assert.Equal("0-400:Internal 1000-400:Both", fixedWalls(1000, 400))
    End Sub

End Class
