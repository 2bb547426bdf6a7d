' Finds closed room outlines in a set of wall lines. It casts a ray from a seed point to the
' nearest wall, then walks from wall to wall, at each junction taking the nearest valid
' continuation, until the walk returns to its first junction. Start with a single point runs one
' walk; that walk can pause after a given number of segments so that Next and Back can step it.
' Start with a list, or with no arguments (which uses a grid covering the extents), seeds a walk
' from each point in turn and skips points already inside a found or existing room. AddRoom
' filters each closed walk and files it in Rooms or ExternalFootprint, while GetResolveState turns
' each FindRoom outcome into the public state and stops the resolver on anything but a pause.
Imports GARTERO.Shared.CAD.RoomResolver.Model
Imports GARTERO.Shared.Drawing
Imports GARTERO.Shared.Mathematics

Namespace CAD.RoomResolver

    ''' <summary>
    ''' One instance holds one line set and the results of the last Start; Reset clears those
    ''' results but keeps ExistingRooms, the line set and its cached extents.
    ''' </summary>
    Public Class Resolver

#Region "Constructors"

        ''' <summary>
        ''' Leaves the line set unset, so every Start returns NoLineSet until SetLineSet is called.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Overlapping sections are fixed in the passed line set before its extents are cached; the
        ''' extents size the seed ray and the default grid, so they go stale if the lines change
        ''' without SetLineSet.
        ''' </summary>
        Public Sub New(lineSet As LineSet)
            _lineSet = lineSet
            _lineSet.FixOverlappingSections()
            _lineSet.FixOverlappingSections()
            _extents = lineSet.GetExtents()
        End Sub

        ''' <summary>
        ''' Same as the single-argument constructor, except that overlap fixing runs only when
        ''' removeOverlappingLine is True; extents are cached either way.
        ''' </summary>
        Public Sub New(lineSet As LineSet, removeOverlappingLine As Boolean)
            _lineSet = lineSet
            If removeOverlappingLine Then
                _lineSet.FixOverlappingSections()
                _lineSet.FixOverlappingSections()
            End If
            _extents = lineSet.GetExtents()
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Rooms supplied by the caller: seed points inside them are skipped and new outlines
        ''' matching one are discarded. Reset does not clear this list, and Nothing is tolerated
        ''' where it is read.
        ''' </summary>
        Public Property ExistingRooms As List(Of Room) = New List(Of Room)

        ''' <summary>
        ''' Closed outlines that AddRoom classes as external footprint; they also take part in the
        ''' duplicate-outline check, and Reset clears them.
        ''' </summary>
        Public Property ExternalFootprint As List(Of Room) = New List(Of Room)

        ''' <summary>
        ''' Tolerance passed to TrimLines.TrimLine when AddRoom tests wall lines against a new
        ''' room's polygon.
        ''' </summary>
        Public Property ExternalFootprintTolerance As Double = 0.1

        ''' <summary>
        ''' True from Start until an outcome other than Pause comes back; while it is False, Next
        ''' and Back return Aborted.
        ''' </summary>
        Public ReadOnly Property IsInProgress As Boolean
            Get
                Return _inProgress
            End Get
        End Property

        ''' <summary>
        ''' If True continuous line segments sharing the same starting and ending lines will be merged into one segment
        ''' </summary>
        Public Property JoinContinuousSegments As Boolean = True

        ''' <summary>
        ''' Angle in radians. If the angles between two line segments is below the joined segments are joined
        ''' </summary>
        Public Property JoinContinuousSegmentsAngleTolerance As Double = 0.001

        ''' <summary>
        ''' The largest tolerated gap between adjacent lines (in drawing units)
        ''' </summary>
        Public Property LineGapTolerance As Double = 20

        ''' <summary>
        ''' The walk continues while it holds at most this many segments, so with 100 the 101st
        ''' segment ends it as Aborted and sets RoomLineLimitHit.
        ''' </summary>
        Public Property MaxLineSegmentsPerRoom As Integer = 100

        ''' <summary>
        ''' A room's segments must come from parent lines with at least this many different
        ''' ExternalReference values; 0 or less turns the check off.
        ''' </summary>
        Public Property MinimumDistinctExternalReferencesRequired As Integer = 3

        ''' <summary>
        ''' A room is dropped when its area is strictly below this value, so a 1000 by 500 outline
        ''' (area 500000) passes with the default; 0 or less turns the check off.
        ''' </summary>
        Public Property MinimumRoomArea As Double = 500000

        ''' <summary>
        ''' When on, alternate grid points are raised by half the spacing and odd rows start half a
        ''' spacing to the right.
        ''' </summary>
        Public Property ResolveAllIsStaggerGridOn As Boolean = True

        ''' <summary>
        ''' Distance added outside the cached extents on each side for any grid margin not passed to
        ''' GetResolveAllGrid.
        ''' </summary>
        Public Property ResolveAllMargin As Integer = 500

        ''' <summary>
        ''' Step between grid points in both directions; half of it is the stagger offset.
        ''' </summary>
        Public Property ResolveAllSpacing As Double = 500

        ''' <summary>
        ''' Direction of the ray cast from the seed point to find the first wall; a value outside
        ''' the four cases falls back to Up.
        ''' </summary>
        Public Property ResolveDirection As ResolveDirectionEnum = ResolveDirectionEnum.Up

        ''' <summary>
        ''' The largest tolerated gap between line segments to allow them to be joined
        ''' </summary>
        Public Property RoomCompletionTolerance As Double = 0.1

        ''' <summary>
        ''' Set when a walk exceeds MaxLineSegmentsPerRoom; with several seed points it stays set
        ''' once any walk hits the limit, until Reset.
        ''' </summary>
        Public ReadOnly Property RoomLineLimitHit As Boolean
            Get
                Return _RoomLineLimitHit
            End Get
        End Property

        ''' <summary>
        ''' Interior rooms found since the last Reset; seed points falling inside one are skipped by
        ''' the multi-point Start.
        ''' </summary>
        Public Property Rooms As List(Of Room) = New List(Of Room)

        ''' <summary>
        ''' Distance within which a junction counts as the segment's own start or end; candidates
        ''' this close to the segment start are dropped.
        ''' </summary>
        Public Property Tolerance1 As Double = 2

        ''' <summary>
        ''' How far a wall line's endpoint may lie from the current segment and still count as lying
        ''' on it.
        ''' </summary>
        Public Property Tolerance2 As Double = 5

        Public Shared ReadOnly Property Version As String = "1.1"

#End Region

#Region "Member Variables"

        ''' <summary>
        ''' Seed point of the current walk; it becomes the ResolvePoint of any room that walk
        ''' produces.
        ''' </summary>
        Private _currentPoint As Point2D
        ''' <summary>
        ''' Number of segments added in the current walk, compared against _stepToPauseResolve to
        ''' decide when to pause.
        ''' </summary>
        Private _currentStep As Integer
        Private _extents As Extents
        ''' <summary>
        ''' Wall lines hit by the seed ray at the nearest distance; there is more than one when hits
        ''' tie.
        ''' </summary>
        Private _firstLines As New List(Of LineExt)
        Private _firstLineSegs As New List(Of LineSeg)
        Private _inProgress As Boolean
        ''' <summary>
        ''' Output buffer for TrimLines.TrimLine in AddRoom.
        ''' </summary>
        Private _lines As New List(Of Line)
        ''' <summary>
        ''' The walk in progress: element 0 runs from the ray hit to the first junction, and the
        ''' rest follow wall lines.
        ''' </summary>
        Private _lineSegs As New List(Of LineSeg)
        Private _lineSet As LineSet
        ''' <summary>
        ''' Seed points still to be tried by the multi-point Start, consumed from the front.
        ''' </summary>
        Private _listOfPoints As List(Of Point2D)
        Private _RoomLineLimitHit As Boolean = False
        ''' <summary>
        ''' 0 means run to completion; otherwise FindRoom pauses when _currentStep reaches this
        ''' value.
        ''' </summary>
        Private _stepToPauseResolve As Integer
        ''' <summary>
        ''' Candidate continuations gathered by FindNextLine and cleared before it returns.
        ''' </summary>
        Private _tempLines As New List(Of LinePointPair)

#End Region

#Region "Methods"

        ''' <summary>
        ''' Resumes a paused walk by one segment: raising the target step by one lets FindRoom add
        ''' one more segment before pausing again, unless the walk closes or ends first. FindRoom
        ''' continues from the last segment because _lineSegs is not empty.
        ''' </summary>
        Public Function [Next]() As ResolveStateEnum
            If Not _inProgress Then Return ResolveStateEnum.Aborted
            If _stepToPauseResolve > 0 Then
                _stepToPauseResolve += 1
            End If
            Dim rslt As FindRoomResultEnum = FindRoom()
            Return GetResolveState(rslt)
        End Function

        ''' <summary>
        ''' Undoes one step of a paused walk by dropping the last segment and lowering both
        ''' counters. The segment that is now last keeps its computed NextLine, so a later Next
        ''' rebuilds the same step; if the list becomes empty, Next starts again from the seed ray.
        ''' </summary>
        Public Function Back() As ResolveStateEnum
            If Not _inProgress Then Return ResolveStateEnum.Aborted
            If _stepToPauseResolve > 0 Then
                _currentStep -= 1
                _stepToPauseResolve -= 1
            End If
            If _lineSegs.Count > 0 Then
                _lineSegs.RemoveAt(_lineSegs.Count - 1)
            End If
            Return GetResolveState(FindRoomResultEnum.Pause)
        End Function

        ''' <summary>
        ''' Returns a new list, so callers can draw the partial walk without altering the resolver's
        ''' own list.
        ''' </summary>
        Public Function GetCurrentLineSegs() As List(Of LineSeg)
            Return _lineSegs.ToList()
        End Function

        Public Function GetCurrentPoint() As Point2D
            Return _currentPoint
        End Function

        ''' <summary>
        ''' Builds seed points row by row from bottom to top and left to right; each missing margin
        ''' defaults to the cached extents pushed out by ResolveAllMargin. Both loops add the first
        ''' point past a margin before stopping, so the grid overshoots by one step: with left 0,
        ''' right 1000 and spacing 500, a row holds x = 0, 500, 1000 and 1500.
        ''' </summary>
        Public Function GetResolveAllGrid(Optional leftMargin As Double? = Nothing, Optional topMargin As Double? = Nothing, Optional rightMargin As Double? = Nothing, Optional bottomMargin As Double? = Nothing) As List(Of Point2D)
            If bottomMargin Is Nothing Then
                bottomMargin = _extents.Bottom - ResolveAllMargin
            End If

            If topMargin Is Nothing Then
                topMargin = _extents.Top + ResolveAllMargin
            End If

            If leftMargin Is Nothing Then
                leftMargin = _extents.Left - ResolveAllMargin
            End If

            If rightMargin Is Nothing Then
                rightMargin = _extents.Right + ResolveAllMargin
            End If

            Dim pts As New List(Of Point2D)
            Dim ext As Double = leftMargin.Value
            Dim extY As Double = bottomMargin.Value
            Dim isRightMarginHit As Boolean = False
            Dim isBottomMarginHit As Boolean = False
            Dim isOddRow As Boolean = False
            Dim isStaggeredRow As Boolean = False
            Dim xOffset As Double = ResolveAllSpacing / 2
            Do
                ' The row is still generated when extY has passed the top; the outer loop exits
                ' after it.
                If extY > topMargin.Value Then
                    isBottomMarginHit = True
                End If
                Do
                    If ext > rightMargin Then
                        isRightMarginHit = True
                    End If
                    ' isStaggeredRow flips on every point and is not reset between rows, so which
                    ' points are raised depends on its parity against isOddRow. On the first row
                    ' with spacing 500, the points at x = 0 and 1000 get y + 250 while those at
                    ' 500 and 1500 stay level.
                    If ResolveAllIsStaggerGridOn AndAlso isStaggeredRow = isOddRow Then
                        pts.Add(New Point2D(ext, extY + xOffset))
                    Else
                        pts.Add(New Point2D(ext, extY))
                    End If
                    isStaggeredRow = Not isStaggeredRow
                    If isRightMarginHit Then Exit Do
                    ext += ResolveAllSpacing
                Loop
                If isBottomMarginHit Then Exit Do
                isOddRow = Not isOddRow
                isRightMarginHit = False
                ext = leftMargin.Value
                ' Odd rows start half a spacing in, so their points sit between those of the
                ' neighbouring rows.
                If ResolveAllIsStaggerGridOn Then
                    If isOddRow Then
                        ext += xOffset
                    End If
                End If
                extY += ResolveAllSpacing
            Loop
            Return pts
        End Function

        ''' <summary>
        ''' Clears the walk, the pause state and the found rooms ahead of a new Start; ExistingRooms
        ''' and the line set are kept.
        ''' </summary>
        Public Sub Reset()
            _inProgress = False
            _currentStep = 0
            _lineSegs.Clear()
            _currentPoint = New Point2D
            _listOfPoints = Nothing
            _stepToPauseResolve = 0
            _RoomLineLimitHit = False
            Rooms.Clear()
            ExternalFootprint.Clear()
        End Sub

        ''' <summary>
        ''' Replaces the line set, with the same optional overlap fixing as the constructor, and
        ''' refreshes the cached extents; earlier results are not cleared here.
        ''' </summary>
        Public Sub SetLineSet(lineSet As LineSet, removeOverlappingLine As Boolean)
            _lineSet = lineSet
            If removeOverlappingLine Then
                _lineSet.FixOverlappingSections()
                _lineSet.FixOverlappingSections()
            End If
            _extents = lineSet.GetExtents()
        End Sub

        ''' <summary>
        ''' Runs a single walk from pt. With stepToPauseResolve above 0 it returns Paused after that
        ''' many segments, and the walk continues through Next and Back. Otherwise it runs until the
        ''' room closes, dead-ends or hits the segment limit, and the resolver stops.
        ''' </summary>
        Public Overloads Function Start(pt As Point2D, Optional stepToPauseResolve As Integer = 0) As ResolveStateEnum
            If _lineSet Is Nothing Then Return ResolveStateEnum.NoLineSet

            Reset()
            _stepToPauseResolve = stepToPauseResolve

            _currentPoint = pt
            _inProgress = True
            Dim rslt As FindRoomResultEnum = FindRoom()

            Return GetResolveState(rslt)
        End Function

        ''' <summary>
        ''' Seeds walks over the default grid that covers the line set's extents plus margin.
        ''' </summary>
        Public Overloads Function Start() As ResolveStateEnum
            Dim gridPts As List(Of Point2D) = GetResolveAllGrid()
            Return Start(gridPts)
        End Function

        ''' <summary>
        ''' Walks from each point in turn and never pauses, because Reset sets the pause step to 0
        ''' and nothing here raises it.
        ''' </summary>
        Public Overloads Function Start(points As List(Of Point2D)) As ResolveStateEnum
            If _lineSet Is Nothing Then Return ResolveStateEnum.NoLineSet

            Reset()

            ' The check runs after Reset, so earlier results are already cleared when the
            ' exception is thrown.
            If points Is Nothing OrElse points.Count = 0 Then
                Throw New ArgumentException("Points are null or empty", "points")
            End If

            _listOfPoints = points.ToList()
            _inProgress = True
            Dim rslt As FindRoomResultEnum = FindRoomResultEnum.Aborted

            While _listOfPoints IsNot Nothing AndAlso _listOfPoints.Count > 0
                _currentPoint = _listOfPoints.First()
                _listOfPoints.RemoveAt(0)
                ' Each point starts a fresh walk; the segments and step count are not carried over
                ' from the previous point.
                _lineSegs.Clear()
                _currentStep = 0

                ' Continue While leaves the inner For and moves on to the next point, so a point
                ' inside a room found earlier in this call, or inside an existing room, is never
                ' walked.
                If _Rooms.Count > 0 Then
                    For r1 As Integer = 0 To _Rooms.Count - 1
                        If _Rooms(r1).IsPointInside(_currentPoint, 0.0001) Then Continue While
                    Next
                End If
                If _ExistingRooms IsNot Nothing AndAlso _ExistingRooms.Count > 0 Then
                    For r1 As Integer = 0 To _ExistingRooms.Count - 1
                        If _ExistingRooms(r1).IsPointInside(_currentPoint, 0.0001) Then Continue While
                    Next
                End If
                rslt = FindRoom()
            End While
            ' The final state reflects the last walked point unless at least one interior room was
            ' collected; footprint rooms do not count. When every point is skipped the initial
            ' Aborted stands, so points that all fall inside ExistingRooms give Aborted.
            If rslt <> FindRoomResultEnum.Pause Then
                If _Rooms.Count > 0 Then
                    rslt = FindRoomResultEnum.RoomFound
                End If
            End If
            Return GetResolveState(rslt)
        End Function

        Private Sub [Stop]()
            _inProgress = False
        End Sub

        ''' <summary>
        ''' Validates the closed walk in _lineSegs and files it as a room, leaving _lineSegs empty
        ''' on every path. The filters run in order: segment count, degenerate segments, distinct
        ''' external references, minimum area and duplicate outline.
        ''' </summary>
        Private Function AddRoom() As FindRoomResultEnum
            Dim isValidRoom As Boolean = True
            If _lineSegs.Count = 0 Then Return FindRoomResultEnum.RoomNotFound

            ' Remove the starting seg, its end is repeated by the closing seg
            _lineSegs.RemoveAt(0)

            ' Fewer than three wall segments cannot enclose an area.
            If _lineSegs.Count < 3 Then
                _lineSegs.Clear()
                Return FindRoomResultEnum.RoomNotFound
            End If

            ' Check that segments have a unique start and end point
            For idx As Integer = _lineSegs.Count - 1 To 0 Step -1
                ' The loop runs backwards so that RemoveAt does not shift indices still to be
                ' visited; segments whose ends coincide within 0.0001 add nothing to the outline.
                Dim seg As LineSeg = _lineSegs(idx)
                ' if they do not, then remove it
                If seg.Start.ApproxEqual(seg.End, 0.0001) Then
                    _lineSegs.RemoveAt(idx)
                End If
            Next

            ' Checked again because dropping zero-length segments can leave too few.
            If _lineSegs.Count < 3 Then
                _lineSegs.Clear()
                Return FindRoomResultEnum.RoomNotFound
            End If

            ' Check if room has enough external references
            If MinimumDistinctExternalReferencesRequired > 0 Then
                ' With the default of 3, a four-sided room whose walls come from only two external
                ' references is rejected.
                If _lineSegs.Select(Function(x) x.Parent.ExternalReference).Distinct().Count() < MinimumDistinctExternalReferencesRequired Then
                    _lineSegs.Clear()
                    Return FindRoomResultEnum.RoomNotFound
                End If
            End If

            ' Check if room larger than minimum area
            Dim newRoom As New Room(_lineSegs, JoinContinuousSegments, JoinContinuousSegmentsAngleTolerance)
            If MinimumRoomArea > 0 AndAlso newRoom.GetArea() < MinimumRoomArea Then
                _lineSegs.Clear()
                Return FindRoomResultEnum.RoomNotFound
            End If

            newRoom.ResolvePoint = _currentPoint

            ' Check if a room with that boundary already exists. If it resolves to
            ' the same room then throw it away
            If _Rooms.Count > 0 Then
                ' The outline is compared against interior rooms, footprint rooms and
                ' ExistingRooms in turn; the first match marks the walk invalid, and later lists
                ' are then not searched.
                For idx As Integer = 0 To _Rooms.Count - 1
                    If _Rooms(idx).DoesOutlineMatch(newRoom) Then
                        isValidRoom = False
                        Exit For
                    End If
                Next
            End If
            If isValidRoom AndAlso _ExternalFootprint.Count > 0 Then
                For idx As Integer = 0 To _ExternalFootprint.Count - 1
                    If _ExternalFootprint(idx).DoesOutlineMatch(newRoom) Then
                        isValidRoom = False
                        Exit For
                    End If
                Next
            End If
            If isValidRoom AndAlso _ExistingRooms IsNot Nothing AndAlso _ExistingRooms.Count > 0 Then
                For idx As Integer = 0 To _ExistingRooms.Count - 1
                    If _ExistingRooms(idx).DoesOutlineMatch(newRoom) Then
                        isValidRoom = False
                        Exit For
                    End If
                Next
            End If

            ' A room counts as external footprint when trimming any one wall line against its
            ' polygon in Inclusive mode yields at least one piece. The scan stops at the first
            ' such line, which is why clearing _lines once before the loop is enough.
            _lines.Clear()
            Dim roomPoly As Poly = newRoom.GetPoly()
            newRoom.IsExternalFootprint = False

            For idx As Integer = 0 To _lineSet.Lines.Count - 1
                Dim wallLine As LineExt = _lineSet.Lines(idx)
                TrimLines.TrimLine(roomPoly, wallLine.Start, wallLine.End, TrimLines.TrimModeEnum.Inclusive, _lines, ExternalFootprintTolerance)
                If _lines.Count > 0 Then
                    newRoom.IsExternalFootprint = True
                    Exit For
                End If
            Next
            ' A kept room returns RoomFound in either case, so FindRoom's caller cannot tell a
            ' footprint from an interior room; the multi-point Start checks Rooms instead.
            If isValidRoom Then
                If newRoom.IsExternalFootprint Then
                    _ExternalFootprint.Add(newRoom)
                Else
                    _Rooms.Add(newRoom)
                End If
                _lineSegs.Clear()
                Return FindRoomResultEnum.RoomFound
            Else
                _lineSegs.Clear()
                Return FindRoomResultEnum.RoomNotFound
            End If
        End Function

        ''' <summary>
        ''' Casts a ray from the seed point in ResolveDirection to 100 units past the cached extents
        ''' so it spans the whole drawing, then collects the wall lines it hits nearest. Each of
        ''' those that passes the side test gets a starting segment from the hit point towards one
        ''' of its ends, with its continuation already computed. Returns Nothing when the ray hits
        ''' no wall.
        ''' </summary>
        Private Function FindFirstLineSeg() As List(Of LineSeg)
            Dim resultPt As Point2D
            Dim closestPt As Point2D
            _firstLines.Clear()
            _firstLineSegs.Clear()
            Dim initialPt As Point2D = _currentPoint
            Dim initialLine As Line
            Select Case ResolveDirection
                Case ResolveDirectionEnum.Up
                    initialLine = New Line(initialPt.X, initialPt.Y, initialPt.X, _extents.Top + 100)
                Case ResolveDirectionEnum.Down
                    initialLine = New Line(initialPt.X, initialPt.Y, initialPt.X, _extents.Bottom - 100)
                Case ResolveDirectionEnum.Left
                    initialLine = New Line(initialPt.X, initialPt.Y, _extents.Left - 100, initialPt.Y)
                Case ResolveDirectionEnum.Right
                    initialLine = New Line(initialPt.X, initialPt.Y, _extents.Right + 100, initialPt.Y)
                Case Else
                    initialLine = New Line(initialPt.X, initialPt.Y, initialPt.X, _extents.Top + 100)
            End Select
            Dim dist As Double = Double.MaxValue
            Dim initialLineExt As LineExt = Nothing
            Dim hasIntersections As Boolean = False
            For idx As Integer = 0 To _lineSet.Lines.Count - 1
                Dim otherLine As LineExt = _lineSet.Lines(idx)
                ' Hits within 0.0001 of the best distance are kept together, and a strictly closer
                ' hit restarts the list; closestPt stays the hit point of the first of the tied
                ' lines.
                If initialLine.DoesLineIntersect(otherLine, resultPt) Then
                    Dim d As Double = initialPt.DistanceForSorting(resultPt)
                    If d < dist Then
                        _firstLines.Clear()
                        _firstLines.Add(otherLine)
                        dist = d
                        initialLineExt = otherLine
                        hasIntersections = True
                        closestPt = resultPt
                    ElseIf d.ApproxEquals(dist, 0.0001) Then
                        _firstLines.Add(otherLine)
                    End If
                End If
            Next

            If hasIntersections Then
                ' Create the initial segments from firstPoint to either start or end point of the first equally close lines
                For idx As Integer = 0 To _firstLines.Count - 1
                    initialLineExt = _firstLines(idx)
                    Dim initialLineSeg As LineSeg
                    ' pointLocation is the side of the ray (from seed to hit point) on which the
                    ' wall's Start lies. The wall is used when both of its sides are valid, or
                    ' when its single valid side, external or internal, is that same side.
                    Dim pointLocation As LineSideEnum = initialPt.GetPointLocationToLine(closestPt, initialLineExt.Start)
                    If initialLineExt.ValidSide = ValidSidesEnum.Both OrElse (initialLineExt.ValidSide = ValidSidesEnum.External AndAlso initialLineExt.ExternalSide = pointLocation) OrElse (initialLineExt.ValidSide <> ValidSidesEnum.External AndAlso initialLineExt.InternalSide = pointLocation) Then
                        ' The segment heads for Start when Start lies to the right of the ray and
                        ' for End otherwise, so along a wall that crosses the ray the walk sets
                        ' off to the right.
                        If pointLocation = LineSideEnum.Right Then
                            initialLineSeg = New LineSeg(closestPt, initialLineExt.Start, ExternalSideEnum.Left)
                        Else
                            initialLineSeg = New LineSeg(closestPt, initialLineExt.End, ExternalSideEnum.Left)
                        End If
                        _firstLineSegs.Add(initialLineSeg)
                        ' Parent must be set before FindNextLine runs, because FindNextLine skips
                        ' the parent line when looking for continuations.
                        initialLineSeg.SetParent(initialLineExt)
                        FindNextLine(initialLineSeg)
                    End If
                Next
                ' Every qualifying wall gets a starting segment, but FindRoom walks only from the
                ' first.
                Return _firstLineSegs
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Trims lineSeg to the nearest junction with another wall line and stores the wall and the
        ''' end point the walk continues to in NextLine and NextLineEndPoint. Callers read NextLine
        ''' rather than the return value; when no valid continuation is found, NextLine is not
        ''' assigned and the walk ends there.
        ''' </summary>
        Private Function FindNextLine(lineSeg As LineSeg) As Boolean
            Dim intersectPt As Point2D
            _tempLines.Clear()

            For idx As Integer = 0 To _lineSet.Lines.Count - 1
                Dim otherLine As LineExt = _lineSet.Lines(idx)
                ' Each other wall is tested only against the first case it matches, in this order:
                ' its start or end on the segment, a crossing, its start or end near the segment's
                ' end, then the segment's end lying on it. A candidate records the junction, the
                ' point to continue to, and whether the wall is walked from End to Start.
                If lineSeg.Parent IsNot otherLine Then

                    If otherLine.Start.IsPointOnLine(lineSeg.Start, lineSeg.End, Tolerance2) Then
                        ' The start of the next line is on the current segment
                        Dim points As Point2D = otherLine.Start
                        Dim nextPoints As Point2D = otherLine.End
                        If IsNextLineValid(lineSeg, otherLine, points, nextPoints, False) Then
                            Dim d As Double = lineSeg.Start.DistanceForSorting(points)
                            ' Distances are measured from the segment's start; a junction within
                            ' Tolerance1 of it is the one the walk came from and is ignored.
                            If Not d.ApproxEquals(0, Tolerance1) Then
                                _tempLines.Add(New LinePointPair(otherLine, points, nextPoints, d, PointTypeEnum.Start, False))
                            End If
                        End If

                    ElseIf otherLine.End.IsPointOnLine(lineSeg.Start, lineSeg.End, Tolerance2) Then
                        ' The end of the next line is on the current segment
                        Dim points As Point2D = otherLine.End
                        Dim nextPoints As Point2D = otherLine.Start
                        If IsNextLineValid(lineSeg, otherLine, points, nextPoints, True) Then
                            Dim d As Double = lineSeg.Start.DistanceForSorting(points)
                            If Not d.ApproxEquals(0, Tolerance1) Then
                                _tempLines.Add(New LinePointPair(otherLine, points, nextPoints, d, PointTypeEnum.End, True))
                            End If
                        End If

                    ElseIf lineSeg.DoesLineIntersect(otherLine, intersectPt) Then
                        ' The current segment is intersected by the next line segment
                        Dim d As Double = lineSeg.Start.DistanceForSorting(intersectPt)
                        ' A crossing gives two candidates, one continuing towards each end of the
                        ' wall.
                        If Not d.ApproxEquals(0, Tolerance1) Then
                            If IsNextLineValid(lineSeg, otherLine, intersectPt, otherLine.End, False) Then
                                _tempLines.Add(New LinePointPair(otherLine, intersectPt, otherLine.End, d, PointTypeEnum.IntersectionToEnd, False))
                            End If
                            If IsNextLineValid(lineSeg, otherLine, intersectPt, otherLine.Start, True) Then
                                _tempLines.Add(New LinePointPair(otherLine, intersectPt, otherLine.Start, d, PointTypeEnum.IntersectionToStart, True))
                            End If
                        End If

                    ElseIf lineSeg.End.ApproxEqual(otherLine.Start, LineGapTolerance) Then
                        ' The current segment's end is close to the next line's start point, follow it
                        Dim d As Double = lineSeg.Start.DistanceForSorting(lineSeg.End)
                        ' In the gap cases the junction is the segment's own end and the distance
                        ' is its full length, so these candidates sort no earlier than junctions
                        ' along the segment.
                        If Not d.ApproxEquals(0, Tolerance1) Then
                            If IsNextLineValid(lineSeg, otherLine, lineSeg.End, otherLine.End, False) Then
                                _tempLines.Add(New LinePointPair(otherLine, lineSeg.End, otherLine.End, d, PointTypeEnum.Start, False))
                            End If
                        End If

                    ElseIf lineSeg.End.ApproxEqual(otherLine.End, LineGapTolerance) Then
                        ' The current segment's end is close to the next line's end point, follow it
                        Dim d As Double = lineSeg.Start.DistanceForSorting(lineSeg.End)
                        If Not d.ApproxEquals(0, Tolerance1) Then
                            If IsNextLineValid(lineSeg, otherLine, lineSeg.End, otherLine.Start, True) Then
                                _tempLines.Add(New LinePointPair(otherLine, lineSeg.End, otherLine.Start, d, PointTypeEnum.End, True))
                            End If
                        End If

                    ElseIf lineSeg.End.IsPointOnLine(otherLine.Start, otherLine.End, LineGapTolerance) Then
                        ' The current segment's end is on the next line
                        Dim d As Double = lineSeg.Start.DistanceForSorting(lineSeg.End)
                        ' A segment that ends on the middle of a wall may turn either way along
                        ' it, so both directions are offered.
                        If Not d.ApproxEquals(0, Tolerance1) Then
                            If IsNextLineValid(lineSeg, otherLine, lineSeg.End, otherLine.End, False) Then
                                _tempLines.Add(New LinePointPair(otherLine, lineSeg.End, otherLine.End, d, PointTypeEnum.IntersectionToEnd, False))
                            End If
                            If IsNextLineValid(lineSeg, otherLine, lineSeg.End, otherLine.Start, True) Then
                                _tempLines.Add(New LinePointPair(otherLine, lineSeg.End, otherLine.Start, d, PointTypeEnum.IntersectionToStart, True))
                            End If
                        End If
                    End If
                End If
            Next

            ' Nearest junction first; among equal distances, the longer continuation comes first.
            If _tempLines.Count > 1 Then
                _tempLines = _tempLines.OrderBy(Function(x) x.Distance).ThenByDescending(Function(x) x.Length).ToList()
            End If

            If _tempLines.Count > 0 Then
                Dim distance As Double = 0
                Dim angle As Double
                Dim pair As LinePointPair? = Nothing
                ' The nearest candidate is taken first. A later candidate whose distance is within
                ' LineGapTolerance of the current choice replaces it when its three-point Angle
                ' (from the junction, the segment start and the continuation point) is smaller.
                ' The first candidate outside that window ends the scan, since the list is sorted.
                For idx As Integer = 0 To _tempLines.Count - 1
                    Dim candidate As LinePointPair = _tempLines(idx)
                    If pair Is Nothing Then
                        pair = candidate
                        distance = candidate.Distance
                        angle = Mathematics.Functions.Angle(candidate.Point.X, candidate.Point.Y, lineSeg.Start.X, lineSeg.Start.Y, candidate.NextPoint.X, candidate.NextPoint.Y)
                    Else
                        If distance.ApproxEquals(candidate.Distance, LineGapTolerance) Then
                            Dim d As Double = Mathematics.Functions.Angle(candidate.Point.X, candidate.Point.Y, lineSeg.Start.X, lineSeg.Start.Y, candidate.NextPoint.X, candidate.NextPoint.Y)
                            If d < angle Then
                                pair = candidate
                                distance = candidate.Distance
                                angle = d
                            End If
                        Else
                            Exit For
                        End If
                    End If
                Next

                If pair IsNot Nothing Then
                    Dim nextLine As LineExt = pair.Value.Line
                    ' Walking a wall backwards swaps which of its sides faces the room relative to
                    ' the direction of travel. The side reached is Internal when the wall is
                    ' walked forwards and the internal sides match, or walked backwards and they
                    ' differ; otherwise it is External.
                    Dim sides As ValidSidesEnum = ValidSidesEnum.Internal
                    If pair.Value.IsLineReversed Then
                        If lineSeg.InternalSide = nextLine.InternalSide Then
                            sides = ValidSidesEnum.External
                        End If
                    Else
                        If lineSeg.InternalSide <> nextLine.InternalSide Then
                            sides = ValidSidesEnum.External
                        End If
                    End If
                    ' A wall that may only be walked on its other side ends the walk: the segment
                    ' is still cut at the junction, but NextLine is left unset.
                    If nextLine.ValidSide <> ValidSidesEnum.Both AndAlso nextLine.ValidSide <> sides Then
                        lineSeg.End = pair.Value.Point
                        _tempLines.Clear()
                        Return False
                    End If
                    lineSeg.End = pair.Value.Point
                    lineSeg.NextLine = nextLine
                    lineSeg.NextLineEndPoint = pair.Value.NextPoint
                Else
                    lineSeg.End = _tempLines.First().Point
                End If
            End If
            _tempLines.Clear()
            Return lineSeg.NextLine IsNot Nothing
        End Function

        ''' <summary>
        ''' Advances the walk in _lineSegs: it starts from the seed ray when the list is empty, and
        ''' otherwise resumes from the last segment after a pause. Each pass follows NextLine to
        ''' NextLineEndPoint, lets FindNextLine trim the new segment, and appends it.
        ''' </summary>
        Private Function FindRoom() As FindRoomResultEnum
            Dim currentLineSeg As LineSeg = Nothing

            If _lineSegs.Count = 0 Then
                Dim initialSegments As List(Of LineSeg) = FindFirstLineSeg()
                If initialSegments Is Nothing OrElse initialSegments.Count = 0 Then
                    Return FindRoomResultEnum.RoomNotFound
                End If
                currentLineSeg = initialSegments.First()

                _currentStep += 1
                _lineSegs.Add(currentLineSeg)
                ' A pause here leaves the starting segment alone in _lineSegs, and the next call
                ' resumes from it.
                If _stepToPauseResolve > 0 AndAlso _currentStep = _stepToPauseResolve Then
                    Return FindRoomResultEnum.Pause
                End If
            Else
                currentLineSeg = _lineSegs.Last()
            End If

            Do
                ' A segment without NextLine is a dead end; the walk fails and its partial
                ' segments stay in _lineSegs.
                If currentLineSeg.NextLine Is Nothing Then
                    ' No closed room found
                    Return FindRoomResultEnum.RoomNotFound
                End If
                Dim newLineSeg As New LineSeg(currentLineSeg.End, currentLineSeg.NextLineEndPoint, ExternalSideEnum.Left)
                newLineSeg.SetParent(currentLineSeg.NextLine)
                FindNextLine(newLineSeg)
                _currentStep += 1
                _lineSegs.Add(newLineSeg)
                Dim startSeg As LineSeg = _lineSegs.First()
                currentLineSeg = _lineSegs.Last()
                ' The walk is closed when the newest segment ends where the starting segment
                ' ended, back at the first junction. Example: the start segment ends at corner A,
                ' then A-B, B-C, C-D and D-A follow; with five segments, D-A ends at A within
                ' RoomCompletionTolerance, and AddRoom keeps the four wall segments.
                If _lineSegs.Count > 3 Then
                    Dim comparePoint As Point2D = startSeg.End
                    If comparePoint.ApproxEqual(currentLineSeg.End, RoomCompletionTolerance) Then
                        Return AddRoom()
                    End If
                End If
                ' The pause check comes after the closing check, so the step that closes a room
                ' goes straight to AddRoom.
                If _stepToPauseResolve > 0 AndAlso _currentStep = _stepToPauseResolve Then
                    Return FindRoomResultEnum.Pause
                End If
            Loop While _lineSegs.Count <= MaxLineSegmentsPerRoom
            _RoomLineLimitHit = True
            Return FindRoomResultEnum.Aborted
        End Function

        ''' <summary>
        ''' Maps a FindRoom outcome to the public state. Only Pause keeps the resolver in progress;
        ''' every other outcome calls Stop, after which Next and Back return Aborted. A room not
        ''' found is reported as Stopped, the same as a room found.
        ''' </summary>
        Private Function GetResolveState(result As FindRoomResultEnum) As ResolveStateEnum
            Select Case result
                Case FindRoomResultEnum.RoomFound
                    [Stop]()
                    Return ResolveStateEnum.Stopped
                Case FindRoomResultEnum.RoomNotFound
                    [Stop]()
                    Return ResolveStateEnum.Stopped
                Case FindRoomResultEnum.Pause
                    Return ResolveStateEnum.Paused
                Case FindRoomResultEnum.Aborted
                    [Stop]()
                    Return ResolveStateEnum.Aborted
                Case Else
                    [Stop]()
                    Return ResolveStateEnum.Stopped
            End Select
        End Function

        ''' <summary>
        ''' Accepts a continuation from joinPt towards joinNextPt unless it doubles straight back
        ''' along the segment. At a junction partway along the segment, more than Tolerance1 from
        ''' its end, only a straight-on continuation or one to the right of the segment is taken; at
        ''' the segment's end any direction other than straight back is allowed.
        ''' </summary>
        Private Function IsNextLineValid(lineSeg As LineSeg, line As LineExt, joinPt As Point2D, joinNextPt As Point2D, isLineReversed As Boolean) As Boolean
            Dim checkVector As Vec2 = lineSeg.GetVector()
            Dim nextLineVector As Vec2 = joinPt.GetVectorTo(joinNextPt)
            checkVector.Normalise()
            nextLineVector.Normalise()
            ' After inversion, equality with the segment's direction within 0.001 means the
            ' continuation points the opposite way.
            nextLineVector.Invert()
            If checkVector.ApproxEqual(nextLineVector, 0.001) Then
                Return False
            End If
            If Not joinPt.ApproxEqual(lineSeg.End, Tolerance1) Then

                Dim checkAngle As Double = lineSeg.Angle()
                Dim angleJoinNextPoint As Double = Mathematics.Functions.Angle(joinPt.X, joinPt.Y, joinNextPt.X, joinNextPt.Y)
                ' An angle match within 0.01 treats the continuation as running straight on along
                ' the segment.
                If checkAngle.AngleEquals(angleJoinNextPoint, 0.01) Then Return True

                Dim pointLoc As LineSideEnum = lineSeg.GetPointLocationToLine(joinNextPt)

                If pointLoc <> LineSideEnum.Right Then Return False
            End If
            Return True
        End Function

#End Region

#Region "Nested Types"

        ''' <summary>
        ''' Tracks a potential resolve line between two points and the distance of said points to the start point during the
        ''' calculation of the resolve line
        ''' </summary>
        Friend Structure LinePointPair

            ''' <summary>
            ''' Distance from the current segment's start to the junction; the primary sort key.
            ''' </summary>
            Public Distance As Double
            ''' <summary>
            ''' True when the wall is walked from its End towards its Start, which flips the side
            ''' test in FindNextLine.
            ''' </summary>
            Public IsLineReversed As Boolean
            ''' <summary>
            ''' Measured from the junction to NextPoint with DistanceForSorting; the secondary sort
            ''' key, larger first.
            ''' </summary>
            Public Length As Double
            Public Line As LineExt
            ''' <summary>
            ''' The wall end that the next segment heads for.
            ''' </summary>
            Public NextPoint As Point2D
            ''' <summary>
            ''' The junction where the current segment is cut.
            ''' </summary>
            Public Point As Point2D
            Public PointType As PointTypeEnum

            Public Sub New(line As LineExt, point As Point2D, nextPoint As Point2D, distance As Double, pointType As PointTypeEnum, reversed As Boolean)
                Me.Line = line
                Me.Point = point
                Me.NextPoint = nextPoint
                Me.PointType = pointType
                Me.Distance = distance
                Me.Length = nextPoint.DistanceForSorting(point)
                Me.IsLineReversed = reversed
            End Sub

            Public Overrides Function ToString() As String
                Return $"Distance: {Distance:n1}  Type: {PointType}"
            End Function

        End Structure

        ''' <summary>
        ''' Outcome of one FindRoom run; RoomFound also covers rooms filed as external footprint.
        ''' </summary>
        Enum FindRoomResultEnum
            RoomFound
            RoomNotFound
            Pause
            Aborted
        End Enum

        ''' <summary>
        ''' How a candidate junction was found; stored on the pair and shown by ToString.
        ''' </summary>
        Friend Enum PointTypeEnum
            Start
            [End]
            IntersectionToStart
            IntersectionToEnd
            LineSegEnd
        End Enum

        Enum ResolveDirectionEnum
            Up
            Down
            Left
            Right
        End Enum

        ''' <summary>
        ''' State returned by Start, Next and Back; NoLineSet comes only from Start, when no line
        ''' set is assigned.
        ''' </summary>
        Enum ResolveStateEnum
            InProgress
            Paused
            Stopped
            Aborted
            NoLineSet
        End Enum

#End Region

    End Class

End Namespace
