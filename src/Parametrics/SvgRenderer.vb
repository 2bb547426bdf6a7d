' Builds SVG drawings of windows and doors as XML strings from panel layouts supplied by
' PanelFactory, plus a top-down sketch of bifold leaves and helpers that load a compressed Base64
' SVG. Each public builder scales panel positions and sizes by the inner opening, works in drawing
' units with Y pointing up, and emits elements through the private Draw helpers, which flip Y
' against the canvas height. The elevation builders draw in a fixed order: outer frame and sill,
' panel frames and glass, bars cut to the glass rectangles collected on the way, then glass seal
' outlines, with marks and handles in a group that paints last.
Imports System.IO
Imports System.Text
Imports System.Xml

Imports GARTERO.Shared.Drawing
Imports GARTERO.Shared.IO
Namespace Parametrics
Public Class SvgRenderer
    ''' <summary>
    ''' Fraction used when sizing the working extents. The elevation builders first pad the frame
    ''' box by Padding times its height, then every builder grows the padded box by Padding times
    ''' its own width and height. With 0.2 and a 1000-high window, the first padding is 200 on each
    ''' side.
    ''' </summary>
    Private Shared ReadOnly Padding As Double = 0.2

    ''' <summary>
    ''' Adds a defs block holding one two-stop linear gradient to root and returns that defs
    ''' element. Panel fills point at the gradient by formatting gradientId into url(#...), so the
    ''' id passed here is the one those fills must use.
    ''' </summary>
    Public Shared Function GenerateSvgGlazingGradient(root As XmlElement, glazingFillColor As String, glazingFillColor2 As String, gradientId As String) As XmlElement

        ' Elements are created through root's owner document and in root's namespace so they
        ' serialise as SVG children. The defs is attached before the gradient is built; when the
        ' caller appends it again, the DOM moves it to the end of root's children, where it
        ' already is.
        Dim defsElement As XmlElement = root.OwnerDocument.CreateElement("defs", root.NamespaceURI)
        root.AppendChild(defsElement)
        Dim linearGradientElement = root.OwnerDocument.CreateElement("linearGradient", root.NamespaceURI)
        defsElement.AppendChild(linearGradientElement)
        linearGradientElement.SetAttribute("id", gradientId)
        ' x1,y1 = 0%,100% and x2,y2 = 100%,0% run the gradient from the bottom-left of each filled
        ' shape's box to its top-right, because the default gradient units are relative to the
        ' filled shape's bounding box.
        linearGradientElement.SetAttribute("x1", "0%")
        linearGradientElement.SetAttribute("y1", "100%")
        linearGradientElement.SetAttribute("x2", "100%")
        linearGradientElement.SetAttribute("y2", "0%")
        Dim stopElement As XmlElement = root.OwnerDocument.CreateElement("stop", root.NamespaceURI)
        linearGradientElement.AppendChild(stopElement)
        ' The first stop gives the bottom-left end glazingFillColor; the second, at 100%, gives
        ' the top-right end glazingFillColor2, and the colour blends linearly between them.
        stopElement.SetAttribute("offset", "0%")
        stopElement.SetAttribute("stop-color", glazingFillColor)
        Dim stopElement2 As XmlElement = root.OwnerDocument.CreateElement("stop", root.NamespaceURI)
        linearGradientElement.AppendChild(stopElement2)
        stopElement2.SetAttribute("offset", "100%")
        stopElement2.SetAttribute("stop-color", glazingFillColor2)

        ' Returned so the caller can append it; the gradient inside is already attached to it.
        Return defsElement
    End Function

    ''' <summary>
    ''' Draws a top-down sketch of a bifold door: a jamb-depth strip with a jamb block at each end,
    ''' and each bifold leaf as a thick line chained from a jamb, angled by doorAngle and
    ''' alternating up and down so the leaves zig-zag. Returns the SVG markup, or Nothing when the
    ''' door has no panels or no BifoldOpener panels.
    ''' </summary>
    Public Shared Function GetBifoldPlanThumbnail(data As DoorData, imageWidth As Double, doorAngle As Double, doorOpeningDirection As DoorDef.DoorOpeningDirectionEnum, showSingleDoorAsOpener As Boolean, Optional frameAppearance As FrameAppearance = Nothing) As String
        If frameAppearance Is Nothing Then frameAppearance = FrameAppearance.DefaultFrameAppearance
        ' GetDoorPanels is called with True, as in the door elevation builder. A Nothing or empty
        ' result returns Nothing rather than an empty SVG.
        Dim panels = PanelFactory.GetDoorPanels(data, True)
        If panels Is Nothing OrElse panels.Count = 0 Then Return Nothing

        ' Only BifoldOpener panels are drawn; a door whose panels are all of other types returns
        ' Nothing here.
        Dim bifoldPanels = panels.Where(Function(x) x.PanelType = PanelTypeEnum.BifoldOpener)
        If bifoldPanels.Count = 0 Then Return Nothing

        ' Bifold panels with no BifoldSide fall into neither list and are not drawn, yet they
        ' still count in the test above, and if one comes first it still sets the leaf length used
        ' for availableSpace.
        Dim bifoldLeftPanels = bifoldPanels.Where(Function(x) x.BifoldSide.HasValue AndAlso x.BifoldSide.Value = BifoldSideEnum.Left)
        Dim bifoldRightPanels = bifoldPanels.Where(Function(x) x.BifoldSide.HasValue AndAlso x.BifoldSide.Value = BifoldSideEnum.Right)

        ' Fallback styling. The block below replaces all of these from frameAppearance except
        ' bifoldDoorStrokeThickness, so leaves are drawn 10 units thick whatever the appearance
        ' says.
        Dim borderThickness = 4
        Dim borderStrokeColor = "#000000"
        Dim bifoldDoorStrokeThickness = 10
        Dim bifoldDoorStrokeColor = "#000000"
        Dim bifoldDoorFillColor = "#FFFFFF"

        ' The frame fill colour taken here fills the strip and both jamb rectangles; the leaves
        ' are lines with no fill.
        If frameAppearance IsNot Nothing Then
            With frameAppearance
                borderThickness = .FrameThickness
                borderStrokeColor = .FrameStrokeColor
                bifoldDoorFillColor = .FrameFillColor
                bifoldDoorStrokeColor = .BifoldDoorStrokeColor
            End With
        End If
        ' Clamp to 0..90 degrees. Below 0 the sine turns negative and would shrink the canvas,
        ' above 90 the cosine turns negative and leaves would run back past their start. Example:
        ' 120 becomes 90, -15 becomes 0.
        If doorAngle < 0 Then doorAngle = 0
        If doorAngle > 90 Then doorAngle = 90
        ' Degrees to radians for Math.Sin and Math.Cos below.
        Dim angleRad = doorAngle * GARTERO.Shared.Mathematics.Functions.DegsToRad

        ' How far one leaf reaches out from the jamb line: the sine of the angle times one leaf's
        ' length, the first bifold panel's XSize share of the clear width between the jambs.
        ' Example: Width 3000, JambWidth 50, XSize 0.25 and 30 degrees give 0.5 × 0.25 × 2900 =
        ' 362.5.
        Dim availableSpace = (Math.Sin(angleRad) * (bifoldPanels.First.XSize * (data.Width - data.JambWidth * 2)))
        Dim sizeX As Double = data.Width
        ' Twice the reach because leaves swing to both sides of the jamb line; the 362.5 reach
        ' gives a canvas 725 deep.
        Dim sizeY As Double = availableSpace * 2
        ' At 0 degrees the reach is zero, so the jamb depth is the minimum. That keeps jambYPos at
        ' or above zero, so the JambDepth-tall strip below never sticks out of the canvas.
        If sizeY < data.JambDepth Then sizeY = data.JambDepth

        ' Bounding box of the 0..sizeX by 0..sizeY canvas grown by 100 units on every side; its
        ' centre later anchors the leaf chains.
        Dim overallExtents As Extents = GetExtents(New Poly({New Point2D(0, 0),
                                                          New Point2D(0, sizeY),
                                                          New Point2D(sizeX, sizeY),
                                                          New Point2D(sizeX, 0)}), extraPadding:=100)

        ' A further fifth of the padded width and height is passed to Expand for both pairs of
        ' sides. Example: 3000 by 725 padded to 3200 by 925 gives 640 and 185.
        Dim overallExpansion = overallExtents.Width * Padding
        Dim overallExpansion2 = overallExtents.Height * Padding
        overallExtents.Expand(overallExpansion, overallExpansion2, overallExpansion, overallExpansion2)
        Dim translate = New Point2D(0, 0)
        If overallExtents.Left < 0 Then translate.X = -overallExtents.Left
        If overallExtents.Bottom < 0 Then translate.Y = -overallExtents.Bottom

        Dim imageCanvasWidth As Double = sizeX
        Dim imageCanvasHeight As Double = sizeY

        Dim sourceAspectRatio As Double = imageCanvasWidth / imageCanvasHeight
        Dim destAspectRatio As Double = overallExtents.Width / overallExtents.Height
        Dim scalingFactor As Double

        Dim xOffset As Point2D
        Dim yOffset As Point2D
        If sourceAspectRatio > 1 Then
            If destAspectRatio > sourceAspectRatio Then
                scalingFactor = imageCanvasWidth / overallExtents.Width
                yOffset = Point2D.FromY(imageCanvasHeight - (overallExtents.Height * scalingFactor)) / 2.0
            Else
                scalingFactor = imageCanvasHeight / overallExtents.Height
                xOffset = Point2D.FromX(imageCanvasWidth - (overallExtents.Width * scalingFactor)) / 2.0
            End If
        Else
            If destAspectRatio > sourceAspectRatio Then
                scalingFactor = imageCanvasWidth / overallExtents.Width
                yOffset = Point2D.FromY(imageCanvasHeight - (overallExtents.Height * scalingFactor)) / 2.0
            Else
                scalingFactor = imageCanvasHeight / overallExtents.Height
                xOffset = Point2D.FromX(imageCanvasWidth - (overallExtents.Width * scalingFactor)) / 2.0
            End If
        End If

        Dim translation As Point2D = overallExtents.Centre - New Point2D(sizeX / 2, sizeY / 2)
        Dim border As Double = data.JambWidth
        Dim borderHalf As Double = border / 2

        translation.ToTranslateXY(border, border + data.OuterSillThickness)

        Dim xmlDoc As New XmlDocument()
        Dim deviceSize As Double = borderThickness
        ' The svg root is created in the SVG namespace but never added to xmlDoc as its document
        ' element. Children take root.NamespaceURI, and the method returns root's own OuterXml.
        Dim root As XmlElement = xmlDoc.CreateElement("svg", "http://www.w3.org/2000/svg")
        ' The viewBox starts at minus the stroke width and adds twice that width to each
        ' dimension, so strokes centred on the canvas edge are not clipped. Example: 3000 by 725
        ' with thickness 4 gives "-4 -4 3008 733".
        root.SetAttribute("viewBox", String.Format("-{0} -{1} {2} {3}", deviceSize, deviceSize, imageCanvasWidth + deviceSize * 2, imageCanvasHeight + deviceSize * 2))
        ' xMinYMin meet scales the drawing uniformly to fit the viewport and pins it to the
        ' top-left, leaving any spare room on the right or at the bottom.
        root.SetAttribute("preserveAspectRatio", "xMinYMin meet")


        ' The strip and jamb rectangles go in this group. Leaf groups are appended to root after
        ' it, so the leaves paint over the jambs.
        Dim mainGroup As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI) 'To translate
        root.AppendChild(mainGroup)
        mainGroup.SetAttribute("class", "windowBorder")

        ' Top coordinate that centres the JambDepth-tall strip in the canvas: 725 deep with
        ' JambDepth 100 gives 312.5. These rectangles use the unflipped DrawRect overload, so this
        ' is an SVG top edge, not a Y-up value.
        Dim jambYPos = (sizeY - data.JambDepth) / 2 'Center of leaf
        'Render the outer frame to the jambWidth dimension
        DrawRect(mainGroup, 0, jambYPos, sizeX, data.JambDepth, CDbl(borderThickness), borderStrokeColor, bifoldDoorFillColor)
        ' Anchors for the leaf chains: the padded extents' centre moved half the canvas width left
        ' and right. They are Y-up points that DrawLine flips against sizeY.
        Dim TL = overallExtents.Centre.ToTranslateX(-sizeX / 2.0)
        Dim TR = overallExtents.Centre.ToTranslateX(sizeX / 2.0)

        ' One JambWidth-wide block at the left edge and one flush with the right edge at sizeX −
        ' JambWidth, both drawn over the full-width strip.
        DrawRect(mainGroup, 0, jambYPos, data.JambWidth, data.JambDepth, CDbl(borderThickness), borderStrokeColor, bifoldDoorFillColor)
        DrawRect(mainGroup, sizeX - data.JambWidth, jambYPos, data.JambWidth, data.JambDepth, CDbl(borderThickness), borderStrokeColor, bifoldDoorFillColor)


        ' Clear width between the jambs; leaf lengths are fractions of this value.
        Dim newSizeX As Double = sizeX - data.JambWidth * 2


        ' Starting fold direction: any doorOpeningDirection other than the enum's zero value
        ' starts the first leaf toward positive Y, which the flip puts higher in the image; zero
        ' starts it downward.
        Dim clockWise As Boolean = (doorOpeningDirection <> 0)
        If bifoldLeftPanels.Count > 0 Then
            ' Moves the left chain's start from the outer edge to the inner face of the left jamb.
            TL = TL.ToTranslateX(data.JambWidth)
            ' Every left leaf uses the first left panel's XSize, so leaves with differing widths
            ' are drawn the same length.
            Dim bifoldDirection = bifoldLeftPanels.First.XSize * newSizeX
            Dim bifoldDirection2 = angleRad
            ' With a single left leaf and showSingleDoorAsOpener False, the angle is forced to 0,
            ' so that leaf lies flat along the jamb line instead of swinging open.
            If showSingleDoorAsOpener = False AndAlso bifoldLeftPanels.Count() = 1 Then
                bifoldDirection2 = 0
            End If
            ' Across and out components of one leaf. Example: a 725 leaf at 30 degrees gives 627.9
            ' across and 362.5 out, the same as availableSpace when this panel is also the first
            ' bifold panel.
            Dim bifoldDirectionHorizontal = Math.Cos(bifoldDirection2) * bifoldDirection
            Dim bifoldDirectionVertical = Math.Sin(bifoldDirection2) * bifoldDirection
            For Each panel In bifoldLeftPanels
                Dim bifoldDoorGroup As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI)
                ' Each leaf gets its own group tagged leftPanel and appended straight to root.
                root.AppendChild(bifoldDoorGroup)
                bifoldDoorGroup.SetAttribute("class", "leftPanel")

                Dim nextPointOnArc As Point2D
                ' The tip is taken from the current start point. Flipping clockWise after each
                ' leaf alternates the vertical sign, which gives the zig-zag. Example: from (50,
                ' c) the first leaf ends at (677.9, c + 362.5) and the second returns to (1305.8,
                ' c).
                If clockWise Then
                    nextPointOnArc = TL.ToTranslateXY(bifoldDirectionHorizontal, bifoldDirectionVertical)
                Else
                    nextPointOnArc = TL.ToTranslateXY(bifoldDirectionHorizontal, -bifoldDirectionVertical)
                End If

                'Draw the Bifold Door
                DrawLine(bifoldDoorGroup, TL, nextPointOnArc, bifoldDoorStrokeThickness, bifoldDoorStrokeColor, 2, sizeY)
                ' The next leaf starts where this one ends, chaining the leaves across the
                ' opening.
                TL = nextPointOnArc
                clockWise = Not clockWise
            Next

        End If
        If bifoldRightPanels.Count > 0 Then
            ' The right chain restarts from the opening direction instead of continuing the left
            ' chain's alternation, so both chains start toward the same side.
            Dim startOnLeft As Boolean = (doorOpeningDirection <> 0)
            clockWise = startOnLeft
            ' Right start point: the extents' centre plus half the clear width plus a quarter jamb
            ' width. With the centre at 1500, clear width 2900 and JambWidth 50, that is 1500 +
            ' 1450 + 12.5 = 2962.5.
            TR = overallExtents.Centre.ToTranslateX((newSizeX / 2) + data.JambWidth / 4)
            ' Leaf length comes from the first right panel, mirroring the left side.
            Dim bifoldDirection = bifoldRightPanels.First.XSize * newSizeX
            Dim bifoldDirection2 = angleRad
            If showSingleDoorAsOpener = False AndAlso bifoldRightPanels.Count() = 1 Then
                bifoldDirection2 = 0
            End If


            Dim bifoldDirectionHorizontal = Math.Cos(bifoldDirection2) * bifoldDirection
            Dim bifoldDirectionVertical = Math.Sin(bifoldDirection2) * bifoldDirection
            For Each panel In bifoldRightPanels
                Dim bifoldDoorGroup As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI)
                root.AppendChild(bifoldDoorGroup)
                bifoldDoorGroup.SetAttribute("class", "rightPanel")

                Dim nextPointOnArc As Point2D
                If clockWise Then
                    ' Right leaves step toward lower X, so this chain runs from the right side
                    ' back toward the middle.
                    nextPointOnArc = TR.ToTranslateXY(-bifoldDirectionHorizontal, bifoldDirectionVertical)
                Else
                    nextPointOnArc = TR.ToTranslateXY(-bifoldDirectionHorizontal, -bifoldDirectionVertical)
                End If

                'Draw the Bifold Door
                DrawLine(bifoldDoorGroup, TR, nextPointOnArc, bifoldDoorStrokeThickness, bifoldDoorStrokeColor, 5, sizeY)
                ' The next right leaf starts from this leaf's tip.
                TR = nextPointOnArc
                clockWise = Not clockWise
            Next

        End If

        ' Serialises root alone, with all leaf and frame groups beneath it.
        Dim thumb As String = root.OuterXml
        Return thumb
    End Function

    ''' <summary>
    ''' Builds the front elevation of a window as an SVG string, or returns Nothing when
    ''' PanelFactory yields no panels. Drawing runs in Y-up units: outer frame and sill, then each
    ''' panel by type into mainGroup, then bars cut to the glass areas, then glass seal outlines;
    ''' opener marks go to annotationGroup, which paints last. fixedPanelsAreDummyVents gives Fixed
    ''' and Solid panels an opener-style lapped frame.
    ''' </summary>
    Public Shared Function GetSvg(data As WindowData, fixedPanelsAreDummyVents As Boolean, Optional appearance As FrameAppearance = Nothing) As String
        If appearance Is Nothing Then appearance = FrameAppearance.DefaultFrameAppearance
        ' A Nothing or empty panel list returns Nothing before any XML is built.
        Dim panels = PanelFactory.GetWindowPanels(data)
        If panels Is Nothing OrElse panels.Count = 0 Then Return Nothing
        Dim sizeX As Double = data.Width
        Dim sizeY As Double = data.Height

        ' Frame box padded by a fifth of its height on every side; 1200 by 1000 becomes −200..1400
        ' across and −200..1200 up.
        Dim overallExtents As Extents = GetExtents(New Poly({New Point2D(0, 0),
                                                          New Point2D(0, sizeY),
                                                          New Point2D(sizeX, sizeY),
                                                          New Point2D(sizeX, 0)}), extraPadding:=sizeY * Padding)

        ' The padded size then gives expansions of 1600 × 0.2 = 320 and 1400 × 0.2 = 280 for that
        ' example, passed to Expand for both pairs of sides.
        Dim overallExpansion = overallExtents.Width * Padding
        Dim overallExpansion2 = overallExtents.Height * Padding
        overallExtents.Expand(overallExpansion, overallExpansion2, overallExpansion, overallExpansion2)
        Dim translate = New Point2D(0, 0)
        If overallExtents.Left < 0 Then translate.X = -overallExtents.Left
        If overallExtents.Bottom < 0 Then translate.Y = -overallExtents.Bottom

        Dim imageCanvasWidth As Double = sizeX
        Dim imageCanvasHeight As Double = sizeY

        Dim sourceAspectRatio As Double = imageCanvasWidth / imageCanvasHeight
        Dim destAspectRatio As Double = overallExtents.Width / overallExtents.Height
        Dim scalingFactor As Double

        Dim xOffset As Point2D
        Dim yOffset As Point2D
        If sourceAspectRatio > 1 Then
            If destAspectRatio > sourceAspectRatio Then
                scalingFactor = imageCanvasWidth / overallExtents.Width
                yOffset = Point2D.FromY(imageCanvasHeight - (overallExtents.Height * scalingFactor)) / 2.0
            Else
                scalingFactor = imageCanvasHeight / overallExtents.Height
                xOffset = Point2D.FromX(imageCanvasWidth - (overallExtents.Width * scalingFactor)) / 2.0
            End If
        Else
            If destAspectRatio > sourceAspectRatio Then
                scalingFactor = imageCanvasWidth / overallExtents.Width
                yOffset = Point2D.FromY(imageCanvasHeight - (overallExtents.Height * scalingFactor)) / 2.0
            Else
                scalingFactor = imageCanvasHeight / overallExtents.Height
                xOffset = Point2D.FromX(imageCanvasWidth - (overallExtents.Width * scalingFactor)) / 2.0
            End If
        End If

        ' Offset from the frame's own centre to the extents' centre; it is the base for the sill
        ' line and for translate2. It is (0, 0) when the padding and expansion are equal on
        ' opposite sides.
        Dim translation As Point2D = overallExtents.Centre - New Point2D(sizeX / 2, sizeY / 2)
        Dim border As Double = data.JambWidth
        Dim borderHalf As Double = border / 2

        ' A jamb on each side, so twice JambWidth comes off the width and the height below.
        Dim frameStyleGroupInsetThickness = border * 2

        ' Origin of the inner opening in Y-up units: one jamb in from the left and a jamb plus the
        ' sill up from the bottom. Example: JambWidth 60 and sill 40 with a zero translation put
        ' it at (60, 100).
        Dim translate2 = translation.ToTranslateXY(border, border + data.OuterSillThickness)

        Dim xmlDoc As New XmlDocument()
        ' The frame stroke width doubles as the viewBox margin, so strokes on the canvas edge are
        ' not clipped.
        Dim deviceSize As Double = appearance.FrameThickness
        Dim root As XmlElement = xmlDoc.CreateElement("svg", "http://www.w3.org/2000/svg")
        root.SetAttribute("viewBox", String.Format("-{0} -{1} {2} {3}", deviceSize, deviceSize, imageCanvasWidth + deviceSize * 2, imageCanvasHeight + deviceSize * 2))
        root.SetAttribute("preserveAspectRatio", "xMinYMin meet")

        Dim glazingGradientId = "glazingGradient"
        ' Panel fills point at this gradient by formatting glazingGradientId into url(#...), so
        ' the defs must sit in this same root.
        Dim glazingGradient = GenerateSvgGlazingGradient(root, appearance.GlazingFillColor, appearance.GlazingFillColor2, glazingGradientId)
        root.AppendChild(glazingGradient)


        ' mainGroup holds frame, panels, bars and seals. annotationGroup is appended after it, so
        ' opener marks paint over the glass.
        Dim mainGroup As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI) 'To translate
        root.AppendChild(mainGroup)
        mainGroup.SetAttribute("class", "mainGroup")

        Dim annotationGroup As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI) 'To translate
        root.AppendChild(annotationGroup)
        annotationGroup.SetAttribute("class", "annotationGroup")

        Dim outerFrameGroup As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI)
        mainGroup.AppendChild(outerFrameGroup)
        outerFrameGroup.SetAttribute("class", "windowBorder")
        ' The outer frame uses the unflipped DrawRect at (0, 0). Because it spans the whole
        ' canvas, flipping would not move it.
        DrawRect(outerFrameGroup, 0, 0, sizeX, sizeY, CDbl(appearance.FrameThickness), appearance.FrameStrokeColor, appearance.FrameFillColor)

        ' The sill line sits OuterSillThickness above the bottom of the frame and runs across the
        ' full width.
        DrawLine(outerFrameGroup, translation.ToTranslateY(data.OuterSillThickness), translation.ToTranslateXY(sizeX, data.OuterSillThickness), appearance.FrameThickness, appearance.FrameStrokeColor, 1, sizeY)




        'Adjust for outerFrame
        sizeX = sizeX - frameStyleGroupInsetThickness
        ' From here on, sizeX and innerSizeY describe the inner opening rather than the whole
        ' frame. Example: 1200 by 1000 with JambWidth 60 and OuterSillThickness 40 gives 1080 by
        ' 840. sizeY stays the full height, so every DrawRect and DrawLine call flips Y against the
        ' drawing's height.
        Dim innerSizeY As Double = sizeY - frameStyleGroupInsetThickness - data.OuterSillThickness

        ' Half sizes of the inner opening, used to place its corners around its centre.
        Dim sizeXHalf As Double = sizeX / 2
        Dim sizeYHalf As Double = innerSizeY / 2

        'Define the remaining rectangle
        Dim centre As Point2D = New Point2D(sizeXHalf, sizeYHalf) + translate2
        ' Corner points of the inner opening. TL and BR sit at the lower Y, BL and TR at the
        ' higher Y, in Y-up space.
        Dim TL As Point2D = centre.ToTranslateXY(-sizeXHalf, -sizeYHalf)
        Dim BL As Point2D = centre.ToTranslateXY(-sizeXHalf, sizeYHalf)
        Dim TR As Point2D = centre.ToTranslateXY(sizeXHalf, sizeYHalf)
        Dim BR As Point2D = centre.ToTranslateXY(sizeXHalf, -sizeYHalf)

        ' L1 and L3 are the opening's vertical edges at low and high X; L2 is its edge at high Y.
        ' Panel edges built the same way are compared with these below.
        Dim L1 = New Line(TL, BL)
        Dim L2 = New Line(BL, TR)
        Dim L3 = New Line(TR, BR)
        Dim L4 = New Line(BL, TL)

        ' Half a jamb width. It trims panels that touch one side of the opening, spaces the two
        ' sashes apart and nudges bars when sashes are present.
        Dim openerOverlapLeftRight = data.JambWidth / 2

        ' Thickness of every bar rectangle drawn in the bar pass.
        Dim barThickness = data.BarThickness

        ' Glass rectangles collected as panels are drawn. The bar pass cuts bars to them and the
        ' final pass outlines each one, so every polygon must be added before those loops run.
        Dim allGlazingPolys As New List(Of Poly)
        ' Set by any Sash or DummySash panel; after the panel loop it shrinks the area used to
        ' place bars.
        Dim extendSizeYForSash As Boolean = False
        ' Margin in drawing units between a sash panel's outer box and its sashes; it is also the
        ' runner length.
        Dim inset As Double = 50
        ' First pass: frames and glass for every panel type except bars. HBar and VBar panels
        ' match no Case here and are drawn in the later pass.
        For Each panel In panels

            'Subpanels

            Dim subPanels As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI)
            mainGroup.AppendChild(subPanels)
            subPanels.SetAttribute("class", "elementPanesGroup")
            ' Panel centre in Y-up units: XPos and YPos scaled by the inner opening, offset by its
            ' origin. Example: XPos 0.25 and YPos 0.5 in a 1080 by 840 opening at (60, 100) give
            ' (330, 520).
            Dim centrePoint As Point2D = New Point2D(panel.XPos * sizeX, panel.YPos * innerSizeY) + translate2

            ' Panel size scaled the same way; the code below trims or enlarges it by panel type.
            Dim panelSizeX = panel.XSize * sizeX
            Dim panelSizeY = panel.YSize * innerSizeY
            Dim halfPanelSizeX = panelSizeX / 2
            Dim halfPanelSizeY = panelSizeY / 2

            Dim panelTL As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX, -halfPanelSizeY)
            Dim panelBL As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX, halfPanelSizeY)
            Dim panelTR As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX, halfPanelSizeY)
            Dim panelBR As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX, -halfPanelSizeY)
            Dim L1Panel = New Line(panelTL, panelBL)
            Dim L2Panel = New Line(panelBL, panelTR)
            Dim L3Panel = New Line(panelTR, panelBR)
            Dim L4Panel = New Line(panelBR, panelTL)
            ' Length by which each panel edge lies on the matching opening edge, within 0.001.
            ' allOverlap_Top compares the low-X edges (L1) and allOverlap_Bottom the high-X edges
            ' (L3), so those two drive the width rule; allOverlap_Left and allOverlap_Right drive
            ' the height rule.
            Dim allOverlap_Top = Drawing.Functions.GetLengthOverlappingForCoincidentLines(L1, L1Panel, precision:=0.001) 'Because we are comparing two objects, they are numerically inaccurate
            Dim allOverlap_Left = Drawing.Functions.GetLengthOverlappingForCoincidentLines(L2, L2Panel, precision:=0.001) 'Because we are comparing two objects, they are numerically inaccurate
            Dim allOverlap_Bottom = Drawing.Functions.GetLengthOverlappingForCoincidentLines(L3, L3Panel, precision:=0.001) 'Because we are comparing two objects, they are numerically inaccurate
            Dim allOverlap_Right = Drawing.Functions.GetLengthOverlappingForCoincidentLines(L4, L4Panel, precision:=0.001) 'Because we are comparing two objects, they are numerically inaccurate

            ' Only these glazed and solid types are trimmed; bars, sashes and coupled bars keep
            ' their scaled size here.
            If panel.PanelType = PanelTypeEnum.Fixed OrElse panel.PanelType = PanelTypeEnum.Opener OrElse panel.PanelType = PanelTypeEnum.Solid OrElse panel.PanelType = PanelTypeEnum.SolidWithDummyVent Then
                ' Width rule, treating anything within 0.0001 as zero. A panel on the high-X edge
                ' but not the low-X edge loses a whole JambWidth. One on the low-X edge only loses
                ' half a jamb and its centre moves a quarter jamb toward lower X. Touching both or
                ' neither leaves it unchanged. Example with JambWidth 60: a 540-wide panel on the
                ' low-X edge only becomes 510 and shifts 15 left.
                If Mathematics.Functions.ApproxEquals(allOverlap_Top, 0, 0.0001) AndAlso Mathematics.Functions.ApproxEquals(allOverlap_Bottom, 0, 0.0001) = False Then
                    panelSizeX -= data.JambWidth
                ElseIf Mathematics.Functions.ApproxEquals(allOverlap_Top, 0, 0.0001) <> Mathematics.Functions.ApproxEquals(allOverlap_Bottom, 0, 0.0001) Then
                    If Mathematics.Functions.ApproxEquals(allOverlap_Top, 0, 0.0001) Then centrePoint.TranslateX(openerOverlapLeftRight / 2) 'Shifted to useful position On OverallGroup
                    If Mathematics.Functions.ApproxEquals(allOverlap_Bottom, 0, 0.0001) Then centrePoint.TranslateX(-openerOverlapLeftRight / 2) 'Shifted to useful position On OverallGroup
                    panelSizeX -= openerOverlapLeftRight
                End If
                ' Height rule, the same pattern on the other pair. allOverlap_Left zero with
                ' allOverlap_Right non-zero takes a whole JambWidth off the height.
                ' allOverlap_Left non-zero with allOverlap_Right zero takes half a jamb off and
                ' moves the centre a quarter jamb down.
                If Mathematics.Functions.ApproxEquals(allOverlap_Left, 0, 0.0001) AndAlso Mathematics.Functions.ApproxEquals(allOverlap_Right, 0, 0.0001) = False Then
                    panelSizeY -= data.JambWidth
                ElseIf Mathematics.Functions.ApproxEquals(allOverlap_Left, 0, 0.0001) <> Mathematics.Functions.ApproxEquals(allOverlap_Right, 0, 0.0001) Then
                    If Mathematics.Functions.ApproxEquals(allOverlap_Left, 0, 0.0001) Then centrePoint.TranslateY(openerOverlapLeftRight / 2) 'Shifted to useful position On OverallGroup
                    If Mathematics.Functions.ApproxEquals(allOverlap_Right, 0, 0.0001) Then centrePoint.TranslateY(-openerOverlapLeftRight / 2) 'Shifted to useful position On OverallGroup
                    panelSizeY -= openerOverlapLeftRight
                End If
            End If


            ' Twice OpenerOverlap enlarges a lapped frame past the panel edge; twice
            ' OpenerFrameThickness is then taken off that frame to get the glass inside it.
            Dim frameStyleSubtractFromPanelDimension_OpenerLapExtend = data.OpenerOverlap * 2
            Dim frameStyleSubtractFromPanelDimension_OpenerLapInsetDepth = data.OpenerFrameThickness * 2
            Select Case panel.PanelType
                ' Coupled bar: only its two vertical sides are drawn, as lines at the panel's low
                ' and high X, lengthened by a jamb at each end. It records no glass polygon.
                Case PanelTypeEnum.SashCoupledBar
                    panelSizeY += data.JambWidth * 2
                    Dim p1 = centrePoint.ToTranslateXY(-panelSizeX / 2, -panelSizeY / 2)
                    Dim p2 = centrePoint.ToTranslateXY(-panelSizeX / 2, panelSizeY / 2)
                    Dim p3 = centrePoint.ToTranslateXY(panelSizeX / 2, -panelSizeY / 2)
                    Dim p4 = centrePoint.ToTranslateXY(panelSizeX / 2, panelSizeY / 2)

                    DrawLine(subPanels, p1, p2, appearance.FrameThickness, appearance.FrameStrokeColor, 1, sizeY)
                    DrawLine(subPanels, p3, p4, appearance.FrameThickness, appearance.FrameStrokeColor, 1, sizeY)

                Case PanelTypeEnum.Solid
                    ' As a dummy vent, a solid panel gets a lapped frame like an opener: the outer
                    ' rectangle is enlarged by the lap and the inner one reduced by the frame,
                    ' both filled with the frame colour. Example: 500 by 800 with OpenerOverlap 10
                    ' and OpenerFrameThickness 60 gives 520 by 820 outside and 400 by 700 inside.
                    If fixedPanelsAreDummyVents Then
                        panelSizeX += frameStyleSubtractFromPanelDimension_OpenerLapExtend
                        panelSizeY += frameStyleSubtractFromPanelDimension_OpenerLapExtend
                        DrawRect(subPanels, centrePoint, panelSizeX, panelSizeY, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)

                        panelSizeX -= frameStyleSubtractFromPanelDimension_OpenerLapInsetDepth
                        panelSizeY -= frameStyleSubtractFromPanelDimension_OpenerLapInsetDepth
                        Dim halfPanelSizeX1 = panelSizeX / 2
                        Dim halfPanelSizeY1 = panelSizeY / 2
                        DrawRect(subPanels, centrePoint, panelSizeX, panelSizeY, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)

                        Dim panelTL1 As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX1, -halfPanelSizeY1)
                        Dim panelBL1 As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX1, halfPanelSizeY1)
                        Dim panelTR1 As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX1, halfPanelSizeY1)
                        Dim panelBR1 As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX1, -halfPanelSizeY1)
                        ' The inner rectangle is recorded as a glass area, so bars are cut to it
                        ' and a seal outline is drawn round it, even though it has the frame fill.
                        allGlazingPolys.Add(New Poly({panelTL1, panelBL1, panelTR1, panelBR1}))
                    Else
                        ' Plain solid panel: one frame-coloured rectangle at the trimmed size,
                        ' recorded as a glass area for bars and seals.
                        DrawRect(subPanels, centrePoint, panelSizeX, panelSizeY, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)
                        Dim halfPanelSizeX1 = panelSizeX / 2
                        Dim halfPanelSizeY1 = panelSizeY / 2
                        Dim panelTL1 As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX1, -halfPanelSizeY1)
                        Dim panelBL1 As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX1, halfPanelSizeY1)
                        Dim panelTR1 As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX1, halfPanelSizeY1)
                        Dim panelBR1 As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX1, -halfPanelSizeY1)
                        allGlazingPolys.Add(New Poly({panelTL1, panelBL1, panelTR1, panelBR1}))
                    End If

                Case PanelTypeEnum.Fixed
                    ' Fixed glass follows the same two layouts as Solid; the difference is that
                    ' the inner or only rectangle is filled with the glass gradient.
                    If fixedPanelsAreDummyVents Then
                        panelSizeX += frameStyleSubtractFromPanelDimension_OpenerLapExtend
                        panelSizeY += frameStyleSubtractFromPanelDimension_OpenerLapExtend
                        DrawRect(subPanels, centrePoint, panelSizeX, panelSizeY, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)

                        panelSizeX -= frameStyleSubtractFromPanelDimension_OpenerLapInsetDepth
                        panelSizeY -= frameStyleSubtractFromPanelDimension_OpenerLapInsetDepth
                        Dim halfPanelSizeX1 = panelSizeX / 2
                        Dim halfPanelSizeY1 = panelSizeY / 2
                        DrawRect(subPanels, centrePoint, panelSizeX, panelSizeY, appearance.FrameThickness, appearance.FrameStrokeColor, String.Format("url(#{0})", glazingGradientId), sizeY, cornerRounding:=Nothing)

                        Dim panelTL1 As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX1, -halfPanelSizeY1)
                        Dim panelBL1 As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX1, halfPanelSizeY1)
                        Dim panelTR1 As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX1, halfPanelSizeY1)
                        Dim panelBR1 As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX1, -halfPanelSizeY1)
                        allGlazingPolys.Add(New Poly({panelTL1, panelBL1, panelTR1, panelBR1}))
                    Else
                        DrawRect(subPanels, centrePoint, panelSizeX, panelSizeY, appearance.FrameThickness, appearance.FrameStrokeColor, String.Format("url(#{0})", glazingGradientId), sizeY, cornerRounding:=Nothing)
                        Dim halfPanelSizeX1 = panelSizeX / 2
                        Dim halfPanelSizeY1 = panelSizeY / 2
                        Dim panelTL1 As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX1, -halfPanelSizeY1)
                        Dim panelBL1 As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX1, halfPanelSizeY1)
                        Dim panelTR1 As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX1, halfPanelSizeY1)
                        Dim panelBR1 As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX1, -halfPanelSizeY1)
                        allGlazingPolys.Add(New Poly({panelTL1, panelBL1, panelTR1, panelBR1}))
                    End If

                Case PanelTypeEnum.Opener

                    ' Openers are always lapped: the sash rectangle grows by 2 × OpenerOverlap
                    ' past the panel and the glass is 2 × OpenerFrameThickness smaller than that.
                    panelSizeX += frameStyleSubtractFromPanelDimension_OpenerLapExtend
                    panelSizeY += frameStyleSubtractFromPanelDimension_OpenerLapExtend
                    DrawRect(subPanels, centrePoint, panelSizeX, panelSizeY, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)

                    Dim panelSizeXGlazing = panelSizeX - frameStyleSubtractFromPanelDimension_OpenerLapInsetDepth
                    Dim panelSizeYGlazing = panelSizeY - frameStyleSubtractFromPanelDimension_OpenerLapInsetDepth
                    Dim halfGlazingSizeX = panelSizeXGlazing / 2
                    Dim halfGlazingSizeY = panelSizeYGlazing / 2
                    DrawRect(subPanels, centrePoint, panelSizeXGlazing, panelSizeYGlazing, appearance.FrameThickness, appearance.FrameStrokeColor, String.Format("url(#{0})", glazingGradientId), sizeY, cornerRounding:=Nothing)
                    ' Starting half size for the Cross mark, 80% of the glass half size; Cross
                    ' shrinks it by a further 0.8.
                    Dim deltaX As Double = halfGlazingSizeX * 0.8
                    Dim deltaY As Double = halfGlazingSizeY * 0.8
                    ' Opening marks are dashed lines in annotationGroup from two glass corners to
                    ' the middle of the edge on the named side. Nothing is drawn when the
                    ' orientation is unset.
                    If panel.OpenerHingeOrientation IsNot Nothing Then
                        Select Case panel.OpenerHingeOrientation.Value
                            ' Up: from both low-Y corners to the middle of the high-Y edge, which
                            ' the flip puts at the top of the image.
                            Case OpenerHingeOrientationEnum.Up
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-halfGlazingSizeX, -halfGlazingSizeY), centrePoint.ToTranslateY(halfGlazingSizeY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(halfGlazingSizeX, -halfGlazingSizeY), centrePoint.ToTranslateY(halfGlazingSizeY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                            ' Left: from both high-X corners to the middle of the low-X edge.
                            Case OpenerHingeOrientationEnum.Left
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(halfGlazingSizeX, -halfGlazingSizeY), centrePoint.ToTranslateX(-halfGlazingSizeX), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(halfGlazingSizeX, halfGlazingSizeY), centrePoint.ToTranslateX(-halfGlazingSizeX), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                            ' Right: from both low-X corners to the middle of the high-X edge.
                            Case OpenerHingeOrientationEnum.Right
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-halfGlazingSizeX, -halfGlazingSizeY), centrePoint.ToTranslateX(+halfGlazingSizeX), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-halfGlazingSizeX, halfGlazingSizeY), centrePoint.ToTranslateX(+halfGlazingSizeX), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                            ' Down: from both high-Y corners to the middle of the low-Y edge.
                            Case OpenerHingeOrientationEnum.Down
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-halfGlazingSizeX, halfGlazingSizeY), centrePoint.ToTranslateY(-halfGlazingSizeY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(+halfGlazingSizeX, halfGlazingSizeY), centrePoint.ToTranslateY(-halfGlazingSizeY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                            ' Cross: a box at 0.64 of the glass half size with both diagonals.
                            ' Example: 400 by 700 glass has half sizes 200 and 350, so the box
                            ' corners sit 128 across and 224 up or down from the centre.
                            Case OpenerHingeOrientationEnum.Cross
                                deltaX *= 0.8
                                deltaY *= 0.8
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-deltaX, -deltaY), centrePoint.ToTranslateXY(+deltaX, +deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(+deltaX, -deltaY), centrePoint.ToTranslateXY(-deltaX, +deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-deltaX, -deltaY), centrePoint.ToTranslateXY(-deltaX, +deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-deltaX, +deltaY), centrePoint.ToTranslateXY(deltaX, deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(+deltaX, +deltaY), centrePoint.ToTranslateXY(deltaX, -deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(deltaX, -deltaY), centrePoint.ToTranslateXY(-deltaX, -deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                        End Select
                    End If
                    ' Only the glass is recorded, not the lapped frame, so bars stop at the glass
                    ' edge.
                    Dim glazingTL = centrePoint.ToTranslateXY(-halfGlazingSizeX, -halfGlazingSizeY)
                    Dim glazingBL = centrePoint.ToTranslateXY(-halfGlazingSizeX, halfGlazingSizeY)
                    Dim glazingTR = centrePoint.ToTranslateXY(halfGlazingSizeX, halfGlazingSizeY)
                    Dim glazingBR = centrePoint.ToTranslateXY(halfGlazingSizeX, -halfGlazingSizeY)
                    allGlazingPolys.Add(New Poly({glazingTL, glazingBL, glazingTR, glazingBR}))

                Case PanelTypeEnum.Sash, PanelTypeEnum.DummySash
                    ' Marks the window as having sashes, so bar positions are recomputed in a
                    ' reduced area after this loop.
                    extendSizeYForSash = True
                    Dim sashCentre As Point2D = centrePoint
                    Dim sashRatio As Double = panel.SashRatio
                    DrawRect(subPanels, sashCentre, panelSizeX, panelSizeY, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)
                    ' The sashes sit inside a margin of inset on every side: an 1100-high panel
                    ' leaves 1000 for them.
                    panelSizeX -= inset * 2
                    panelSizeY -= inset * 2
                    Dim runnerLength As Double = inset
                    Dim runnerHalfLength As Double = runnerLength / 2

                    'Upper sash
                    Dim upperSashHeight As Double = panelSizeY / 2 - openerOverlapLeftRight
                    ' Default split: each sash is half the inner height less half a jamb, and the
                    ' upper one runs from half a jamb above the centre to the top. With 1000 inner
                    ' height and JambWidth 60, it is 470 high, spanning +30 to +500.
                    Dim upperSashCentre As Point2D = sashCentre.ToTranslateXY(0, upperSashHeight / 2 + openerOverlapLeftRight)
                    ' A SashRatio strictly between 0 and 1, other than 0.5, sets the upper sash's
                    ' share instead and keeps its top at the top of the inner area. Ratio 0.6
                    ' gives 600 − 30 = 570, spanning −70 to +500.
                    If sashRatio > 0 AndAlso sashRatio <> 0.5 AndAlso sashRatio < 1 Then
                        upperSashHeight = panelSizeY * sashRatio - openerOverlapLeftRight
                        upperSashCentre = sashCentre.ToTranslateXY(0, panelSizeY / 2 - upperSashHeight / 2)
                    End If
                    Dim halfSashHeight As Double = upperSashHeight / 2
                    DrawRect(subPanels, upperSashCentre, panelSizeX, upperSashHeight, appearance.FrameThickness, appearance.FrameStrokeColor, String.Format("url(#{0})", glazingGradientId), sizeY, cornerRounding:=Nothing)
                    Dim halfSashWidth As Double = panelSizeX / 2
                    Dim sashTL As Point2D = upperSashCentre.ToTranslateXY(-halfSashWidth, -halfSashHeight)
                    Dim sashBL As Point2D = upperSashCentre.ToTranslateXY(-halfSashWidth, halfSashHeight)
                    Dim sashTR As Point2D = upperSashCentre.ToTranslateXY(halfSashWidth, halfSashHeight)
                    Dim sashBR As Point2D = upperSashCentre.ToTranslateXY(halfSashWidth, -halfSashHeight)
                    ' Recorded as glass so bars are cut to the upper sash and it gets a seal
                    ' outline.
                    allGlazingPolys.Add(New Poly({sashTL, sashBL, sashTR, sashBR}))

                    'Lower sash
                    Dim lowerSashHeight As Double = panelSizeY / 2 - openerOverlapLeftRight
                    ' By default the lower sash mirrors the upper one: 470 high, spanning −500 to
                    ' −30, leaving a one-jamb gap. Its default centre is derived from
                    ' upperSashHeight, so the upper sash must be sized first.
                    Dim lowerSashCentre As Point2D = sashCentre.ToTranslateXY(0, -upperSashHeight / 2 - openerOverlapLeftRight)
                    ' With a custom ratio the lower sash takes the remaining share less half a
                    ' jamb, with its bottom at the bottom of the inner area. Ratio 0.6 gives 400 −
                    ' 30 = 370, spanning −500 to −130, again one jamb below the upper sash.
                    If sashRatio > 0 AndAlso sashRatio <> 0.5 AndAlso sashRatio < 1 Then
                        lowerSashHeight = panelSizeY * (1 - sashRatio) - openerOverlapLeftRight
                        lowerSashCentre = sashCentre.ToTranslateXY(0, -(panelSizeY / 2 - lowerSashHeight / 2))
                    End If
                    halfSashHeight = lowerSashHeight / 2
                    DrawRect(subPanels, lowerSashCentre, panelSizeX, lowerSashHeight, appearance.FrameThickness, appearance.FrameStrokeColor, String.Format("url(#{0})", glazingGradientId), sizeY, cornerRounding:=Nothing)
                    sashTL = lowerSashCentre.ToTranslateXY(-halfSashWidth, -halfSashHeight)
                    sashBL = lowerSashCentre.ToTranslateXY(-halfSashWidth, halfSashHeight)
                    sashTR = lowerSashCentre.ToTranslateXY(halfSashWidth, halfSashHeight)
                    sashBR = lowerSashCentre.ToTranslateXY(halfSashWidth, -halfSashHeight)
                    ' Recorded as glass like the upper sash.
                    allGlazingPolys.Add(New Poly({sashTL, sashBL, sashTR, sashBR}))

                    'Runners either side of the meeting rail
                    If sashRatio > 0 AndAlso sashRatio <> 0.5 AndAlso sashRatio < 1 Then
                        ' Moves the reference point so that runnerTop lands on the lower sash's
                        ' top edge. ratioShift equals (ratio − 0.5) × height: for 0.6 and 1000 it
                        ' is 100, so the point drops 60 + 100 = 160 and runnerTop is −130. Without
                        ' a ratio the drop is 60 and runnerTop is −30.
                        Dim ratioShift As Double = (0.5 - (1 - sashRatio)) * panelSizeY
                        sashCentre.TranslateY(-openerOverlapLeftRight * 2 - ratioShift)
                    Else
                        sashCentre.TranslateY(-openerOverlapLeftRight * 2)
                    End If
                    ' Three levels half a jamb apart: the top at the lower sash's top edge, then
                    ' the middle and bottom of the runner step.
                    Dim runnerTop As Double = sashCentre.Y + openerOverlapLeftRight
                    Dim runnerMiddle As Double = sashCentre.Y
                    Dim runnerBottom As Double = sashCentre.Y - openerOverlapLeftRight
                    ' Left runner: a vertical stroke down the sash edge, a slanted stroke out half
                    ' the runner length and down, then a flat stroke to the full runner length.
                    ' Since the runner length equals inset, it ends at the outer box's edge.
                    Dim leftEdge As Double = sashCentre.X - panelSizeX / 2
                    Dim leftRunnerMid As Double = leftEdge - runnerHalfLength
                    Dim leftRunnerEnd As Double = leftEdge - runnerLength
                    DrawLine(subPanels, New Point2D(leftEdge, runnerTop), New Point2D(leftEdge, runnerMiddle), appearance.FrameThickness, appearance.FrameStrokeColor, 1, sizeY)
                    DrawLine(subPanels, New Point2D(leftRunnerMid, runnerBottom), New Point2D(leftEdge, runnerMiddle), appearance.FrameThickness, appearance.FrameStrokeColor, 1, sizeY)
                    DrawLine(subPanels, New Point2D(leftRunnerMid, runnerBottom), New Point2D(leftRunnerEnd, runnerBottom), appearance.FrameThickness, appearance.FrameStrokeColor, 1, sizeY)
                    ' The right runner mirrors the left about the sash centre.
                    Dim rightEdge As Double = sashCentre.X + panelSizeX / 2
                    Dim rightRunnerMid As Double = rightEdge + runnerHalfLength
                    Dim rightRunnerEnd As Double = rightEdge + runnerLength
                    DrawLine(subPanels, New Point2D(rightEdge, runnerTop), New Point2D(rightEdge, runnerMiddle), appearance.FrameThickness, appearance.FrameStrokeColor, 1, sizeY)
                    DrawLine(subPanels, New Point2D(rightRunnerMid, runnerBottom), New Point2D(rightEdge, runnerMiddle), appearance.FrameThickness, appearance.FrameStrokeColor, 1, sizeY)
                    DrawLine(subPanels, New Point2D(rightRunnerMid, runnerBottom), New Point2D(rightRunnerEnd, runnerBottom), appearance.FrameThickness, appearance.FrameStrokeColor, 1, sizeY)

            End Select
        Next


        'Adjust for outerFrame
        If extendSizeYForSash Then
            ' With sashes present the bar area loses the same inset on every side as the sash
            ' layout. This applies to every bar in the window, not only those over a sash panel.
            sizeX = sizeX - inset * 2
            innerSizeY = innerSizeY - inset * 2
            translate2 = translate2.ToTranslateXY(inset, inset)
        End If
        ' Second pass, run once every glass polygon exists. Bars are drawn into their own groups
        ' after the panels, so they paint over the glass.
        For Each panel In panels
            If panel.PanelType = PanelTypeEnum.HBar OrElse panel.PanelType = PanelTypeEnum.VBar Then
                Dim barsGroup As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI)
                mainGroup.AppendChild(barsGroup)
                barsGroup.SetAttribute("class", "elementPanesGroup")

                Select Case panel.PanelType
                    Case PanelTypeEnum.HBar
                        ' Bar height in the inner area. With sashes, bars above the middle move up
                        ' a quarter jamb, and others, including one at exactly 0.5, move down a
                        ' quarter jamb.
                        Dim barY As Double = panel.YPos * innerSizeY
                        If extendSizeYForSash Then
                            If panel.YPos > 0.5 Then
                                barY += openerOverlapLeftRight / 2
                            Else
                                barY -= openerOverlapLeftRight / 2
                            End If
                        End If
                        Dim centrePoint As Point2D = New Point2D(panel.XPos * sizeX, barY) + translate2
                        Dim panelSizeX = panel.XSize * sizeX
                        ' A horizontal bar starts at its XPos point and runs XSize of the width
                        ' toward higher X; it is not centred on XPos.
                        Dim barLine = New Line(New Point2D(centrePoint.X, centrePoint.Y), New Point2D(centrePoint.X + panelSizeX, centrePoint.Y))
                        Dim results As New List(Of Line)
                        ' The bar line is cut against each glass polygon in turn. Each piece
                        ' TrimLine adds to results is drawn as a bar rectangle centred on the
                        ' piece, then results is cleared so the next polygon starts empty.
                        For Each glazingPoly In allGlazingPolys
                            TrimLines.TrimLine(glazingPoly, barLine, TrimLines.TrimModeEnum.Inclusive, results)
                            If results.Count > 0 Then
                                For Each rsLine In results
                                    Dim newCentre = (rsLine.Start + rsLine.End) / 2
                                    ' The piece's length becomes the rectangle width and
                                    ' barThickness its height.
                                    DrawRect(barsGroup, newCentre, rsLine.Length, barThickness, appearance.BarStrokeThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)
                                Next
                                results.Clear()
                            End If
                        Next
                    Case PanelTypeEnum.VBar
                        Dim barY As Double = panel.YPos * innerSizeY
                        ' Vertical bars are nudged only when YPos lies strictly between 0 and 1
                        ' and is not exactly 0.5.
                        If extendSizeYForSash AndAlso panel.YPos > 0 AndAlso panel.YPos < 1 Then
                            If panel.YPos > 0.5 Then
                                barY += openerOverlapLeftRight / 2
                            ElseIf panel.YPos < 0.5 Then
                                barY -= openerOverlapLeftRight / 2
                            End If
                        End If
                        Dim centrePoint As Point2D = New Point2D(panel.XPos * sizeX, barY) + translate2
                        Dim panelSizeY = panel.YSize * innerSizeY
                        ' A vertical bar starts at its YPos point and runs YSize of the height
                        ' toward higher Y.
                        Dim barLine = New Line(New Point2D(centrePoint.X, centrePoint.Y), New Point2D(centrePoint.X, centrePoint.Y + panelSizeY))
                        Dim results As New List(Of Line)
                        For Each glazingPoly In allGlazingPolys
                            TrimLines.TrimLine(glazingPoly, barLine, TrimLines.TrimModeEnum.Inclusive, results)
                            If results.Count > 0 Then
                                For Each rsLine In results
                                    Dim newCentre = (rsLine.Start + rsLine.End) / 2
                                    ' Width and height swap compared with horizontal bars:
                                    ' barThickness across, the piece's length along.
                                    DrawRect(barsGroup, newCentre, barThickness, rsLine.Length, appearance.BarStrokeThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)
                                Next
                                results.Clear()
                            End If
                        Next

                End Select
            End If
        Next
        ' Last pass in mainGroup: each glass polygon's bounding box gets an outline in the seal
        ' colour, drawn over the bars.
        For Each extent In allGlazingPolys
            Dim glazing As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI)
            mainGroup.AppendChild(glazing)
            glazing.SetAttribute("class", "elementPanesGroup")
            Dim extentValue = extent.GetExtents()
            ' #00000000 is eight-digit hex with zero alpha, so the rectangle has no visible fill
            ' and only its stroke shows.
            DrawRect(glazing, extentValue.Centre, extentValue.Width, extentValue.Height, appearance.GlazingSealThickness, appearance.GlazingSealStrokeColor, "#00000000", sizeY, cornerRounding:=Nothing)
        Next

        ' As in the bifold sketch, root alone is serialised.
        Dim thumb As String = root.OuterXml
        Return thumb
    End Function

    ''' <summary>
    ''' Builds the front elevation of a door the same way as the window overload, adding solid
    ''' overlays, sliding arrows, handles and bifold fold arrows. hideAdditonalOpenerInformation
    ''' suppresses the Opener hinge marks, sliding arrows, handles and fold arrows, but not the
    ''' hinge marks on BifoldOpener panels. There is no sash handling, so bars use the inner opening
    ''' unchanged.
    ''' </summary>
    Public Shared Function GetSvg(data As DoorData, Optional appearance As FrameAppearance = Nothing, Optional hideAdditonalOpenerInformation As Boolean = False) As String
        If appearance Is Nothing Then appearance = FrameAppearance.DefaultFrameAppearance
        ' Same call as the bifold sketch; a Nothing or empty list returns Nothing.
        Dim panels = PanelFactory.GetDoorPanels(data, True)
        If panels Is Nothing OrElse panels.Count = 0 Then Return Nothing
        Dim sizeX As Double = data.Width
        Dim sizeY As Double = data.Height

        ' Extents, padding, canvas margin and Y-up origin are worked out as in the window
        ' overload.
        Dim overallExtents As Extents = GetExtents(New Poly({New Point2D(0, 0),
                                                          New Point2D(0, sizeY),
                                                          New Point2D(sizeX, sizeY),
                                                          New Point2D(sizeX, 0)}), extraPadding:=sizeY * Padding)

        Dim overallExpansion = overallExtents.Width * Padding
        Dim overallExpansion2 = overallExtents.Height * Padding
        overallExtents.Expand(overallExpansion, overallExpansion2, overallExpansion, overallExpansion2)
        Dim translate = New Point2D(0, 0)
        If overallExtents.Left < 0 Then translate.X = -overallExtents.Left
        If overallExtents.Bottom < 0 Then translate.Y = -overallExtents.Bottom

        Dim imageCanvasWidth As Double = sizeX
        Dim imageCanvasHeight As Double = sizeY

        Dim sourceAspectRatio As Double = imageCanvasWidth / imageCanvasHeight
        Dim destAspectRatio As Double = overallExtents.Width / overallExtents.Height
        Dim scalingFactor As Double

        Dim xOffset As Point2D
        Dim yOffset As Point2D
        If sourceAspectRatio > 1 Then
            If destAspectRatio > sourceAspectRatio Then
                scalingFactor = imageCanvasWidth / overallExtents.Width
                yOffset = Point2D.FromY(imageCanvasHeight - (overallExtents.Height * scalingFactor)) / 2.0
            Else
                scalingFactor = imageCanvasHeight / overallExtents.Height
                xOffset = Point2D.FromX(imageCanvasWidth - (overallExtents.Width * scalingFactor)) / 2.0
            End If
        Else
            If destAspectRatio > sourceAspectRatio Then
                scalingFactor = imageCanvasWidth / overallExtents.Width
                yOffset = Point2D.FromY(imageCanvasHeight - (overallExtents.Height * scalingFactor)) / 2.0
            Else
                scalingFactor = imageCanvasHeight / overallExtents.Height
                xOffset = Point2D.FromX(imageCanvasWidth - (overallExtents.Width * scalingFactor)) / 2.0
            End If
        End If

        Dim translation As Point2D = overallExtents.Centre - New Point2D(sizeX / 2, sizeY / 2)
        Dim border As Double = data.JambWidth
        Dim borderHalf As Double = border / 2

        Dim frameStyleGroupInsetThickness = border * 2

        ' Origin of the inner opening: one jamb in and a jamb plus the sill up, as for windows.
        Dim translate2 = translation.ToTranslateXY(border, border + data.OuterSillThickness)

        Dim xmlDoc As New XmlDocument()
        Dim deviceSize As Double = appearance.FrameThickness
        Dim root As XmlElement = xmlDoc.CreateElement("svg", "http://www.w3.org/2000/svg")
        root.SetAttribute("viewBox", String.Format("-{0} -{1} {2} {3}", deviceSize, deviceSize, imageCanvasWidth + deviceSize * 2, imageCanvasHeight + deviceSize * 2))
        root.SetAttribute("preserveAspectRatio", "xMinYMin meet")

        Dim glazingGradientId = "glazingGradient"
        Dim glazingGradient = GenerateSvgGlazingGradient(root, appearance.GlazingFillColor, appearance.GlazingFillColor2, glazingGradientId)
        root.AppendChild(glazingGradient)


        Dim mainGroup As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI) 'To translate
        root.AppendChild(mainGroup)
        mainGroup.SetAttribute("class", "mainGroup")

        Dim annotationGroup As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI) 'To translate
        root.AppendChild(annotationGroup)
        annotationGroup.SetAttribute("class", "annotationGroup")

        Dim outerFrameGroup As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI)
        mainGroup.AppendChild(outerFrameGroup)
        outerFrameGroup.SetAttribute("class", "windowBorder")
        ' Outer frame and sill line, drawn as for windows.
        DrawRect(outerFrameGroup, 0, 0, sizeX, sizeY, CDbl(appearance.FrameThickness), appearance.FrameStrokeColor, appearance.FrameFillColor)

        DrawLine(outerFrameGroup, translation.ToTranslateY(data.OuterSillThickness), translation.ToTranslateXY(sizeX, data.OuterSillThickness), appearance.FrameThickness, appearance.FrameStrokeColor, 1, sizeY)


        'Adjust for outerFrame
        sizeX = sizeX - frameStyleGroupInsetThickness
        ' From here on, sizeX and innerSizeY describe the inner opening. sizeY stays the full
        ' height, so every later flip is against the drawing's height, as in GetSvg for WindowData.
        Dim innerSizeY As Double = sizeY - frameStyleGroupInsetThickness - data.OuterSillThickness

        Dim sizeXHalf As Double = sizeX / 2
        Dim sizeYHalf As Double = innerSizeY / 2

        'Define the remaining rectangle
        Dim centre As Point2D = New Point2D(sizeXHalf, sizeYHalf) + translate2
        Dim TL As Point2D = centre.ToTranslateXY(-sizeXHalf, -sizeYHalf)
        Dim BL As Point2D = centre.ToTranslateXY(-sizeXHalf, sizeYHalf)
        Dim TR As Point2D = centre.ToTranslateXY(sizeXHalf, sizeYHalf)
        Dim BR As Point2D = centre.ToTranslateXY(sizeXHalf, -sizeYHalf)

        Dim L1 = New Line(TL, BL)
        Dim L2 = New Line(BL, TR)
        Dim L3 = New Line(TR, BR)
        Dim L4 = New Line(BL, TL)

        ' Half a jamb width, used here for the one-sided panel trim.
        Dim openerOverlapLeftRight = data.JambWidth / 2

        Dim barThickness = data.BarThickness


        ' Glass rectangles for bars and seals; the sliding marks also read the most recent entry.
        Dim allGlazingPolys As New List(Of Poly)

        ' Data for the bifold fold arrows and handles, filled in panel order: the centre X of each
        ' sided bifold leaf, and the X of its high-X glass edge for left leaves or its low-X glass
        ' edge for right leaves.
        Dim leftPanelsWidthPositions As New List(Of Double)
        Dim rightPanelsWidthPositions As New List(Of Double)
        Dim allLeftPanelMidPointsForHinges As New List(Of Double)
        Dim allRightPanelMidPointsForHinges As New List(Of Double)
        For Each panel In panels

            Dim panelType = panel.PanelType
            'Subpanels

            Dim subPanels As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI)
            mainGroup.AppendChild(subPanels)
            subPanels.SetAttribute("class", "elementPanesGroup")

            ' Panel centre and size scaled into the inner opening as in the window overload.
            Dim centrePoint As Point2D = New Point2D(panel.XPos * sizeX, panel.YPos * innerSizeY) + translate2
            Dim panelSizeX = panel.XSize * sizeX
            Dim panelSizeY = panel.YSize * innerSizeY
            Dim halfPanelSizeX = panelSizeX / 2
            Dim halfPanelSizeY = panelSizeY / 2
            Dim panelTL As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX, -halfPanelSizeY)
            Dim panelBL As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX, halfPanelSizeY)
            Dim panelTR As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX, halfPanelSizeY)
            Dim panelBR As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX, -halfPanelSizeY)
            Dim L1Panel = New Line(panelTL, panelBL)
            Dim L2Panel = New Line(panelBL, panelTR)
            Dim L3Panel = New Line(panelTR, panelBR)
            Dim L4Panel = New Line(panelBR, panelTL)
            Dim allOverlap_Top = Drawing.Functions.GetLengthOverlappingForCoincidentLines(L1, L1Panel, precision:=0.001) 'Because we are comparing two objects, they are numerically inaccurate
            Dim allOverlap_Left = Drawing.Functions.GetLengthOverlappingForCoincidentLines(L2, L2Panel, precision:=0.001) 'Because we are comparing two objects, they are numerically inaccurate
            Dim allOverlap_Bottom = Drawing.Functions.GetLengthOverlappingForCoincidentLines(L3, L3Panel, precision:=0.001) 'Because we are comparing two objects, they are numerically inaccurate
            Dim allOverlap_Right = Drawing.Functions.GetLengthOverlappingForCoincidentLines(L4, L4Panel, precision:=0.001) 'Because we are comparing two objects, they are numerically inaccurate

            ' Same width and height trimming as for windows, with BifoldOpener included.
            If panelType = PanelTypeEnum.Fixed OrElse panelType = PanelTypeEnum.Opener OrElse panelType = PanelTypeEnum.BifoldOpener OrElse panelType = PanelTypeEnum.Solid OrElse panelType = PanelTypeEnum.SolidWithDummyVent Then
                If Mathematics.Functions.ApproxEquals(allOverlap_Top, 0, 0.0001) AndAlso Mathematics.Functions.ApproxEquals(allOverlap_Bottom, 0, 0.0001) = False Then
                    panelSizeX -= data.JambWidth
                ElseIf Mathematics.Functions.ApproxEquals(allOverlap_Top, 0, 0.0001) <> Mathematics.Functions.ApproxEquals(allOverlap_Bottom, 0, 0.0001) Then
                    If Mathematics.Functions.ApproxEquals(allOverlap_Top, 0, 0.0001) Then centrePoint.TranslateX(openerOverlapLeftRight / 2) 'Shifted to useful position On OverallGroup
                    If Mathematics.Functions.ApproxEquals(allOverlap_Bottom, 0, 0.0001) Then centrePoint.TranslateX(-openerOverlapLeftRight / 2) 'Shifted to useful position On OverallGroup
                    panelSizeX -= openerOverlapLeftRight
                End If
                If Mathematics.Functions.ApproxEquals(allOverlap_Left, 0, 0.0001) AndAlso Mathematics.Functions.ApproxEquals(allOverlap_Right, 0, 0.0001) = False Then
                    panelSizeY -= data.JambWidth
                ElseIf Mathematics.Functions.ApproxEquals(allOverlap_Left, 0, 0.0001) <> Mathematics.Functions.ApproxEquals(allOverlap_Right, 0, 0.0001) Then
                    If Mathematics.Functions.ApproxEquals(allOverlap_Left, 0, 0.0001) Then centrePoint.TranslateY(openerOverlapLeftRight / 2) 'Shifted to useful position On OverallGroup
                    If Mathematics.Functions.ApproxEquals(allOverlap_Right, 0, 0.0001) Then centrePoint.TranslateY(-openerOverlapLeftRight / 2) 'Shifted to useful position On OverallGroup
                    panelSizeY -= openerOverlapLeftRight
                End If
            End If


            Dim frameStyleSubtractFromPanelDimension_OpenerLapExtend = data.OpenerOverlap * 2
            Dim frameStyleSubtractFromPanelDimension_OpenerLapInsetDepth = data.OpenerFrameThickness * 2
            Select Case panelType
                Case PanelTypeEnum.SolidPanelOverlay
                    ' Solid overlay: one frame-filled rectangle with no glass polygon, so it gets
                    ' no seal outline and bars are not cut to it.
                    Dim newCentre As Point2D = centrePoint
                    If panel.SolidPanelOverlayPosition.HasValue Then
                        Select Case panel.SolidPanelOverlayPosition.Value
                            Case SolidPanelOverlayPositionEnum.Top
                                ' At the Top position the width shrinks by OpenerFrameThickness −
                                ' 2 × OpenerOverlap and the height by OpenerFrameThickness −
                                ' OpenerOverlap, and the centre rises by half the height cut so
                                ' the top edge stays put. Example: 60 and 10 take 40 off the width
                                ' and 50 off the height and raise the centre 25.
                                panelSizeX -= data.OpenerFrameThickness - data.OpenerOverlap * 2
                                panelSizeY -= data.OpenerFrameThickness - data.OpenerOverlap
                                newCentre = centrePoint.ToTranslateY((data.OpenerFrameThickness - data.OpenerOverlap) / 2)
                            Case Else
                                System.Diagnostics.Debugger.Break()
                        End Select
                    End If
                    DrawRect(subPanels, newCentre, panelSizeX, panelSizeY, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)

                Case PanelTypeEnum.Solid
                    ' Solid door panel: a frame-coloured rectangle recorded as a glass area for
                    ' bars and seals, with no lapped frame.
                    DrawRect(subPanels, centrePoint, panelSizeX, panelSizeY, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)

                    Dim halfPanelSizeX1 = panelSizeX / 2
                    Dim halfPanelSizeY1 = panelSizeY / 2
                    Dim panelTL1 As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX1, -halfPanelSizeY1)
                    Dim panelBL1 As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX1, halfPanelSizeY1)
                    Dim panelTR1 As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX1, halfPanelSizeY1)
                    Dim panelBR1 As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX1, -halfPanelSizeY1)
                    allGlazingPolys.Add(New Poly({panelTL1, panelBL1, panelTR1, panelBR1}))
                Case PanelTypeEnum.Fixed

                    ' Fixed door glass: a gradient-filled rectangle at the trimmed size, recorded
                    ' before the sliding marks so allGlazingPolys.Last is this panel.
                    DrawRect(subPanels, centrePoint, panelSizeX, panelSizeY, appearance.FrameThickness, appearance.FrameStrokeColor, String.Format("url(#{0})", glazingGradientId), sizeY, cornerRounding:=Nothing)
                    Dim halfPanelSizeX1 = panelSizeX / 2
                    Dim halfPanelSizeY1 = panelSizeY / 2
                    Dim panelTL1 As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX1, -halfPanelSizeY1)
                    Dim panelBL1 As Point2D = centrePoint.ToTranslateXY(-halfPanelSizeX1, halfPanelSizeY1)
                    Dim panelTR1 As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX1, halfPanelSizeY1)
                    Dim panelBR1 As Point2D = centrePoint.ToTranslateXY(halfPanelSizeX1, -halfPanelSizeY1)
                    allGlazingPolys.Add(New Poly({panelTL1, panelBL1, panelTR1, panelBR1}))

                    If hideAdditonalOpenerInformation = False Then
                        If panel.SlidingDoorDirection IsNot Nothing Then
                            Dim lastPoly = allGlazingPolys.Last
                            Dim lastPolyExtent = lastPoly.GetExtents()
                            ' The arrow line keeps 15% of the glass width clear at each end. The
                            ' arrowhead base sits 12 stroke widths in from the line's end and its
                            ' tip 16 beyond the base, so the tip passes the line end by 4 stroke
                            ' widths. Example: stroke 2 and 600-wide glass give a line from 90 to
                            ' 510 in from the glass edge.
                            Dim arrowInset = lastPolyExtent.Width * 0.15
                            Dim arrowHeight = appearance.OpenerStrokeThickness * 12
                            Select Case panel.SlidingDoorDirection.Value
                                Case SlidingDoorDirectionEnum.Left
                                    ' Left: a line across the glass at mid-height with the
                                    ' arrowhead at the low-X end pointing toward lower X.
                                    DrawLine(annotationGroup, New Point2D(lastPolyExtent.Left + arrowInset, lastPolyExtent.Centre.Y), New Point2D(lastPolyExtent.Right - arrowInset, lastPolyExtent.Centre.Y), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, sizeY)
                                    DrawLeftArrow(annotationGroup, New Point2D(lastPolyExtent.Left + arrowHeight + arrowInset, lastPolyExtent.Centre.Y), appearance.OpenerStrokeThickness * 12, appearance.OpenerStrokeThickness * 16, 0, appearance.OpenerStrokeColor, appearance.OpenerStrokeColor, 1, sizeY)
                                ' Right mirrors Left at the high-X end.
                                Case SlidingDoorDirectionEnum.Right
                                    DrawLine(annotationGroup, New Point2D(lastPolyExtent.Left + arrowInset, lastPolyExtent.Centre.Y), New Point2D(lastPolyExtent.Right - arrowInset, lastPolyExtent.Centre.Y), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, sizeY)
                                    DrawRightArrow(annotationGroup, New Point2D(lastPolyExtent.Right - arrowHeight - arrowInset, lastPolyExtent.Centre.Y), appearance.OpenerStrokeThickness * 12, appearance.OpenerStrokeThickness * 16, 0, appearance.OpenerStrokeColor, appearance.OpenerStrokeColor, 1, sizeY)
                                Case SlidingDoorDirectionEnum.None
                                    ' None: a small X whose arms reach 10% of the glass width from
                                    ' the centre on both axes, so it stays square on tall glass.
                                    Dim inset As Double = lastPolyExtent.Width * 0.2 / 2
                                    DrawLine(annotationGroup, lastPolyExtent.Centre.ToTranslateXY(-inset, -inset), lastPolyExtent.Centre.ToTranslateXY(inset, inset), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, sizeY)
                                    DrawLine(annotationGroup, lastPolyExtent.Centre.ToTranslateXY(-inset, inset), lastPolyExtent.Centre.ToTranslateXY(inset, -inset), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, sizeY)

                            End Select
                        End If
                    End If
                Case PanelTypeEnum.Opener

                    ' Door openers are lapped exactly as window openers.
                    panelSizeX += frameStyleSubtractFromPanelDimension_OpenerLapExtend
                    panelSizeY += frameStyleSubtractFromPanelDimension_OpenerLapExtend
                    DrawRect(subPanels, centrePoint, panelSizeX, panelSizeY, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)

                    Dim panelSizeXGlazing = panelSizeX - frameStyleSubtractFromPanelDimension_OpenerLapInsetDepth
                    Dim panelSizeYGlazing = panelSizeY - frameStyleSubtractFromPanelDimension_OpenerLapInsetDepth
                    Dim halfGlazingSizeX = panelSizeXGlazing / 2
                    Dim halfGlazingSizeY = panelSizeYGlazing / 2
                    DrawRect(subPanels, centrePoint, panelSizeXGlazing, panelSizeYGlazing, appearance.FrameThickness, appearance.FrameStrokeColor, String.Format("url(#{0})", glazingGradientId), sizeY, cornerRounding:=Nothing)
                    Dim deltaX As Double = halfGlazingSizeX * 0.8
                    Dim deltaY As Double = halfGlazingSizeY * 0.8
                    ' The hide flag suppresses these hinge marks; their geometry matches the
                    ' window opener marks.
                    If hideAdditonalOpenerInformation = False Then
                        If panel.OpenerHingeOrientation IsNot Nothing Then
                            Select Case panel.OpenerHingeOrientation.Value
                                Case OpenerHingeOrientationEnum.Up
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-halfGlazingSizeX, -halfGlazingSizeY), centrePoint.ToTranslateY(halfGlazingSizeY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(halfGlazingSizeX, -halfGlazingSizeY), centrePoint.ToTranslateY(halfGlazingSizeY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                Case OpenerHingeOrientationEnum.Left
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(halfGlazingSizeX, -halfGlazingSizeY), centrePoint.ToTranslateX(-halfGlazingSizeX), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(halfGlazingSizeX, halfGlazingSizeY), centrePoint.ToTranslateX(-halfGlazingSizeX), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                Case OpenerHingeOrientationEnum.Right
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-halfGlazingSizeX, -halfGlazingSizeY), centrePoint.ToTranslateX(+halfGlazingSizeX), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-halfGlazingSizeX, halfGlazingSizeY), centrePoint.ToTranslateX(+halfGlazingSizeX), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                Case OpenerHingeOrientationEnum.Down
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-halfGlazingSizeX, halfGlazingSizeY), centrePoint.ToTranslateY(-halfGlazingSizeY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(+halfGlazingSizeX, halfGlazingSizeY), centrePoint.ToTranslateY(-halfGlazingSizeY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                Case OpenerHingeOrientationEnum.Cross
                                    deltaX *= 0.8
                                    deltaY *= 0.8
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-deltaX, -deltaY), centrePoint.ToTranslateXY(+deltaX, +deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(+deltaX, -deltaY), centrePoint.ToTranslateXY(-deltaX, +deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-deltaX, -deltaY), centrePoint.ToTranslateXY(-deltaX, +deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-deltaX, +deltaY), centrePoint.ToTranslateXY(deltaX, deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(+deltaX, +deltaY), centrePoint.ToTranslateXY(deltaX, -deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                    DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(deltaX, -deltaY), centrePoint.ToTranslateXY(-deltaX, -deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                            End Select
                        End If
                    End If
                    ' Glass corners, reused below to place handles beside the glass.
                    Dim glazingTL = centrePoint.ToTranslateXY(-halfGlazingSizeX, -halfGlazingSizeY)
                    Dim glazingBL = centrePoint.ToTranslateXY(-halfGlazingSizeX, halfGlazingSizeY)
                    Dim glazingTR = centrePoint.ToTranslateXY(halfGlazingSizeX, halfGlazingSizeY)
                    Dim glazingBR = centrePoint.ToTranslateXY(halfGlazingSizeX, -halfGlazingSizeY)
                    allGlazingPolys.Add(New Poly({glazingTL, glazingBL, glazingTR, glazingBR}))

                    ' Handles sit at a fixed Y of 1000 drawing units, whatever the door height,
                    ' half an opener frame width out from a glass edge, which is the middle of the
                    ' lapped frame.
                    If hideAdditonalOpenerInformation = False Then
                        If panel.OpenerHingeOrientation IsNot Nothing Then
                            ' The enum's zero value puts the handle on the high-X side; Right puts
                            ' it on the low-X side. Other orientations get no handle.
                            If panel.OpenerHingeOrientation.Value = 0 Then
                                Dim hingeHandle As New Point2D(glazingBR.X + data.OpenerFrameThickness / 2, 1000)
                                DrawRect(annotationGroup, hingeHandle, 40, 160, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.HandleFillColor, sizeY, cornerRounding:=10)
                                ' A 40 by 160 rounded plate plus a 120 by 30 lever offset 50
                                ' toward the glass and 40 up.
                                DrawRect(annotationGroup, hingeHandle.ToTranslateXY(-50, 40), 120, 30, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.HandleFillColor, sizeY, cornerRounding:=10)
                            ElseIf panel.OpenerHingeOrientation.Value = OpenerHingeOrientationEnum.Right Then
                                Dim hingeHandle As New Point2D(glazingTL.X - data.OpenerFrameThickness / 2, 1000)
                                DrawRect(annotationGroup, hingeHandle, 40, 160, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.HandleFillColor, sizeY, cornerRounding:=10)
                                DrawRect(annotationGroup, hingeHandle.ToTranslateXY(50, 40), 120, 30, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.HandleFillColor, sizeY, cornerRounding:=10)
                            End If
                        End If
                    End If

                    ' Sliding marks match the Fixed case, with a 40 by 160 plate and a 20 by 100
                    ' inner bar on the side opposite the arrowhead.
                    If hideAdditonalOpenerInformation = False Then
                        If panel.SlidingDoorDirection IsNot Nothing Then
                            Dim lastPoly = allGlazingPolys.Last
                            Dim lastPolyExtent = lastPoly.GetExtents()
                            Dim arrowInset = lastPolyExtent.Width * 0.15
                            Dim arrowHeight = appearance.OpenerStrokeThickness * 12
                            Select Case panel.SlidingDoorDirection.Value
                                Case SlidingDoorDirectionEnum.Left
                                    DrawLine(annotationGroup, New Point2D(lastPolyExtent.Left + arrowInset, lastPolyExtent.Centre.Y), New Point2D(lastPolyExtent.Right - arrowInset, lastPolyExtent.Centre.Y), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, sizeY)
                                    DrawLeftArrow(annotationGroup, New Point2D(lastPolyExtent.Left + arrowHeight + arrowInset, lastPolyExtent.Centre.Y), appearance.OpenerStrokeThickness * 12, appearance.OpenerStrokeThickness * 16, 0, appearance.OpenerStrokeColor, appearance.OpenerStrokeColor, 1, sizeY)
                                    Dim handleRect2 As New Point2D(glazingBR.X + data.OpenerFrameThickness / 2, 1000)
                                    DrawRect(annotationGroup, handleRect2, 40, 160, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.HandleFillColor, sizeY, cornerRounding:=10)
                                    DrawRect(annotationGroup, handleRect2.ToTranslateXY(0, 20), 20, 100, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.HandleFillColor, sizeY, cornerRounding:=10)

                                Case SlidingDoorDirectionEnum.Right
                                    DrawLine(annotationGroup, New Point2D(lastPolyExtent.Left + arrowInset, lastPolyExtent.Centre.Y), New Point2D(lastPolyExtent.Right - arrowInset, lastPolyExtent.Centre.Y), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, sizeY)
                                    DrawRightArrow(annotationGroup, New Point2D(lastPolyExtent.Right - arrowHeight - arrowInset, lastPolyExtent.Centre.Y), appearance.OpenerStrokeThickness * 12, appearance.OpenerStrokeThickness * 16, 0, appearance.OpenerStrokeColor, appearance.OpenerStrokeColor, 1, sizeY)
                                    Dim handleRect2 As New Point2D(glazingTL.X - data.OpenerFrameThickness / 2, 1000)
                                    DrawRect(annotationGroup, handleRect2, 40, 160, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.HandleFillColor, sizeY, cornerRounding:=10)
                                    DrawRect(annotationGroup, handleRect2.ToTranslateXY(0, 20), 20, 100, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.HandleFillColor, sizeY, cornerRounding:=10)

                                Case SlidingDoorDirectionEnum.None
                                    Dim inset As Double = lastPolyExtent.Width * 0.2 / 2
                                    DrawLine(annotationGroup, lastPolyExtent.Centre.ToTranslateXY(-inset, -inset), lastPolyExtent.Centre.ToTranslateXY(inset, inset), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, sizeY)
                                    DrawLine(annotationGroup, lastPolyExtent.Centre.ToTranslateXY(-inset, inset), lastPolyExtent.Centre.ToTranslateXY(inset, -inset), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, sizeY)

                            End Select
                        End If
                    End If
                ' Bifold leaves are lapped like openers, and their hinge marks are drawn even when
                ' hideAdditonalOpenerInformation is True.
                Case PanelTypeEnum.BifoldOpener

                    panelSizeX += frameStyleSubtractFromPanelDimension_OpenerLapExtend
                    panelSizeY += frameStyleSubtractFromPanelDimension_OpenerLapExtend
                    DrawRect(subPanels, centrePoint, panelSizeX, panelSizeY, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)

                    Dim panelSizeXGlazing = panelSizeX - frameStyleSubtractFromPanelDimension_OpenerLapInsetDepth
                    Dim panelSizeYGlazing = panelSizeY - frameStyleSubtractFromPanelDimension_OpenerLapInsetDepth
                    Dim halfGlazingSizeX = panelSizeXGlazing / 2
                    Dim halfGlazingSizeY = panelSizeYGlazing / 2
                    DrawRect(subPanels, centrePoint, panelSizeXGlazing, panelSizeYGlazing, appearance.FrameThickness, appearance.FrameStrokeColor, String.Format("url(#{0})", glazingGradientId), sizeY, cornerRounding:=Nothing)
                    Dim deltaX As Double = halfGlazingSizeX * 0.8
                    Dim deltaY As Double = halfGlazingSizeY * 0.8
                    If panel.OpenerHingeOrientation IsNot Nothing Then
                        Select Case panel.OpenerHingeOrientation.Value
                            Case OpenerHingeOrientationEnum.Up
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-halfGlazingSizeX, -halfGlazingSizeY), centrePoint.ToTranslateY(halfGlazingSizeY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(halfGlazingSizeX, -halfGlazingSizeY), centrePoint.ToTranslateY(halfGlazingSizeY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                            Case OpenerHingeOrientationEnum.Left
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(halfGlazingSizeX, -halfGlazingSizeY), centrePoint.ToTranslateX(-halfGlazingSizeX), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(halfGlazingSizeX, halfGlazingSizeY), centrePoint.ToTranslateX(-halfGlazingSizeX), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                            Case OpenerHingeOrientationEnum.Right
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-halfGlazingSizeX, -halfGlazingSizeY), centrePoint.ToTranslateX(+halfGlazingSizeX), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-halfGlazingSizeX, halfGlazingSizeY), centrePoint.ToTranslateX(+halfGlazingSizeX), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                            Case OpenerHingeOrientationEnum.Down
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-halfGlazingSizeX, halfGlazingSizeY), centrePoint.ToTranslateY(-halfGlazingSizeY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(+halfGlazingSizeX, halfGlazingSizeY), centrePoint.ToTranslateY(-halfGlazingSizeY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                            Case OpenerHingeOrientationEnum.Cross
                                deltaX *= 0.8
                                deltaY *= 0.8
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-deltaX, -deltaY), centrePoint.ToTranslateXY(+deltaX, +deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(+deltaX, -deltaY), centrePoint.ToTranslateXY(-deltaX, +deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-deltaX, -deltaY), centrePoint.ToTranslateXY(-deltaX, +deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(-deltaX, +deltaY), centrePoint.ToTranslateXY(deltaX, deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(+deltaX, +deltaY), centrePoint.ToTranslateXY(deltaX, -deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                                DrawDashedLine(annotationGroup, centrePoint.ToTranslateXY(deltaX, -deltaY), centrePoint.ToTranslateXY(-deltaX, -deltaY), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, appearance.OpenerDashArray, sizeY)
                        End Select
                    End If
                    Dim glazingTL = centrePoint.ToTranslateXY(-halfGlazingSizeX, -halfGlazingSizeY)
                    Dim glazingBL = centrePoint.ToTranslateXY(-halfGlazingSizeX, halfGlazingSizeY)
                    Dim glazingTR = centrePoint.ToTranslateXY(halfGlazingSizeX, halfGlazingSizeY)
                    Dim glazingBR = centrePoint.ToTranslateXY(halfGlazingSizeX, -halfGlazingSizeY)
                    ' Records this leaf for the fold arrows; a leaf with no BifoldSide is drawn
                    ' but takes no part in them.
                    If panel.BifoldSide IsNot Nothing Then
                        Select Case panel.BifoldSide.Value
                            Case BifoldSideEnum.Left
                                If leftPanelsWidthPositions Is Nothing Then leftPanelsWidthPositions = New List(Of Double)
                                If allLeftPanelMidPointsForHinges Is Nothing Then allLeftPanelMidPointsForHinges = New List(Of Double)
                                leftPanelsWidthPositions.Add(centrePoint.X)
                                allLeftPanelMidPointsForHinges.Add(glazingTR.X)
                            Case BifoldSideEnum.Right
                                If rightPanelsWidthPositions Is Nothing Then rightPanelsWidthPositions = New List(Of Double)
                                If allRightPanelMidPointsForHinges Is Nothing Then allRightPanelMidPointsForHinges = New List(Of Double)
                                rightPanelsWidthPositions.Add(centrePoint.X)
                                allRightPanelMidPointsForHinges.Add(glazingTL.X)
                        End Select

                    End If
                    ' The glass is recorded after the side lists so bars and seals treat bifold
                    ' glass like opener glass.
                    allGlazingPolys.Add(New Poly({glazingTL, glazingBL, glazingTR, glazingBR}))

            End Select
        Next
        ' Bars are cut and drawn as in the window overload, without sash nudging.
        For Each panel In panels
            If panel.PanelType = PanelTypeEnum.HBar OrElse panel.PanelType = PanelTypeEnum.VBar Then
                Dim barsGroup As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI)
                mainGroup.AppendChild(barsGroup)
                barsGroup.SetAttribute("class", "elementPanesGroup")

                Select Case panel.PanelType
                    Case PanelTypeEnum.HBar
                        Dim centrePoint As Point2D = New Point2D(panel.XPos * sizeX, panel.YPos * innerSizeY) + translate2
                        Dim panelSizeX = panel.XSize * sizeX
                        Dim barLine = New Line(New Point2D(centrePoint.X, centrePoint.Y), New Point2D(centrePoint.X + panelSizeX, centrePoint.Y))
                        Dim results As New List(Of Line)
                        For Each glazingPoly In allGlazingPolys
                            TrimLines.TrimLine(glazingPoly, barLine, TrimLines.TrimModeEnum.Inclusive, results)
                            If results.Count > 0 Then
                                For Each rsLine In results
                                    Dim newCentre = (rsLine.Start + rsLine.End) / 2
                                    DrawRect(barsGroup, newCentre, rsLine.Length, barThickness, appearance.BarStrokeThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)
                                Next
                                results.Clear()
                            End If
                        Next
                    Case PanelTypeEnum.VBar
                        Dim centrePoint As Point2D = New Point2D(panel.XPos * sizeX, panel.YPos * innerSizeY) + translate2
                        Dim panelSizeY = panel.YSize * innerSizeY
                        Dim barLine = New Line(New Point2D(centrePoint.X, centrePoint.Y), New Point2D(centrePoint.X, centrePoint.Y + panelSizeY))
                        Dim results As New List(Of Line)
                        For Each glazingPoly In allGlazingPolys
                            TrimLines.TrimLine(glazingPoly, barLine, TrimLines.TrimModeEnum.Inclusive, results)
                            If results.Count > 0 Then
                                For Each rsLine In results
                                    Dim newCentre = (rsLine.Start + rsLine.End) / 2
                                    DrawRect(barsGroup, newCentre, barThickness, rsLine.Length, appearance.BarStrokeThickness, appearance.FrameStrokeColor, appearance.FrameFillColor, sizeY, cornerRounding:=Nothing)
                                Next
                                results.Clear()
                            End If
                        Next

                End Select
            End If
        Next

        ' Seal outlines, as for windows.
        For Each extent In allGlazingPolys
            Dim glazing As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI)
            mainGroup.AppendChild(glazing)
            glazing.SetAttribute("class", "elementPanesGroup")
            Dim extentValue = extent.GetExtents()
            DrawRect(glazing, extentValue.Centre, extentValue.Width, extentValue.Height, appearance.GlazingSealThickness, appearance.GlazingSealStrokeColor, "#00000000", sizeY, cornerRounding:=Nothing)
        Next
        ' Fold arrows and handles for bifold doors, drawn into annotationGroup along translate2.Y,
        ' the bottom of the inner opening.
        If hideAdditonalOpenerInformation = False Then
            If leftPanelsWidthPositions IsNot Nothing AndAlso leftPanelsWidthPositions.Count > 0 Then
                ' The arrow runs from the first to the last recorded left-leaf centre, so its
                ' extent follows PanelFactory's panel order.
                Dim first = leftPanelsWidthPositions.First
                Dim last = leftPanelsWidthPositions.Last
                ' One leaf gives first equal to last, a zero-length line, so both ends are pushed
                ' out by 60% of the half glass width, the start 12 stroke widths less to leave
                ' room for the arrowhead. Example: half glass 300 and stroke 2 move the start 156
                ' toward lower X and the end 180 toward higher X.
                If leftPanelsWidthPositions.Count = 1 Then
                    'Add Padding in this case
                    Dim singlePanelPadding = Math.Abs(first - allLeftPanelMidPointsForHinges.First)
                    first -= (singlePanelPadding * 0.6 - appearance.OpenerStrokeThickness * 12)
                    last += singlePanelPadding * 0.6
                End If
                Dim leftArrow As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI)
                annotationGroup.AppendChild(leftArrow)
                leftArrow.SetAttribute("class", "bifoldDirectionArrows")
                DrawLine(leftArrow, New Point2D(first, translate2.Y), New Point2D(last, translate2.Y), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, sizeY)
                ' The arrowhead's base sits at first, pointing toward lower X.
                DrawLeftArrow(leftArrow, New Point2D(first, translate2.Y), appearance.OpenerStrokeThickness * 12, appearance.OpenerStrokeThickness * 16, 0, appearance.OpenerStrokeColor, appearance.OpenerStrokeColor, 1, sizeY)
                ' This right-leaf handle is drawn only when left leaves also exist, because the
                ' test sits inside the left-side block. It goes half an opener frame width toward
                ' higher X from the last right leaf's low-X glass edge.
                If allRightPanelMidPointsForHinges IsNot Nothing AndAlso allRightPanelMidPointsForHinges.Count > 0 Then
                    Dim handleRect2 As New Point2D(allRightPanelMidPointsForHinges.Last + data.OpenerFrameThickness / 2, 1000)
                    DrawRect(annotationGroup, handleRect2, 40, 160, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.HandleFillColor, sizeY, cornerRounding:=10)
                    DrawRect(annotationGroup, handleRect2.ToTranslateXY(0, 20), 20, 100, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.HandleFillColor, sizeY, cornerRounding:=10)

                End If
            End If


            If rightPanelsWidthPositions IsNot Nothing AndAlso rightPanelsWidthPositions.Count > 0 Then
                Dim first = rightPanelsWidthPositions.First
                Dim last = rightPanelsWidthPositions.Last
                ' A single right leaf is padded as on the left, with the 12-stroke allowance at
                ' the end where the arrowhead sits.
                If rightPanelsWidthPositions.Count = 1 Then
                    'Add Padding in this case
                    Dim singlePanelPadding = Math.Abs(first - allRightPanelMidPointsForHinges.First)
                    first -= singlePanelPadding * 0.6
                    last += singlePanelPadding * 0.6 - appearance.OpenerStrokeThickness * 12
                End If
                Dim rightArrow As XmlElement = xmlDoc.CreateElement("g", root.NamespaceURI)
                annotationGroup.AppendChild(rightArrow)
                rightArrow.SetAttribute("class", "bifoldDirectionArrows")
                DrawLine(rightArrow, New Point2D(first, translate2.Y), New Point2D(last, translate2.Y), appearance.OpenerStrokeThickness, appearance.OpenerStrokeColor, 1, sizeY)
                ' The arrowhead's base sits at last, pointing toward higher X.
                DrawRightArrow(rightArrow, New Point2D(last, translate2.Y), appearance.OpenerStrokeThickness * 12, appearance.OpenerStrokeThickness * 16, 0, appearance.OpenerStrokeColor, appearance.OpenerStrokeColor, 1, sizeY)
                ' Likewise the left-leaf handle is drawn only when right leaves exist, half an
                ' opener frame width toward lower X from the first left leaf's high-X glass edge.
                If allLeftPanelMidPointsForHinges IsNot Nothing AndAlso allLeftPanelMidPointsForHinges.Count > 0 Then
                    Dim handleRect2 As New Point2D(allLeftPanelMidPointsForHinges.First - data.OpenerFrameThickness / 2, 1000)
                    DrawRect(annotationGroup, handleRect2, 40, 160, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.HandleFillColor, sizeY, cornerRounding:=10)
                    DrawRect(annotationGroup, handleRect2.ToTranslateXY(0, 20), 20, 100, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.HandleFillColor, sizeY, cornerRounding:=10)
                End If
            End If
        End If

        Dim thumb As String = root.OuterXml
        Return thumb
    End Function

    ''' <summary>
    ''' Decodes the Base64 text, passes the bytes and the Base64 string's length to
    ''' StreamHelper.Decompress, and reads the result as UTF-16 text. Text that is not valid Base64
    ''' makes Convert.FromBase64String throw FormatException.
    ''' </summary>
    Public Shared Function GetSvgFromBase64(svgBase64 As String) As String
        ' Encoding.Unicode is UTF-16 little-endian, so the compressed payload must hold text in
        ' that encoding.
        Dim enc = System.Text.Encoding.Unicode
        Dim decompressed As MemoryStream = StreamHelper.Decompress(System.Convert.FromBase64String(svgBase64), svgBase64.Length)
        Dim s = enc.GetString(decompressed.ToArray())
        Return s
    End Function
    ''' <summary>
    ''' Parses the decoded markup into a new XmlDocument; malformed markup makes LoadXml throw
    ''' XmlException.
    ''' </summary>
    Public Shared Function GetSvgXMLDocumentFromBase64(svgBase64 As String) As XmlDocument
        Dim svgDocument As New XmlDocument
        ' With no resolver set, LoadXml fetches nothing external, such as a referenced DTD or
        ' external entity.
        svgDocument.XmlResolver = Nothing
        svgDocument.LoadXml(GetSvgFromBase64(svgBase64))
        Return svgDocument
    End Function


    ''' <summary>
    ''' Appends a straight dashed path. dasharray is written as given, so it must already be a valid
    ''' stroke-dasharray value.
    ''' </summary>
    Private Shared Function DrawDashedLine(parentElement As XmlElement, pt1 As Point2D, pt2 As Point2D, strokeThickness As Double, stroke As String, opacity As Double, dasharray As String, canvasHeight As Double) As XmlElement
        Dim renderElement As XmlElement = parentElement.OwnerDocument.CreateElement("path", parentElement.NamespaceURI)
        parentElement.AppendChild(renderElement)
        ' Y is flipped against canvasHeight so callers work with Y pointing up. Example: with
        ' canvasHeight 1000, the point (100, 900) is written as 100,100, near the top.
        renderElement.SetAttribute("d", String.Format("M{0},{1}L{2},{3}", pt1.X, canvasHeight - pt1.Y, pt2.X, canvasHeight - pt2.Y))
        renderElement.SetAttribute("stroke-width", String.Format("{0}", strokeThickness))
        renderElement.SetAttribute("stroke", stroke)
        renderElement.SetAttribute("fill", "none")
        renderElement.SetAttribute("stroke-dasharray", String.Format("{0}", dasharray))
        renderElement.SetAttribute("opacity", String.Format("{0}", opacity))
        Return renderElement
    End Function
    ''' <summary>
    ''' Filled triangle: a vertical base at pt.X, height tall and centred on pt.Y, with the tip
    ''' length further toward lower X. Example: pt (200, 500), height 24, length 32 and canvas 1000
    ''' give M200,512L200,488L168,500; the fill closes the open path.
    ''' </summary>
    Private Shared Function DrawLeftArrow(parentElement As XmlElement, pt As Point2D, height As Double, length As Double, strokeThickness As Double, stroke As String, fill As String, opacity As Double, canvasHeight As Double) As XmlElement
        Dim renderElement As XmlElement = parentElement.OwnerDocument.CreateElement("path", parentElement.NamespaceURI)
        parentElement.AppendChild(renderElement)
        Dim height2 = height / 2
        renderElement.SetAttribute("d", String.Format("M{0},{1}L{2},{3}L{4},{5}", pt.X, canvasHeight - (pt.Y - height2), pt.X, canvasHeight - (pt.Y + height2), pt.X - length, canvasHeight - pt.Y))
        renderElement.SetAttribute("stroke-width", String.Format("{0}", strokeThickness))
        renderElement.SetAttribute("stroke", stroke)
        renderElement.SetAttribute("fill", fill)
        renderElement.SetAttribute("opacity", String.Format("{0}", opacity))
        Return renderElement
    End Function
    ''' <summary>
    ''' Solid straight path flipped like DrawDashedLine; fill none keeps it a bare line.
    ''' </summary>
    Private Shared Function DrawLine(parentElement As XmlElement, pt1 As Point2D, pt2 As Point2D, strokeThickness As Double, stroke As String, opacity As Double, canvasHeight As Double) As XmlElement
        Dim renderElement As XmlElement = parentElement.OwnerDocument.CreateElement("path", parentElement.NamespaceURI)
        parentElement.AppendChild(renderElement)
        renderElement.SetAttribute("d", String.Format("M{0},{1}L{2},{3}", pt1.X, canvasHeight - pt1.Y, pt2.X, canvasHeight - pt2.Y))
        renderElement.SetAttribute("stroke-width", String.Format("{0}", strokeThickness))
        renderElement.SetAttribute("stroke", stroke)
        renderElement.SetAttribute("fill", "none")
        renderElement.SetAttribute("opacity", String.Format("{0}", opacity))
        Return renderElement
    End Function
    ''' <summary>
    ''' Rectangle in raw SVG coordinates with no Y flip: x and y are its top-left corner. A zero or
    ''' negative width or height draws nothing and returns Nothing.
    ''' </summary>
    Private Shared Function DrawRect(parentElement As XmlElement, x As Double, y As Double, width As Double, height As Double, strokeThickness As Double, stroke As String, fill As String) As XmlElement
        If width <= 0 Then Return Nothing
        If height <= 0 Then Return Nothing
        Dim renderElement As XmlElement = parentElement.OwnerDocument.CreateElement("rect", parentElement.NamespaceURI)
        parentElement.AppendChild(renderElement)

        renderElement.SetAttribute("x", String.Format("{0}", x))
        renderElement.SetAttribute("y", String.Format("{0}", y))
        renderElement.SetAttribute("width", String.Format("{0}", width))
        renderElement.SetAttribute("height", String.Format("{0}", height))
        renderElement.SetAttribute("stroke-width", String.Format("{0}", strokeThickness))
        renderElement.SetAttribute("stroke", stroke)
        renderElement.SetAttribute("fill", fill)

        Return renderElement
    End Function
    ''' <summary>
    ''' Rectangle given by its centre in Y-up units. A zero or negative size appends nothing and
    ''' returns Nothing, which happens when trimming or lap arithmetic leaves a panel with no size.
    ''' </summary>
    Private Shared Function DrawRect(parentElement As XmlElement, origin As Point2D, width As Double, height As Double, strokeThickness As Double, stroke As String, fill As String, canvasHeight As Double, Optional cornerRounding As Double? = Nothing) As XmlElement
        If width <= 0 Then Return Nothing
        If height <= 0 Then Return Nothing
        Dim renderElement As XmlElement = parentElement.OwnerDocument.CreateElement("rect", parentElement.NamespaceURI)
        parentElement.AppendChild(renderElement)
        Dim w2 = width / 2
        Dim h2 = height / 2

        renderElement.SetAttribute("x", String.Format("{0}", origin.X - w2))
        ' x is the centre minus half the width, and y is the flipped top edge. Example: canvas
        ' 1000, centre (300, 400) and size 200 by 100 give x 200 and y 550.
        renderElement.SetAttribute("y", String.Format("{0}", canvasHeight - (origin.Y + h2)))
        renderElement.SetAttribute("width", String.Format("{0}", width))
        renderElement.SetAttribute("height", String.Format("{0}", height))
        renderElement.SetAttribute("stroke-width", String.Format("{0}", strokeThickness))
        renderElement.SetAttribute("stroke", stroke)
        renderElement.SetAttribute("fill", fill)
        ' Equal rx and ry round the corners; callers pass Nothing for square frames and 10 for
        ' handles.
        If cornerRounding.HasValue Then
            renderElement.SetAttribute("rx", String.Format("{0}", cornerRounding.Value))
            renderElement.SetAttribute("ry", String.Format("{0}", cornerRounding.Value))
        End If

        Return renderElement
    End Function

    ''' <summary>
    ''' Mirror of DrawLeftArrow: the same vertical base, with the tip at pt.X + length.
    ''' </summary>
    Private Shared Function DrawRightArrow(parentElement As XmlElement, pt As Point2D, height As Double, length As Double, strokeThickness As Double, stroke As String, fill As String, opacity As Double, canvasHeight As Double) As XmlElement
        Dim renderElement As XmlElement = parentElement.OwnerDocument.CreateElement("path", parentElement.NamespaceURI)
        parentElement.AppendChild(renderElement)
        Dim height2 = height / 2
        renderElement.SetAttribute("d", String.Format("M{0},{1}L{2},{3}L{4},{5}", pt.X, canvasHeight - (pt.Y - height2), pt.X, canvasHeight - (pt.Y + height2), pt.X + length, canvasHeight - pt.Y))
        renderElement.SetAttribute("stroke-width", String.Format("{0}", strokeThickness))
        renderElement.SetAttribute("stroke", stroke)
        renderElement.SetAttribute("fill", fill)
        renderElement.SetAttribute("opacity", String.Format("{0}", opacity))
        Return renderElement
    End Function

    ''' <summary>
    ''' Bounding box of outline grown by extraPadding on all four sides. Example: 1200 by 1000 with
    ''' padding 200 gives −200..1400 across and −200..1200 vertically.
    ''' </summary>
    Private Shared Function GetExtents(outline As Poly, extraPadding As Double) As Extents
        Dim minX As Double = Double.MaxValue
        Dim maxX As Double = Double.MinValue
        Dim minY As Double = Double.MaxValue
        Dim maxY As Double = Double.MinValue
        Dim hasValue = False
        ' The poly's own extents replace the sentinel starting values.
        If outline IsNot Nothing Then
            Dim polyExt = outline.GetExtents()
            hasValue = True
            minX = polyExt.Left
            maxX = polyExt.Right
            maxY = polyExt.Top
            minY = polyExt.Bottom
        End If
        ' A Nothing outline becomes a zero box at the origin, so the padding is never applied to
        ' Double.MaxValue or Double.MinValue.
        If hasValue = False Then
            minX = 0
            maxX = 0
            maxY = 0
            minY = 0
        End If

        minX -= extraPadding
        maxX += extraPadding

        minY -= extraPadding
        maxY += extraPadding

        ' Arguments follow the Extents constructor order used here: bottom, left, top, right.
        Return New Extents(minY, minX, maxY, maxX)
    End Function

End Class

End Namespace
