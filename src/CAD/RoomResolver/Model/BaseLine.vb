' Models the lines a room resolver works on: a base line that knows which of its sides is
' external, an extended line that adds an ID, an external reference and a valid-side flag, a
' segment that can point back to a parent line, and a named set that owns a list of extended
' lines. LineSet numbers lines in the order they are added. FixOverlappingSections rewrites that
' list in place so that duplicate or overlapping parallel lines are merged, split or marked Both
' or None, then deletes zero-length and None lines. The set also gives extents, lookups by ID or
' external reference, scaling and a text dump of its lines.
Option Strict On
Option Explicit On
Option Infer Off

Imports GARTERO.Shared.Drawing
Imports GARTERO.Shared.Mathematics

Namespace CAD.RoomResolver.Model

    ''' <summary>
    ''' Line with a notion of which side faces outward; InternalSide and the angle helpers are
    ''' derived from ExternalSide and the inherited Start and End points.
    ''' </summary>
    Public Class BaseLine
        Inherits Line


        Public Property ExternalSide() As ExternalSideEnum


        ''' <summary>
        ''' Always the opposite of ExternalSide: Left gives Right, and any other value gives Left.
        ''' </summary>
        Public ReadOnly Property InternalSide() As ExternalSideEnum
            Get
                If Me.ExternalSide = ExternalSideEnum.Left Then
                    Return ExternalSideEnum.Right
                Else
                    Return ExternalSideEnum.Left
                End If
            End Get
        End Property

        ''' <summary>
        ''' Passes End, Start and the given point to Angle in that order, so swapping Start and End
        ''' changes the result.
        ''' </summary>
        Public Function GetAngle(ByVal pt As Point2D) As Double
            Return Mathematics.Functions.Angle(Me.End.X, Me.End.Y, Me.Start.X, Me.Start.Y, pt.X, pt.Y)
        End Function

        ''' <summary>
        ''' Same angle as GetAngle, scaled by RadToDegs.
        ''' </summary>
        Public Function GetAngleInDegrees(ByVal pt As Point2D) As Double
            Return GetAngle(pt) * Mathematics.Functions.RadToDegs
        End Function


    End Class

    Module Extensions


        ''' <summary>
        ''' Lets any Line report DistanceForSorting between its ends; RemoveZeroLengthLines compares
        ''' this to exactly zero to find degenerate lines.
        ''' </summary>
        <System.Runtime.CompilerServices.Extension()> _
        Public Function LengthForSorting(ByVal line As Line) As Double
            Return line.Start.DistanceForSorting(line.End)
        End Function

    End Module

    ''' <summary>
    ''' Line held in a LineSet: ID is its position in the set's numbering, ExternalReference ties it
    ''' back to the caller's own line, and ValidSide says which of its sides count, relative to
    ''' ExternalSide.
    ''' </summary>
    Public Class LineExt
        Inherits BaseLine

        ''' <summary>
        ''' Stores the given points as they are; neither constructor assigns ID, which LineSet.Add
        ''' sets after construction.
        ''' </summary>
        Public Sub New(ByVal externalReference As Integer, ByVal start As Point2D, ByVal [end] As Point2D, ByVal externalSide As ExternalSideEnum, ByVal validSide As ValidSidesEnum)
            Me.ExternalReference = externalReference
            Me.Start = start
            Me.End = [end]
            Me.ExternalSide = externalSide
            Me.ValidSide = validSide
        End Sub

        ''' <summary>
        ''' Builds new Point2D values from raw coordinates, so the LineSet.Add overload that scales
        ''' passes already scaled numbers here.
        ''' </summary>
        Public Sub New(ByVal externalReference As Integer, ByVal startX As Double, ByVal startY As Double, ByVal endX As Double, ByVal endY As Double, ByVal externalSide As ExternalSideEnum, ByVal validSide As ValidSidesEnum)
            Me.ExternalReference = externalReference
            Me.Start = New Point2D(startX, startY)
            Me.End = New Point2D(endX, endY)
            Me.ExternalSide = externalSide
            Me.ValidSide = validSide
        End Sub

        ''' <summary>
        ''' Caller's identifier for the source line; several LineExt can share one after
        ''' FixOverlappingSections splits a line, which is why GetLines returns a sequence.
        ''' </summary>
        Public Property ExternalReference() As Integer

        Public Property ID() As Integer

        Public Property IsHighlighted() As Boolean

        Public Property ValidSide() As ValidSidesEnum

        ''' <summary>
        ''' Picks GetNormal1 for a Left external side and GetNormal2 otherwise, on the Start-to-End
        ''' vector; GetNormalInternal makes the opposite choice, so the two always point to opposite
        ''' normals of the same line.
        ''' </summary>
        Public Function GetNormalExternal() As Vec2
            Dim v As Vec2 = Me.Start.GetVectorTo(Me.End)
            If Me.ExternalSide = ExternalSideEnum.Left Then
                Return v.GetNormal1
            Else
                Return v.GetNormal2
            End If
        End Function

        Public Function GetNormalInternal() As Vec2
            Dim v As Vec2 = Me.Start.GetVectorTo(Me.End)
            If Me.ExternalSide = ExternalSideEnum.Left Then
                Return v.GetNormal2
            Else
                Return v.GetNormal1
            End If
        End Function

        ''' <summary>
        ''' Maps ValidSide onto a physical side: Both is always true; with ExternalSide Left, left
        ''' is valid only when ValidSide is External; with ExternalSide Right, only when it is
        ''' Internal. None gives false in both cases.
        ''' </summary>
        Public Function IsLeftSideValid() As Boolean
            If Me.ValidSide = ValidSidesEnum.Both Then
                Return True
            End If
            If Me.ExternalSide = ExternalSideEnum.Left Then
                Return Me.ValidSide = ValidSidesEnum.External
            End If
            Return Me.ValidSide = ValidSidesEnum.Internal
        End Function


        ''' <summary>
        ''' Mirror of IsLeftSideValid: with ExternalSide Right, right is valid when ValidSide is
        ''' External, otherwise when it is Internal; Both is true and None is false.
        ''' </summary>
        Public Function IsRightSideValid() As Boolean
            If Me.ValidSide = ValidSidesEnum.Both Then
                Return True
            End If
            If Me.ExternalSide = ExternalSideEnum.Right Then
                Return Me.ValidSide = ValidSidesEnum.External
            End If
            Return Me.ValidSide = ValidSidesEnum.Internal
        End Function

    End Class

    ''' <summary>
    ''' Segment built from two points and an external side; it also carries a flag, a following
    ''' LineExt with an end point, and a parent LineExt, all left for callers to set.
    ''' </summary>
    Public Class LineSeg
        Inherits BaseLine


        Public Sub New(ByVal pt1 As Point2D, ByVal pt2 As Point2D, ByVal externalSide As ExternalSideEnum)
            Me.Start = pt1
            Me.End = pt2
            Me.ExternalSide = externalSide
        End Sub

        ''' <summary>
        ''' Same effect as assigning the public Parent field directly.
        ''' </summary>
        Public Sub SetParent(ByVal parentLine As LineExt)
            Me.Parent = parentLine
        End Sub

        Public IsExternalLine As Boolean

        Public NextLine As LineExt

        Public NextLineEndPoint As Point2D

        Public Parent As LineExt

    End Class

    ''' <summary>
    ''' Named, ordered collection of LineExt that hands out IDs and cleans up overlaps in its own
    ''' list.
    ''' </summary>
    Public Class LineSet

        ''' <summary>
        ''' Lines returns this same list, so callers that add to it directly bypass the ID counter.
        ''' </summary>
        Private _lines As New List(Of LineExt)
        ''' <summary>
        ''' Next ID to hand out; it only grows, so IDs stay unique inside the set even after
        ''' RemoveZeroLengthLines deletes lines.
        ''' </summary>
        Private _nextLineindex As Integer = 0

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Lines() As List(Of LineExt)
            Get
                Return Me._lines
            End Get
        End Property

        Public Property Name() As String

        ''' <summary>
        ''' Each Add overload stamps the new line with the current counter and then bumps it, so IDs
        ''' are 0, 1, 2 in call order, lines made inside FixOverlappingSections included.
        ''' </summary>
        Public Sub Add(ByVal externalId As Integer, ByVal startX As Double, ByVal startY As Double, ByVal endX As Double, ByVal endY As Double, ByVal externalSide As ExternalSideEnum, ByVal validSide As ValidSidesEnum)
            Dim line As New LineExt(externalId, startX, startY, endX, endY, externalSide, validSide)
            line.ID = _nextLineindex
            _nextLineindex += 1
            Lines.Add(line)
        End Sub

        ''' <summary>
        ''' Multiplies each coordinate by scaleFactor before building the line, e.g. (2, 3)-(4, 5)
        ''' with factor 10 is stored as (20, 30)-(40, 50); the external id is not scaled.
        ''' </summary>
        Public Sub Add(ByVal externalId As Integer, ByVal startX As Double, ByVal startY As Double, ByVal endX As Double, ByVal endY As Double, ByVal externalSide As ExternalSideEnum, ByVal validSide As ValidSidesEnum, ByVal scaleFactor As Double)
            Dim line As New LineExt(externalId, startX * scaleFactor, startY * scaleFactor, endX * scaleFactor, endY * scaleFactor, externalSide, validSide)
            line.ID = _nextLineindex
            _nextLineindex += 1
            Lines.Add(line)
        End Sub

        ''' <summary>
        ''' Takes the Start and End objects of the given line as they are and wraps them in a new
        ''' LineExt.
        ''' </summary>
        Public Sub Add(ByVal externalId As Integer, ByVal line As Line, ByVal externalSide As ExternalSideEnum, ByVal validSide As ValidSidesEnum)
            Dim newLine As New LineExt(externalId, line.Start, line.End, externalSide, validSide)
            newLine.ID = _nextLineindex
            _nextLineindex += 1
            Me.Lines.Add(newLine)
        End Sub

        Public Sub FixOverlappingSections()
            'Convert all left-sided lines to right-sided lines
            For Each l As LineExt In Me._lines
                ' Flipping ExternalSide and swapping External with Internal keeps the same
                ' physical side valid: Left with External has its left side valid, and so does
                ' Right with Internal. Both and None need no swap. Afterwards every line has
                ' ExternalSide Right, so equal ValidSide values mean the same physical side for
                ' lines running the same way.
                If l.ExternalSide = ExternalSideEnum.Left Then
                    l.ExternalSide = ExternalSideEnum.Right
                    If l.ValidSide = ValidSidesEnum.External Then
                        l.ValidSide = ValidSidesEnum.Internal
                    ElseIf l.ValidSide = ValidSidesEnum.Internal Then
                        l.ValidSide = ValidSidesEnum.External
                    End If
                End If
            Next

            ' Visits every ordered pair, so each pair can be handled twice, once from each line's
            ' side. The outer bound is read once, so lines that Add appends during the loop are
            ' never line1 here, but later inner loops do reach them as line2.
            For i As Integer = 0 To Me._lines.Count - 1
                Dim line1 As LineExt = Me._lines(i)
                ' Lines already set to None are ignored as either line1 or line2; that is how a
                ' merged duplicate drops out of later comparisons before RemoveZeroLengthLines
                ' deletes it.
                If line1.ValidSide <> ValidSidesEnum.None Then
                    For j As Integer = 0 To Me._lines.Count - 1
                        Dim line2 As LineExt = Me._lines(j)
                        If line1 IsNot line2 Then
                            If line2.ValidSide <> ValidSidesEnum.None Then
                                Dim angle1 As Double = line1.Angle()
                                Dim angle2 As Double = line2.Angle

                                ' Only parallel pairs are handled: same direction, or opposite
                                ' direction checked by adding pi to angle2, both with the 0.1
                                ' tolerance passed to AngleEquals.
                                Dim sameAngle As Boolean = Mathematics.Functions.AngleEquals(angle1, angle2, 0.1)

                                If sameAngle OrElse Mathematics.Functions.AngleEquals(angle1, angle2 + Math.PI, 0.1) Then
                                    'same or opposite direction.


                                    Dim oppositeDirection As Boolean = Not sameAngle
                                    ' Endpoint matches use a 1.0E-04 tolerance. start2EqualsPoint1
                                    ' means line2's start meets either end of line1;
                                    ' end2EqualsPoint1 does the same for line2's end.
                                    Dim start2EqualsPoint1 As Boolean = line1.Start.ApproxEqual(line2.Start, 1.0E-04) OrElse line1.End.ApproxEqual(line2.Start, 1.0E-04)

                                    Dim end2EqualsPoint1 As Boolean = line1.Start.ApproxEqual(line2.End, 1.0E-04) OrElse line1.End.ApproxEqual(line2.End, 1.0E-04)

                                    Dim start1On2 As Boolean = False
                                    Dim end1On2 As Boolean = False
                                    ' Despite the names, start1On2 and end1On2 say whether line2's
                                    ' start or end lies on line1, with tolerance 1. They are only
                                    ' tested for an end of line2 that did not already match an end
                                    ' of line1, so a matched end never counts as on the line.
                                    If Not start2EqualsPoint1 Then
                                        start1On2 = line1.IsPointOnLine(line2.Start, 1)
                                    End If
                                    If Not end2EqualsPoint1 Then
                                        end1On2 = line1.IsPointOnLine(line2.End, 1)
                                    End If

                                    ' Identical segments. Because all lines are now
                                    ' right-external, an opposite-direction pair with different
                                    ' ValidSide values covers the same physical side, as does a
                                    ' same-direction pair with equal values; either way line2 is
                                    ' dropped. In the other cases the two lines cover opposite
                                    ' sides, so line1 becomes Both and line2 is dropped.
                                    If start2EqualsPoint1 AndAlso end2EqualsPoint1 Then
                                        'Lines are the same
                                        If line1.ValidSide = ValidSidesEnum.Both Then
                                            line2.ValidSide = ValidSidesEnum.None
                                        ElseIf line2.ValidSide = ValidSidesEnum.Both Then
                                            line1.ValidSide = ValidSidesEnum.Both
                                            line2.ValidSide = ValidSidesEnum.None
                                        ElseIf oppositeDirection Then
                                            If line1.ValidSide <> line2.ValidSide Then
                                                line2.ValidSide = ValidSidesEnum.None
                                            Else
                                                line1.ValidSide = ValidSidesEnum.Both
                                                line2.ValidSide = ValidSidesEnum.None
                                            End If
                                        Else
                                            If line1.ValidSide = line2.ValidSide Then
                                                line2.ValidSide = ValidSidesEnum.None
                                            Else
                                                line1.ValidSide = ValidSidesEnum.Both
                                                line2.ValidSide = ValidSidesEnum.None
                                            End If
                                        End If

                                    ElseIf start1On2 AndAlso end1On2 Then
                                        'Both start and end of line 2 are on line 1
                                        If line1.ValidSide = ValidSidesEnum.Both Then
                                            ' Line2 lies strictly inside line1. On different
                                            ' physical sides line1 is split: the piece before
                                            ' line2 is added as a new line with line1's side,
                                            ' line1 is cut back to the piece after line2, and
                                            ' line2 becomes Both over the shared stretch.
                                            line2.ValidSide = ValidSidesEnum.None
                                        ElseIf oppositeDirection Then
                                            If line1.ValidSide <> line2.ValidSide Then
                                                line2.ValidSide = ValidSidesEnum.None
                                            Else
                                                ' Opposite direction, e.g. line1 (0,0)-(10,0) and
                                                ' line2 (6,0)-(3,0): the new line runs (0,0)-(3,0),
                                                ' line1 becomes (6,0)-(10,0) and line2 stays Both on
                                                ' 3 to 6.
                                                Me.Add(line1.ExternalReference, line1.Start.X, line1.Start.Y, line2.End.X, line2.End.Y, line1.ExternalSide, line1.ValidSide)
                                                line1.Start = line2.Start
                                                line2.ValidSide = ValidSidesEnum.Both
                                            End If
                                        Else
                                            If line1.ValidSide = line2.ValidSide Then
                                                line2.ValidSide = ValidSidesEnum.None
                                            Else
                                                ' Same direction, e.g. line1 (0,0)-(10,0) and line2
                                                ' (3,0)-(6,0): the new line runs (0,0)-(3,0), line1
                                                ' becomes (6,0)-(10,0) and line2 becomes Both.
                                                Me.Add(line1.ExternalReference, line1.Start.X, line1.Start.Y, line2.Start.X, line2.Start.Y, line1.ExternalSide, line1.ValidSide)
                                                line1.Start = line2.End
                                                line2.ValidSide = ValidSidesEnum.Both
                                            End If
                                        End If

                                    ElseIf start2EqualsPoint1 AndAlso end1On2 Then
                                        'Start of line 2 equals an end of line 1, and end of line 2 is on line 1
                                        If line1.ValidSide = ValidSidesEnum.Both Then
                                            ' Line2 starts at an end of line1 and ends inside it,
                                            ' so on different physical sides line1 only needs
                                            ' trimming and no new line is added.
                                            line2.ValidSide = ValidSidesEnum.None
                                        ElseIf oppositeDirection Then
                                            If line1.ValidSide <> line2.ValidSide Then
                                                line2.ValidSide = ValidSidesEnum.None
                                            Else
                                                ' Opposite direction, e.g. line1 (0,0)-(10,0) and
                                                ' line2 (10,0)-(4,0): line1 becomes (0,0)-(4,0) and
                                                ' line2 becomes Both on 4 to 10.
                                                line1.End = line2.End
                                                line2.ValidSide = ValidSidesEnum.Both
                                            End If
                                        Else
                                            If line1.ValidSide = line2.ValidSide Then
                                                line2.ValidSide = ValidSidesEnum.None
                                            Else
                                                ' Same direction, e.g. line1 (0,0)-(10,0) and line2
                                                ' (0,0)-(4,0): line1 becomes (4,0)-(10,0) and line2
                                                ' becomes Both.
                                                line1.Start = line2.End
                                                line2.ValidSide = ValidSidesEnum.Both
                                            End If
                                        End If

                                    ElseIf end2EqualsPoint1 AndAlso start1On2 Then
                                        'End of line 2 equals an end of line 1, and start of line 2 is on line 1
                                        If line1.ValidSide = ValidSidesEnum.Both Then
                                            ' Mirror of the previous case: line2 ends at an end of
                                            ' line1 and starts inside it, so line1 is trimmed back
                                            ' to line2's start or end and line2 becomes Both when
                                            ' the physical sides differ.
                                            line2.ValidSide = ValidSidesEnum.None
                                        ElseIf oppositeDirection Then
                                            If line1.ValidSide <> line2.ValidSide Then
                                                line2.ValidSide = ValidSidesEnum.None
                                            Else
                                                line1.Start = line2.Start
                                                line2.ValidSide = ValidSidesEnum.Both
                                            End If
                                        Else
                                            If line1.ValidSide = line2.ValidSide Then
                                                line2.ValidSide = ValidSidesEnum.None
                                            Else
                                                line1.End = line2.Start
                                                line2.ValidSide = ValidSidesEnum.Both
                                            End If
                                        End If
                                    Else
                                        'Check if any part of line1 or line2 lies on the other (No point is exactly at the end of the other)
                                        If start1On2 OrElse end1On2 Then
                                            ' Partial overlap, where one end of line2 lies inside
                                            ' line1 and no ends coincide. start2On1 tells whether
                                            ' line1's start lies on line2, which shows which end
                                            ' of line1 sits in the overlap. A line that is already
                                            ' Both keeps the shared stretch and the other line is
                                            ' trimmed to the end of it; otherwise a duplicate side
                                            ' drops line2 and trims line1, while different sides
                                            ' add the overlap as a new Both line and swap the ends
                                            ' so that each original keeps only its own part.
                                            Dim start2On1 As Boolean = line2.IsPointOnLine(line1.Start, 1)
                                            If start1On2 Then
                                                If line1.ValidSide = ValidSidesEnum.Both Then
                                                    If start2On1 Then
                                                        ' E.g. line1 (0,0)-(10,0) as Both and line2
                                                        ' (8,0)-(15,0): line1's start is not on line2, so
                                                        ' line2's start moves to (10,0) and line2 keeps only
                                                        ' (10,0)-(15,0).
                                                        line2.Start = line1.Start
                                                    Else
                                                        line2.Start = line1.End
                                                    End If
                                                ElseIf line2.ValidSide = ValidSidesEnum.Both Then
                                                    If start2On1 Then
                                                        line1.Start = line2.Start
                                                    Else
                                                        line1.End = line2.Start
                                                    End If
                                                ElseIf oppositeDirection Then
                                                    If line1.ValidSide <> line2.ValidSide Then
                                                        line2.ValidSide = ValidSidesEnum.None
                                                        If start2On1 Then
                                                            line1.Start = line2.End
                                                        Else
                                                            line1.End = line2.End
                                                        End If
                                                    Else
                                                        Me.Add(line1.ExternalReference, line1.Start.X, line1.Start.Y, line2.Start.X, line2.Start.Y, line1.ExternalSide, ValidSidesEnum.Both)
                                                        Dim pt As Point2D = line1.Start
                                                        line1.Start = line2.Start
                                                        line2.Start = pt
                                                    End If
                                                Else
                                                    If line1.ValidSide = line2.ValidSide Then
                                                        line2.ValidSide = ValidSidesEnum.None
                                                        If start2On1 Then
                                                            line1.Start = line2.End
                                                        Else
                                                            line1.End = line2.End
                                                        End If
                                                    Else
                                                        If start2On1 Then
                                                            System.Diagnostics.Debugger.Break()
                                                        Else
                                                            ' E.g. line1 (0,0)-(10,0) and line2 (8,0)-(15,0) on
                                                            ' different sides: a Both line (10,0)-(8,0) is
                                                            ' added, line2 becomes (10,0)-(15,0) and line1
                                                            ' becomes (0,0)-(8,0).
                                                            Me.Add(line1.ExternalReference, line1.End.X, line1.End.Y, line2.Start.X, line2.Start.Y, line1.ExternalSide, ValidSidesEnum.Both)
                                                            Dim pt As Point2D = line2.Start
                                                            line2.Start = line1.End
                                                            line1.End = pt
                                                        End If
                                                    End If
                                                End If
                                            Else
                                                ' Same handling as above when it is line2's end that
                                                ' lies inside line1, so line2's end is the point
                                                ' that is moved or swapped.
                                                If line1.ValidSide = ValidSidesEnum.Both Then
                                                    If start2On1 Then
                                                        line2.End = line1.Start
                                                    Else
                                                        line2.End = line1.End
                                                    End If
                                                ElseIf line2.ValidSide = ValidSidesEnum.Both Then
                                                    If start2On1 Then
                                                        line1.Start = line2.End
                                                    Else
                                                        line1.End = line2.End
                                                    End If
                                                ElseIf oppositeDirection Then
                                                    If line1.ValidSide <> line2.ValidSide Then
                                                        line2.ValidSide = ValidSidesEnum.None
                                                        If start2On1 Then
                                                            line1.Start = line2.End
                                                        Else
                                                            line1.End = line2.Start
                                                        End If
                                                    Else
                                                        Me.Add(line1.ExternalReference, line2.End.X, line2.End.Y, line1.End.X, line1.End.Y, line1.ExternalSide, ValidSidesEnum.Both)
                                                        Dim pt As Point2D = line2.End
                                                        line2.End = line1.End
                                                        line1.End = pt
                                                    End If
                                                Else
                                                    If line1.ValidSide = line2.ValidSide Then
                                                        line2.ValidSide = ValidSidesEnum.None
                                                        If start2On1 Then
                                                            line1.Start = line2.Start
                                                        Else
                                                            line1.End = line2.End
                                                        End If
                                                    Else
                                                        If start2On1 Then
                                                            Me.Add(line1.ExternalReference, line1.Start.X, line1.Start.Y, line2.End.X, line2.End.Y, line1.ExternalSide, ValidSidesEnum.Both)
                                                            Dim pt As Point2D = line2.End
                                                            line2.End = line1.Start
                                                            line1.Start = pt
                                                        Else
                                                            Me.Add(line1.ExternalReference, line1.End.X, line1.End.Y, line2.Start.X, line2.Start.Y, line1.ExternalSide, ValidSidesEnum.Both)
                                                            Dim pt As Point2D = line2.Start
                                                            line2.Start = line1.End
                                                            line1.End = pt
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If


                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next

            ' Removes what the merging left behind: lines set to None and lines whose ends have
            ' been moved onto each other.
            Me.RemoveZeroLengthLines()
        End Sub

        ''' <summary>
        ''' Runs through both ends of every line to find the bounding box. On an empty set no bound
        ''' is updated, so the minimums stay at Double.MaxValue and the maximums at Double.MinValue.
        ''' </summary>
        Public Function GetExtents() As Extents
            Dim minX As Double = Double.MaxValue
            Dim minY As Double = Double.MaxValue
            Dim maxX As Double = Double.MinValue
            Dim maxY As Double = Double.MinValue
            Dim startX As Double
            Dim startY As Double
            Dim endX As Double
            Dim endY As Double
            For i As Integer = 0 To Me.Lines.Count - 1
                Dim line As LineExt = Me.Lines(i)
                startX = line.Start.X
                startY = line.Start.Y
                endX = line.End.X
                endY = line.End.Y
                If startX < minX Then
                    minX = startX
                End If
                If endX < minX Then
                    minX = endX
                End If
                If startX > maxX Then
                    maxX = startX
                End If
                If endX > maxX Then
                    maxX = endX
                End If

                If startY < minY Then
                    minY = startY
                End If
                If endY < minY Then
                    minY = endY
                End If
                If startY > maxY Then
                    maxY = startY
                End If
                If endY > maxY Then
                    maxY = endY
                End If

            Next
            ' Extents is given the Y value before the X value for both the minimum and the
            ' maximum, in that argument order.
            Return New Extents(minY, minX, maxY, maxX)
        End Function

        ''' <summary>
        ''' Returns Nothing when no line has this ID; SingleOrDefault throws if more than one does,
        ''' which only happens if IDs were assigned outside Add.
        ''' </summary>
        Public Function GetLine(ByVal id As Integer) As LineExt
            Return Me._lines.Where(Function(x As LineExt) x.ID = id).SingleOrDefault()
        End Function

        ''' <summary>
        ''' Lazy query over the live list: it is evaluated when enumerated, so it sees any lines
        ''' added or removed in between.
        ''' </summary>
        Public Function GetLines(ByVal externalID As Integer) As IEnumerable(Of LineExt)
            Return Me._lines.Where(Function(x As LineExt) x.ExternalReference = externalID)
        End Function


        ''' <summary>
        ''' Builds Visual Basic statements that would rebuild this set through Add. The first
        ''' argument written is each line's ID, not its ExternalReference, and the numbers are
        ''' formatted by String.Format with the current culture.
        ''' </summary>
        Public Function OutputLines() As String
            Dim sb As New Text.StringBuilder
            sb.AppendLine(String.Format("_lineSet = New LineSet({0})", Me.Name))
            sb.AppendLine("Me.LineSets.Add(_lineSet)")
            For Each li As LineExt In Me._lines
                sb.AppendLine(String.Format("_lineSet.Add({0}, {1}, {2}, {3}, {4}, ExternalSideEnum.{5}, ValidSidesEnum.{6})", li.ID, li.Start.X, li.Start.Y, li.End.X, li.End.Y, li.ExternalSide.ToString, li.ValidSide.ToString))
            Next
            Return sb.ToString
        End Function


        Public Sub RemoveZeroLengthLines()
            ' Walks backward so that RemoveAt does not shift the indexes still to be visited.
            For i As Integer = Me._lines.Count - 1 To 0 Step -1
                ' Drops both degenerate lines (DistanceForSorting exactly 0, with no tolerance)
                ' and lines that FixOverlappingSections marked None.
                If Me._lines(i).LengthForSorting = 0 OrElse Me._lines(i).ValidSide = ValidSidesEnum.None Then
                    'Remove this one
                    Me._lines.RemoveAt(i)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Scales both ends of each line in place with ToScale; unlike the scaling Add overload,
        ''' this acts on lines already in the set.
        ''' </summary>
        Public Sub Scale(ByVal factor As Double)
            For Each li As LineExt In Me.Lines
                li.Start = li.Start.ToScale(factor)
                li.End = li.End.ToScale(factor)
            Next
        End Sub

        ''' <summary>
        ''' Shows the set by its name, e.g. in lists or while debugging.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Name
        End Function
    End Class
End Namespace
