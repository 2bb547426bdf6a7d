' Turns a door's elevation style into a list of WindowPanel layout entries whose positions and
' sizes are fractions of the door's width and height. GetDoorPanels picks one case per style. Each
' case reads at most a few DoorData values, such as OpenerWidth over Width, OpenerHeight over
' Height, pane counts, JambWidth, BarThickness or SlidingDoorDirection, and adds panels, bars and
' overlays in a fixed order. Nothing is kept between calls, and each call builds and returns a new
' list. Styles without a case, and sliding pane counts without a branch, raise
' NotImplementedException.
Imports System.Collections.Generic

Namespace Parametrics
Partial Public Class PanelFactory

#Region "Panels for doors"
  ''' <summary>
  ''' makeBifoldPanelsOpeners only matters in the Bifold case, where it picks BifoldOpener instead
  ''' of Fixed. Ratios such as OpenerWidth / Width are Double divisions, so a zero Width gives
  ''' Infinity or NaN fractions rather than an exception, and no range check is made on the results.
  ''' For ordinary panels the second and third WindowPanel arguments are the panel's centre. For
  ''' HBar entries the second argument is the left edge of the span the bar covers, and the width
  ''' argument is that span.
  ''' </summary>
  Public Shared Function GetDoorPanels(doorData As DoorData, Optional makeBifoldPanelsOpeners As Boolean = False) As List(Of WindowPanel)
    ' A new list is made on each call, and its order is the order of the Add calls in the chosen
    ' case; nothing sorts it afterwards.
    Dim panels As New List(Of WindowPanel)
    ' Dispatches on the style's Value. Every case adds its entries and falls through to the single
    ' Return at the end, except the error branches, which throw.
    Select Case doorData.ParametricElevationStyle.Value

      #Region "Sliding"
      Case ParametricDoorElevationStyleEnum.PatioRightAndLeftOpeners ' Patio Right And Left Openers

        ' Fixed split: each of the two openers takes half the width whatever OpenerWidth holds.
        Dim openerWidthOfTotal As Double = 0.5

        ' The left leaf is centred at 0.25 and spans 0 to 0.5; the next line mirrors it at 0.75,
        ' spanning 0.5 to 1.
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, openerWidthOfTotal / 2, 0.5, openerWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (openerWidthOfTotal / 2), 0.5, openerWidthOfTotal, 1))

      ' Both directions give the same single full-size opener; the side named by the style has no
      ' effect on the entry built here.
      Case ParametricDoorElevationStyleEnum.PatioLeftOpener, ParametricDoorElevationStyleEnum.PatioRightOpener ' Patio Left Opener, Patio Right Opener

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1))

      Case ParametricDoorElevationStyleEnum.PatioRightOpenerLeftSideLight ' Patio Right Opener Left Side Light

        ' Example: OpenerWidth 30 and Width 90 give 1/3 for the opener and 2/3 for the fixed side
        ' light, so the fixed panel is centred at 1/3, the opener at 5/6, and the two meet at 2/3.
        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = 1 - operatorWidthOfTotal

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideLightWidthOfTotal / 2, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1))

      Case ParametricDoorElevationStyleEnum.PatioLeftOpenerRightSideLight ' Patio Left Opener Right Side Light

        ' This gives the same split as the mirrored style, but the side light share is computed
        ' from the remaining width directly. The two forms agree up to floating-point rounding.
        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = (doorData.Width - doorData.OpenerWidth) / doorData.Width
        Dim operatorX As Double = operatorWidthOfTotal / 2
        Dim operatorY As Double = 0.5
        Dim sideLightX As Double = 1 - (sideLightWidthOfTotal / 2)
        Dim sideLightY As Double = 0.5

        ' The opener goes first on the left, from 0 to operatorWidthOfTotal, and the fixed light
        ' fills the rest up to 1.
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, operatorX, operatorY, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideLightX, sideLightY, sideLightWidthOfTotal, 1))

      ' Here OpenerWidth is the centre opener's share, held in the variable sideLightWidthOfTotal,
      ' and the two fixed lights split what remains equally. Example: OpenerWidth 40 and Width 100
      ' give an opener of 0.4 centred at 0.5, and fixed lights of 0.3 centred at 0.15 and 0.85.
      ' The left and right styles share this layout.
      Case ParametricDoorElevationStyleEnum.PatioLeftOpenerWithSideLights, ParametricDoorElevationStyleEnum.PatioRightOpenerWithSideLights ' Patio Left Opener With Side Lights

        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim operatorWidthOfTotal As Double = (1 - sideLightWidthOfTotal) / 2

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, operatorWidthOfTotal / 2, 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1))

      ' Two centre openers of OpenerWidth each, with the rest split between two outer fixed
      ' lights. Example: OpenerWidth 30 and Width 120 give 0.25 for every panel, centred at 0.125,
      ' 0.375, 0.625 and 0.875. The first opener ends at oppWidthFrac + oppWidthOperFrac, which is
      ' exactly 0.5, so the second opener can be centred from 0.5.
      Case ParametricDoorElevationStyleEnum.PatioRightAndLeftOpenersWithSideLights ' Patio Right And Left Openers With Side Lights

        Dim oppWidthOperFrac = doorData.OpenerWidth / doorData.Width
        Dim oppWidthFrac = (1 - (2 * oppWidthOperFrac)) / 2
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, oppWidthFrac / 2.0, 0.5, oppWidthFrac, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, oppWidthFrac + (oppWidthOperFrac / 2.0), 0.5, oppWidthOperFrac, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5 + (oppWidthOperFrac / 2.0), 0.5, oppWidthOperFrac, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (oppWidthFrac / 2.0), 0.5, oppWidthFrac, 1))

      ' Two openers of OpenerWidth each sit on the right, and the fixed light takes the remainder
      ' on the left. Example: OpenerWidth 25 and Width 100 give a fixed light of 0.5 centred at
      ' 0.25, and openers of 0.25 centred at 0.625 and 0.875.
      Case ParametricDoorElevationStyleEnum.PatioRightAndLeftOpenersWithLeftSideLight ' Patio Right And Left Openers With Left Side Light

        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim openerWidthOfTotal As Double = 1 - 2 * sideLightWidthOfTotal

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, openerWidthOfTotal / 2, 0.5, openerWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, openerWidthOfTotal + (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))

      ' Mirror of the previous layout: the openers sit on the left, centred at 0.5 and 1.5 times
      ' their share, and the fixed light is on the right. With the same 25 over 100 example the
      ' centres are 0.125, 0.375 and 0.75.
      Case ParametricDoorElevationStyleEnum.PatioRightAndLeftOpenersWithRightSideLight ' Patio Right And Left Openers With Right Side Light

        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim openerWidthOfTotal As Double = 1 - 2 * sideLightWidthOfTotal

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, sideLightWidthOfTotal / 2, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1.5 * sideLightWidthOfTotal, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (openerWidthOfTotal / 2), 0.5, openerWidthOfTotal, 1))

      #End Region

      #Region "Bifold"
      Case ParametricDoorElevationStyleEnum.Bifold
        ' Every bifold panel shares this one type; the caller's flag decides whether all of them
        ' come out as BifoldOpener or all as Fixed.
        Dim wpType As PanelTypeEnum
        If makeBifoldPanelsOpeners Then
          wpType = PanelTypeEnum.BifoldOpener
        Else
          wpType = PanelTypeEnum.Fixed
        End If

        ' Prepare vars
        Dim totalPanes As Integer = doorData.TotalPanes

        ' A pane count of zero or less skips the loop and falls back to one full-size panel of the
        ' same type, so the list is never empty for this style.
        If totalPanes > 0 Then
          ' Counts down as panels are tagged, and once it reaches zero the remaining panels are
          ' tagged Right. A LeftPanes larger than TotalPanes makes every panel Left, and zero or a
          ' negative value makes every panel Right.
          Dim leftPanels As Integer = doorData.LeftPanes
          ' Reads the same TotalPanes value as totalPanes above.
          Dim totalPanels As Integer = doorData.TotalPanes

          ' VB's / operator always divides in floating point, so three panes give about 0.333 each
          ' rather than 0.
          Dim w As Double = 1 / totalPanels

          ' Build panels
          For i As Integer = 1 To totalPanels
            ' Centre of the i-th equal slot. Example: 4 panes give w = 0.25 and centres 0.125,
            ' 0.375, 0.625 and 0.875; with LeftPanes 1, only the first is tagged Left.
            Dim x As Double = (i - 0.5) * w
            Dim bfp As New WindowPanel(wpType, x, 0.5, w, 1)

            If leftPanels > 0 Then
              bfp.BifoldSide = BifoldSideEnum.Left
              leftPanels -= 1
            Else
              bfp.BifoldSide = BifoldSideEnum.Right
            End If
            panels.Add(bfp)
          Next
        Else
          ' No panes to handle, so one panel covering the door
          panels.Add(New WindowPanel(wpType, 0.5, 0.5, 1, 1))
        End If
      #End Region

      ' Four panels as in the symmetric two-opener style, each followed by an HBar. Each bar's
      ' second argument is that panel's left edge, its span is that panel's width, and it also
      ' gets JambWidth. Example: OpenerWidth 30 and Width 120 make every share 0.25, so the bars
      ' start at 0, 0.25, 0.5 and 0.75.
      Case ParametricDoorElevationStyleEnum.PatioRightAndLeftOpenersHorizontalBarWithSideLightsHorizontalBar ' Patio Right And Left Openers Horizontal Bar With Side Lights Horizontal Bar

        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim openerWidthOfTotal As Double = (1 - (2 * sideLightWidthOfTotal)) / 2

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, openerWidthOfTotal / 2, 0.5, openerWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, openerWidthOfTotal, 999999999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, openerWidthOfTotal + (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, openerWidthOfTotal, 0.5, sideLightWidthOfTotal, 999999999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5 + (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0.5, 0.5, sideLightWidthOfTotal, 999999999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (openerWidthOfTotal / 2), 0.5, openerWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 1 - openerWidthOfTotal, 0.5, openerWidthOfTotal, 999999999999, doorData.JambWidth))

      ' Fixed light on the left and two openers on the right, with a bar over each of the three
      ' panels. The third bar starts at openerWidthOfTotal plus sideLightWidthOfTotal, which
      ' equals 1 minus one opener share, the left edge of the last opener.
      Case ParametricDoorElevationStyleEnum.PatioRightAndLeftOpenersHorizontalBarLeftSideLightHorizontalBar ' Patio Right And Left Openers Horizontal Bar Left Side Light Horizontal Bar
        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim openerWidthOfTotal As Double = 1 - (2 * sideLightWidthOfTotal)

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, openerWidthOfTotal / 2, 0.5, openerWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, openerWidthOfTotal, 999999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, openerWidthOfTotal + (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, openerWidthOfTotal, 0.5, sideLightWidthOfTotal, 999999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, openerWidthOfTotal + sideLightWidthOfTotal, 0.5, sideLightWidthOfTotal, 999999999, doorData.JambWidth))

      ' Mirror layout: the openers run from 0 to two shares, and the fixed light runs from there
      ' to 1. Example: OpenerWidth 25 and Width 100 put the bars at 0, 0.25 and 0.5, the last one
      ' spanning the 0.5-wide fixed light.
      Case ParametricDoorElevationStyleEnum.PatioRightAndLeftOpenersHorizontalBarRightSideLightHorizontalBar ' Patio Right And Left Openers Horizontal Bar Right Side Light Horizontal Bar

        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim openerWidthOfTotal As Double = 1 - (2 * sideLightWidthOfTotal)

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, sideLightWidthOfTotal / 2, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, sideLightWidthOfTotal, 999999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1.5 * sideLightWidthOfTotal, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, sideLightWidthOfTotal, 0.5, sideLightWidthOfTotal, 999999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (openerWidthOfTotal / 2), 0.5, openerWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 1 - openerWidthOfTotal, 0.5, openerWidthOfTotal, 999999999, doorData.JambWidth))

      ' Same four panels as the symmetric layout, but bars are added only over the two centre
      ' openers, at their left edges openerWidthOfTotal and 0.5.
      Case ParametricDoorElevationStyleEnum.PatioRightAndLeftOpenersHorizontalBarWithSideLights ' Patio Right And Left Openers Horizontal Bar With Side Lights

        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim openerWidthOfTotal As Double = (1 - (2 * sideLightWidthOfTotal)) / 2

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, openerWidthOfTotal / 2, 0.5, openerWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, openerWidthOfTotal + (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, openerWidthOfTotal, 0.5, sideLightWidthOfTotal, 999999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5 + (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0.5, 0.5, sideLightWidthOfTotal, 999999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (openerWidthOfTotal / 2), 0.5, openerWidthOfTotal, 1))

      ' Same four panels, with bars only over the two outer fixed lights, starting at 0 and at 1
      ' minus a fixed light's share.
      Case ParametricDoorElevationStyleEnum.PatioRightAndLeftOpenersWithSideLightsHorizontalBar ' Patio Right And Left Openers With Side Lights Horizontal Bar

        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim openerWidthOfTotal As Double = (1 - (2 * sideLightWidthOfTotal)) / 2

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, openerWidthOfTotal / 2, 0.5, openerWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, openerWidthOfTotal, 999999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, openerWidthOfTotal + (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5 + (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (openerWidthOfTotal / 2), 0.5, openerWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 1 - openerWidthOfTotal, 0.5, openerWidthOfTotal, 999999999, doorData.JambWidth))

      Case ParametricDoorElevationStyleEnum.PatioRightAndLeftOpenersHorizontalBar ' Patio Right And Left Openers Horizontal Bar

        ' Two equal halves whatever OpenerWidth holds; the bars start at 0 and 0.5 and each spans
        ' one half.
        Dim openerWidthOfTotal As Double = 0.5

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, openerWidthOfTotal / 2, 0.5, openerWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, openerWidthOfTotal, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (openerWidthOfTotal / 2), 0.5, openerWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, openerWidthOfTotal, 0.5, openerWidthOfTotal, 999999, doorData.JambWidth))

      ' This style and the right-hand one below build identical entries: one full-size opener, a
      ' full-width HBar, and a VBar placed at x 0.5 with y 0 and height 1.
      Case ParametricDoorElevationStyleEnum.PatioFourPanelLeftOpener ' Patio Four Panel Left Opener

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, 1, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.VBar, 0.5, 0, 9999999, 1, doorData.JambWidth))

      Case ParametricDoorElevationStyleEnum.PatioFourPanelRightOpener ' Patio Four Panel Right Opener

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, 1, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.VBar, 0.5, 0, 9999999, 1, doorData.JambWidth))

      ' The left and right vertical bar styles both give one full-size opener plus a VBar at x
      ' 0.5.
      Case ParametricDoorElevationStyleEnum.PatioLeftOpenerVerticalBar ' Patio Left Opener Vertical Bar

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.VBar, 0.5, 0, 9999999, 1, doorData.JambWidth))

      Case ParametricDoorElevationStyleEnum.PatioRightOpenerVerticalBar ' Patio Right Opener Vertical Bar

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.VBar, 0.5, 0, 9999999, 1, doorData.JambWidth))

      ' A centre opener of OpenerWidth with fixed lights on either side, as in the plain side
      ' light style. Only the opener gets a bar, starting at its left edge, operatorWidthOfTotal.
      ' Example: OpenerWidth 40 and Width 100 put the bar at 0.3 with a span of 0.4. The
      ' right-hand style below is identical.
      Case ParametricDoorElevationStyleEnum.PatioLeftOpenerHorizontalBarWithSideLights ' Patio Left Opener Horizontal Bar With Side Lights

        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim operatorWidthOfTotal As Double = (1 - sideLightWidthOfTotal) / 2

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, operatorWidthOfTotal / 2, 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, operatorWidthOfTotal, 0.5, sideLightWidthOfTotal, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1))

      Case ParametricDoorElevationStyleEnum.PatioRightOpenerHorizontalBarWithSideLights ' Patio Right Opener Horizontal Bar With Side Lights

        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim operatorWidthOfTotal As Double = (1 - sideLightWidthOfTotal) / 2

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, operatorWidthOfTotal / 2, 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, operatorWidthOfTotal, 0.5, sideLightWidthOfTotal, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1))

      ' Same three panels, but the bars go over the two fixed lights instead, at 0 and at 1 minus
      ' a fixed light's share; the right-hand style below matches it.
      Case ParametricDoorElevationStyleEnum.PatioLeftOpenerWithSideLightsHorizontalBar ' Patio Left Opener With Side Lights Horizontal Bar

        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim operatorWidthOfTotal As Double = (1 - sideLightWidthOfTotal) / 2

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, operatorWidthOfTotal / 2, 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, operatorWidthOfTotal, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 1 - operatorWidthOfTotal, 0.5, operatorWidthOfTotal, 999999, doorData.JambWidth))

      Case ParametricDoorElevationStyleEnum.PatioRightOpenerWithSideLightsHorizontalBar ' Patio Right Opener With Side Lights Horizontal Bar

        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim operatorWidthOfTotal As Double = (1 - sideLightWidthOfTotal) / 2

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, operatorWidthOfTotal / 2, 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, operatorWidthOfTotal, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 1 - operatorWidthOfTotal, 0.5, operatorWidthOfTotal, 999999, doorData.JambWidth))

      ' Bars over all three panels, each starting at its panel's left edge: 0,
      ' operatorWidthOfTotal, and 1 minus operatorWidthOfTotal. The right-hand style below builds
      ' the same list.
      Case ParametricDoorElevationStyleEnum.PatioLeftOpenerHorizontalBarWithSideLightsHorizontalBar ' Patio Left Opener Horizontal Bar With Side Lights Horizontal Bar

        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim operatorWidthOfTotal As Double = (1 - sideLightWidthOfTotal) / 2

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, operatorWidthOfTotal / 2, 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, operatorWidthOfTotal, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, operatorWidthOfTotal, 0.5, sideLightWidthOfTotal, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 1 - operatorWidthOfTotal, 0.5, operatorWidthOfTotal, 999999, doorData.JambWidth))

      Case ParametricDoorElevationStyleEnum.PatioRightOpenerHorizontalBarWithSideLightsHorizontalBar ' Patio Right Opener Horizontal Bar With Side Lights Horizontal Bar

        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim operatorWidthOfTotal As Double = (1 - sideLightWidthOfTotal) / 2

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, operatorWidthOfTotal / 2, 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, operatorWidthOfTotal, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, operatorWidthOfTotal, 0.5, sideLightWidthOfTotal, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 1 - operatorWidthOfTotal, 0.5, operatorWidthOfTotal, 999999, doorData.JambWidth))

      ' Opener on the left with a bar from 0 across its width; the fixed light to its right gets
      ' no bar. Example: OpenerWidth 30 and Width 90 give a bar from 0 spanning 1/3 and a fixed
      ' light centred at 2/3.
      Case ParametricDoorElevationStyleEnum.PatioLeftOpenerHorizontalBarWithRightSideLight ' Patio Left Opener Horizontal Bar with Right Side Light

        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = (doorData.Width - doorData.OpenerWidth) / doorData.Width

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, operatorWidthOfTotal / 2, 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, operatorWidthOfTotal, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))

      ' Fixed light on the left and opener on the right. The bar starts at sideLightWidthOfTotal,
      ' the opener's left edge, and is added after both panels.
      Case ParametricDoorElevationStyleEnum.PatioRightOpenerHorizontalBarWithLeftSideLight ' Patio Right Opener Horizontal Bar with Left Side Light

        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = 1 - operatorWidthOfTotal

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideLightWidthOfTotal / 2, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, sideLightWidthOfTotal, 0.5, operatorWidthOfTotal, 999999, doorData.JambWidth))

      ' A single full-size opener with one full-width bar; the right-hand style below is
      ' identical.
      Case ParametricDoorElevationStyleEnum.PatioLeftOpenerHorizontalBar ' Patio Left Opener Horizontal Bar

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, 1, 999999, doorData.JambWidth))

      Case ParametricDoorElevationStyleEnum.PatioRightOpenerHorizontalBar ' Patio Right Opener Horizontal Bar

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, 1, 999999, doorData.JambWidth))

      ' The bar spans only the left fixed light, starting from 0.
      Case ParametricDoorElevationStyleEnum.PatioRightOpenerWithLeftSideLightHorizontalBar ' Patio Right Opener With Left Side Light Horizontal Bar

        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = 1 - operatorWidthOfTotal

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideLightWidthOfTotal / 2, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, sideLightWidthOfTotal, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1))

      ' The bar spans only the right fixed light, starting at 1 minus its share, which equals
      ' operatorWidthOfTotal.
      Case ParametricDoorElevationStyleEnum.PatioLeftOpenerWithRightSideLightHorizontalBar ' Patio Left Opener With Right Side Light Horizontal Bar

        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = (doorData.Width - doorData.OpenerWidth) / doorData.Width

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, operatorWidthOfTotal / 2, 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 1 - sideLightWidthOfTotal, 0.5, sideLightWidthOfTotal, 999999, doorData.JambWidth))

      ' Bars over both panels: one from 0 over the fixed light, and one from sideLightWidthOfTotal
      ' over the opener.
      Case ParametricDoorElevationStyleEnum.PatioRightOpenerHorizontalBarWithLeftSideLightHorizontalBar ' Patio Right Opener Horizontal Bar With Left Side Light Horizontal Bar

        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = 1 - operatorWidthOfTotal

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideLightWidthOfTotal / 2, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, sideLightWidthOfTotal, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, sideLightWidthOfTotal, 0.5, operatorWidthOfTotal, 999999, doorData.JambWidth))

      ' Bars over both panels: one from 0 over the opener, and one from 1 minus the fixed light's
      ' share over the fixed light.
      Case ParametricDoorElevationStyleEnum.PatioLeftOpenerHorizontalBarWithRightSideLightHorizontalBar ' Patio Left Opener Horizontal Bar With Right Side Light Horizontal Bar

        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = (doorData.Width - doorData.OpenerWidth) / doorData.Width

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, operatorWidthOfTotal / 2, 0.5, operatorWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, operatorWidthOfTotal, 999999, doorData.JambWidth))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 1 - sideLightWidthOfTotal, 0.5, sideLightWidthOfTotal, 999999, doorData.JambWidth))

      Case ParametricDoorElevationStyleEnum.Sliding
        ' Type for the panels that receive a direction below. It starts as Fixed and becomes
        ' Opener whenever the door carries any SlidingDoorDirection value.
        Dim oppFixedFieldType As PanelTypeEnum = PanelTypeEnum.Fixed
        If doorData.SlidingDoorDirection IsNot Nothing Then
          oppFixedFieldType = PanelTypeEnum.Opener
        End If
        ' Panels of this type always get SlidingDoorDirection None in the branches below.
        Dim oppOpenerFieldType As PanelTypeEnum = PanelTypeEnum.Opener
        ' VB gives And a higher precedence than AndAlso, so each test reads as "DoorType matches
        ' AndAlso (both pane counts match)", and And evaluates both comparisons. Example: a
        ' SlidingDoor with LeftPanes 1 and RightPanes 0 gives two halves, with the plain opener
        ' centred at 0.25 and the directed panel at 0.75 tagged Left.
        If doorData.DoorType = DoorTypeEnum.SlidingDoor AndAlso doorData.LeftPanes = 1 And doorData.RightPanes = 0 Then
          panels.Add(New WindowPanel(oppOpenerFieldType, 1 / 4, 0.5, 1 / 2, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.None})
          panels.Add(New WindowPanel(oppFixedFieldType, 3 / 4, 0.5, 1 / 2, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.Left})
        ElseIf doorData.DoorType = DoorTypeEnum.SlidingDoor AndAlso doorData.LeftPanes = 0 And doorData.RightPanes = 1 Then
          panels.Add(New WindowPanel(oppFixedFieldType, 1 / 4, 0.5, 1 / 2, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.Right})
          panels.Add(New WindowPanel(oppOpenerFieldType, 3 / 4, 0.5, 1 / 2, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.None})
        ElseIf doorData.DoorType = DoorTypeEnum.SlidingDoor AndAlso doorData.LeftPanes = 1 And doorData.RightPanes = 1 Then
          panels.Add(New WindowPanel(oppOpenerFieldType, 1 / 6, 0.5, 1 / 3, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.None})
          panels.Add(New WindowPanel(oppFixedFieldType, 3 / 6, 0.5, 1 / 3, 1) With {.SlidingDoorDirection = doorData.SlidingDoorDirection})
          panels.Add(New WindowPanel(oppOpenerFieldType, 5 / 6, 0.5, 1 / 3, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.None})
        ElseIf doorData.DoorType = DoorTypeEnum.SlidingDoor AndAlso doorData.LeftPanes = 2 And doorData.RightPanes = 0 Then
          panels.Add(New WindowPanel(oppOpenerFieldType, 1 / 6, 0.5, 1 / 3, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.None})
          panels.Add(New WindowPanel(oppOpenerFieldType, 3 / 6, 0.5, 1 / 3, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.None})
          panels.Add(New WindowPanel(oppFixedFieldType, 5 / 6, 0.5, 1 / 3, 1) With {.SlidingDoorDirection = doorData.SlidingDoorDirection})
        ElseIf doorData.DoorType = DoorTypeEnum.SlidingDoor AndAlso doorData.LeftPanes = 0 And doorData.RightPanes = 2 Then
          panels.Add(New WindowPanel(oppFixedFieldType, 1 / 6, 0.5, 1 / 3, 1) With {.SlidingDoorDirection = doorData.SlidingDoorDirection})
          panels.Add(New WindowPanel(oppOpenerFieldType, 3 / 6, 0.5, 1 / 3, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.None})
          panels.Add(New WindowPanel(oppOpenerFieldType, 5 / 6, 0.5, 1 / 3, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.None})
        ElseIf doorData.DoorType = DoorTypeEnum.DoubleSlidingDoor AndAlso doorData.LeftPanes = 1 And doorData.RightPanes = 1 Then
          panels.Add(New WindowPanel(oppOpenerFieldType, 2 / 16, 0.5, 1 / 4, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.None})
          panels.Add(New WindowPanel(oppFixedFieldType, 6 / 16, 0.5, 1 / 4, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.Left})
          panels.Add(New WindowPanel(oppFixedFieldType, 10 / 16, 0.5, 1 / 4, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.Right})
          panels.Add(New WindowPanel(oppOpenerFieldType, 14 / 16, 0.5, 1 / 4, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.None})
        ElseIf doorData.DoorType = DoorTypeEnum.DoubleSlidingDoor AndAlso doorData.LeftPanes = 1 And doorData.RightPanes = 0 Then
          panels.Add(New WindowPanel(oppOpenerFieldType, 1 / 4, 0.5, 1 / 2, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.None})
          panels.Add(New WindowPanel(oppFixedFieldType, 3 / 4, 0.5, 1 / 2, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.Left})
        ElseIf doorData.DoorType = DoorTypeEnum.DoubleSlidingDoor AndAlso doorData.LeftPanes = 0 And doorData.RightPanes = 1 Then
          panels.Add(New WindowPanel(oppFixedFieldType, 1 / 4, 0.5, 1 / 2, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.Right})
          panels.Add(New WindowPanel(oppOpenerFieldType, 3 / 4, 0.5, 1 / 2, 1) With {.SlidingDoorDirection = SlidingDoorDirectionEnum.None})
        Else
          Throw New NotImplementedException("Unhandled configuration of left/right panels for sliding door.")
        End If

      Case ParametricDoorElevationStyleEnum.DoubleSliding
        ' Four fixed quarters. Unlike the Sliding case, no DoorData value is read and no direction
        ' is set.
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 2 / 16, 0.5, 4 / 16, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 6 / 16, 0.5, 4 / 16, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 10 / 16, 0.5, 4 / 16, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 14 / 16, 0.5, 4 / 16, 1))

      Case ParametricDoorElevationStyleEnum.FrenchDoubleDoors
        ' Two equal leaves: the left one is hinged Left and centred at 0.25, the right one hinged
        ' Right and centred at 0.75. OpenerWidth is not read.
        Dim frac As Double = 0.5
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5 * frac, 0.5, frac, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (0.5 * frac), 0.5, frac, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})

      Case ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithBars
        Dim frac As Double = 0.5
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5 * frac, 0.5, frac, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (0.5 * frac), 0.5, frac, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        ' Bars over each leaf. As elsewhere, the second argument is the left edge, 0 and then 0.5,
        ' and the thickness comes from doorData.BarThickness rather than JambWidth.
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, 0.5, 1, 1) With {.BarThickness = doorData.BarThickness})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0.5, 0.5, 0.5, 1, 1) With {.BarThickness = doorData.BarThickness})

      Case ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithToplight
        ' Vertical split: the openers take OpenerHeight over Height from the bottom, and the fixed
        ' toplight fills the band above. Example: OpenerHeight 80 and Height 100 give openers of
        ' height 0.8 centred at y 0.4, and a toplight of height 0.2 centred at y 0.9.
        Dim openerHeight As Double = doorData.OpenerHeight / doorData.Height
        Dim toplightHeight As Double = 1 - openerHeight
        Dim openerWidth As Double = 0.5

        ' The toplight spans the full width, while the two leaves below it keep the half-and-half
        ' split.
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, 1 - (toplightHeight / 2), 1, toplightHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5 * openerWidth, openerHeight / 2, openerWidth, openerHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (0.5 * openerWidth), openerHeight / 2, openerWidth, openerHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})

      Case ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithBarsAndToplight
        Dim openerHeight As Double = doorData.OpenerHeight / doorData.Height
        Dim toplightHeight As Double = 1 - openerHeight
        Dim openerWidth As Double = 0.5

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, 1 - (toplightHeight / 2), 1, toplightHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5 * openerWidth, openerHeight / 2, openerWidth, openerHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (0.5 * openerWidth), openerHeight / 2, openerWidth, openerHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        ' These bars get the opener band's centre and height, so they cover the leaves and not the
        ' toplight.
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, openerHeight / 2, 0.5, openerHeight, 1) With {.BarThickness = doorData.BarThickness})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0.5, openerHeight / 2, 0.5, openerHeight, 1) With {.BarThickness = doorData.BarThickness})

      Case ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithSidelights
        ' Two leaves of OpenerWidth each in the centre, with the remainder split between two fixed
        ' side lights. Example: OpenerWidth 30 and Width 100 give side lights of 0.2 centred at
        ' 0.1 and 0.9, and leaves centred at 0.35 and 0.65 that meet at 0.5.
        Dim operatorFracOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightFracOfTotal As Double = (1 - (operatorFracOfTotal * 2)) / 2
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideLightFracOfTotal / 2, 0.5, sideLightFracOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, sideLightFracOfTotal + (operatorFracOfTotal / 2), 0.5, operatorFracOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        ' The centre is measured back from the right edge: 1 minus the right side light minus half
        ' a leaf.
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - sideLightFracOfTotal - (operatorFracOfTotal / 2), 0.5, operatorFracOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (sideLightFracOfTotal / 2), 0.5, sideLightFracOfTotal, 1))

      Case ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithSidelightsAndBars
        Dim operatorFracOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightFracOfTotal As Double = (1 - (operatorFracOfTotal * 2)) / 2
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideLightFracOfTotal / 2, 0.5, sideLightFracOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, sideLightFracOfTotal + (operatorFracOfTotal / 2), 0.5, operatorFracOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - sideLightFracOfTotal - (operatorFracOfTotal / 2), 0.5, operatorFracOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (sideLightFracOfTotal / 2), 0.5, sideLightFracOfTotal, 1))
        ' Bars over the two side lights only, starting at 0 and at 1 minus a side light's share;
        ' the leaves get none.
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, sideLightFracOfTotal, 1, 1) With {.BarThickness = doorData.BarThickness})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 1 - sideLightFracOfTotal, 0.5, sideLightFracOfTotal, 1, 1) With {.BarThickness = doorData.BarThickness})

      Case ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithLeftSidelight
        ' OpenerWidth is each leaf's share, held in sideLightWidthOfTotal, and the fixed light on
        ' the left takes the rest. Example: OpenerWidth 30 and Width 100 give a fixed light of 0.4
        ' centred at 0.2, and leaves centred at 0.55 and 0.85.
        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim openerWidthOfTotal As Double = 1 - (2 * sideLightWidthOfTotal)

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, openerWidthOfTotal / 2, 0.5, openerWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, openerWidthOfTotal + (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})

      Case ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithLeftSidelightAndBars
        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim openerWidthOfTotal As Double = 1 - (2 * sideLightWidthOfTotal)

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, openerWidthOfTotal / 2, 0.5, openerWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, openerWidthOfTotal + (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        ' The only bar spans the left fixed light, starting from 0.
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, openerWidthOfTotal, 1, 1) With {.BarThickness = doorData.BarThickness})

      Case ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithRightSidelight
        ' Leaves on the left and the fixed light on the right. With OpenerWidth 30 and Width 100,
        ' the leaves are centred at 0.15 and at 1 minus 0.4 minus 0.15, which is 0.45, and the
        ' fixed light at 0.8.
        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim openerWidthOfTotal As Double = 1 - (2 * sideLightWidthOfTotal)

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, sideLightWidthOfTotal / 2, 0.5, sideLightWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - openerWidthOfTotal - (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (openerWidthOfTotal / 2), 0.5, openerWidthOfTotal, 1))

      Case ParametricDoorElevationStyleEnum.FrenchDoubleDoorsWithRightSidelightAndBars
        Dim sideLightWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim openerWidthOfTotal As Double = 1 - (2 * sideLightWidthOfTotal)

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, sideLightWidthOfTotal / 2, 0.5, sideLightWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - openerWidthOfTotal - (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (openerWidthOfTotal / 2), 0.5, openerWidthOfTotal, 1))
        ' Bar over the right fixed light, starting at 1 minus its share, which is 0.6 in the same
        ' example.
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 1 - openerWidthOfTotal, 0.5, openerWidthOfTotal, 1, 1) With {.BarThickness = doorData.BarThickness})

      ' A single full-size leaf; the style picks the hinge side and nothing from DoorData is read.
      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeft
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})

      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRight
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})

      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithMidrail
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        ' Midrail: a full-width bar at y 0.38 of the door height, using BarThickness.
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.38, 1, 1, 1) With {.BarThickness = doorData.BarThickness})

      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithMidrail
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.38, 1, 1, 1) With {.BarThickness = doorData.BarThickness})

      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithPanelBelowMidrail
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        ' A solid overlay centred at y 0.19 with height 0.38, so it fills from 0 up to 0.38, where
        ' the midrail bar added next sits.
        panels.Add(New WindowPanel(PanelTypeEnum.SolidPanelOverlay, 0.5, 0.19, 1, 0.38) With {.SolidPanelOverlayPosition = SolidPanelOverlayPositionEnum.Bottom})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.38, 1, 1, 1) With {.BarThickness = doorData.BarThickness})

      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithPanelBelowMidrail
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.SolidPanelOverlay, 0.5, 0.19, 1, 0.38) With {.SolidPanelOverlayPosition = SolidPanelOverlayPositionEnum.Bottom})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.38, 1, 1, 1) With {.BarThickness = doorData.BarThickness})

        #Region "Single panel with toplight"
      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithToplight
        ' Same vertical split as the French toplight styles: the leaf covers 0 to OpenerHeight
        ' over Height, and the toplight covers the rest.
        Dim openerHeight As Double = doorData.OpenerHeight / doorData.Height
        Dim toplightHeight As Double = 1 - openerHeight

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, 1 - (toplightHeight / 2), 1, toplightHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, openerHeight / 2, 1, openerHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})

      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithToplight
        Dim openerHeight As Double = doorData.OpenerHeight / doorData.Height
        Dim toplightHeight As Double = 1 - openerHeight

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, 1 - (toplightHeight / 2), 1, toplightHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, openerHeight / 2, 1, openerHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})

      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithMidrailAndToplight
        Dim openerHeight As Double = doorData.OpenerHeight / doorData.Height
        Dim toplightHeight As Double = 1 - openerHeight

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, 1 - (toplightHeight / 2), 1, toplightHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, openerHeight / 2, 1, openerHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        ' The midrail is scaled into the leaf's band, so it keeps the same relative place within
        ' the leaf; with an opener height of 0.8 it sits at 0.304 of the door height.
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, openerHeight * 0.38, 1, 1, 1) With {.BarThickness = doorData.BarThickness})

      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithMidrailAndToplight
        Dim openerHeight As Double = doorData.OpenerHeight / doorData.Height
        Dim toplightHeight As Double = 1 - openerHeight

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, 1 - (toplightHeight / 2), 1, toplightHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, openerHeight / 2, 1, openerHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, openerHeight * 0.38, 1, 1, 1) With {.BarThickness = doorData.BarThickness})
        #End Region

        #Region "Single panel with sidelight"
      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithSidelights
        ' A centred leaf of OpenerWidth with equal fixed side lights. Example: OpenerWidth 36 and
        ' Width 96 give a leaf of 0.375 centred at 0.5, and side lights of 0.3125 centred at
        ' 0.15625 and 0.84375. The right-hand style below differs only in the hinge.
        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = (1 - operatorWidthOfTotal) / 2

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideLightWidthOfTotal / 2, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, sideLightWidthOfTotal + (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))

      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithSidelights
        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = (1 - operatorWidthOfTotal) / 2

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideLightWidthOfTotal / 2, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, sideLightWidthOfTotal + (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))

      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithLeftSidelight
        ' Fixed light on the left and leaf on the right, hinged Left. Example: OpenerWidth 30 and
        ' Width 90 give the fixed light centred at 1/3 and the leaf at 5/6.
        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = 1 - operatorWidthOfTotal

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideLightWidthOfTotal / 2, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})

      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorLeftWithRightSidelight
        ' Leaf on the left from 0, with the fixed light filling the rest up to 1.
        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = 1 - operatorWidthOfTotal

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, operatorWidthOfTotal / 2, 0.5, operatorWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))

      ' Same layout as the left-hinged left side light style, with the hinge set to Right.
      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithLeftSidelight
        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = 1 - operatorWidthOfTotal

        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideLightWidthOfTotal / 2, 0.5, sideLightWidthOfTotal, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (operatorWidthOfTotal / 2), 0.5, operatorWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})

      ' Same layout as the left-hinged right side light style, with the hinge set to Right.
      Case ParametricDoorElevationStyleEnum.SinglePanelGlassDoorRightWithRightSidelight
        Dim operatorWidthOfTotal As Double = doorData.OpenerWidth / doorData.Width
        Dim sideLightWidthOfTotal As Double = 1 - operatorWidthOfTotal

        panels.Add(New WindowPanel(PanelTypeEnum.Opener, operatorWidthOfTotal / 2, 0.5, operatorWidthOfTotal, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (sideLightWidthOfTotal / 2), 0.5, sideLightWidthOfTotal, 1))
        #End Region

      ' Any style value without a case above raises an exception naming the style in its message,
      ' instead of returning an empty list.
      Case Else
        Throw New NotImplementedException("No door panel code for " & doorData.ParametricElevationStyle.ToString)
    End Select
    ' Reached only by the cases that did not throw.
    Return panels
  End Function
#End Region

End Class
End Namespace
