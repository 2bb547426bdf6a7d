Option Strict On
Option Infer Off
Option Explicit On

Namespace Parametrics
Partial Public Class PanelFactory

#Region "Panels for windows"
  ''' <summary>
  ''' Builds the panel layout for one window elevation, in the form of GetDoorPanels: every glass
  ''' panel is passed as type, centre X, centre Y, width and height, all as fractions of the
  ''' window's width and height, with Y measured up from the bottom. A height such as TopHeight or
  ''' OpenerHeight is the height of the top row; a width such as LeftWidth or OpenerWidth is the
  ''' width of the left column. Openers carry their hinge side: top hung Up, left hung Left, right
  ''' hung Right, bottom hung Down, tilt and turn Cross.
  ''' </summary>
  Public Shared Function GetWindowPanels(windowData As WindowData) As List(Of WindowPanel)
    Dim panels As New List(Of WindowPanel)
    Select Case windowData.ParametricElevationStyle.Value

      #Region "Styles of WindowDefFactory.vb"
      ' Panes equal fixed columns side by side; Panes 0 gives one fixed light.
      Case ParametricWindowElevationStyleEnum.Standard
        Dim columns As Integer = Math.Max(1, windowData.Panes)
        Dim w As Double = 1 / columns
        For i As Integer = 1 To columns
          panels.Add(New WindowPanel(PanelTypeEnum.Fixed, (i - 0.5) * w, 0.5, w, 1))
        Next

      Case ParametricWindowElevationStyleEnum.CasementTopOpen ' Top hung opener
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})

      Case ParametricWindowElevationStyleEnum.CasementLeftOpen ' Left hand side opener
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})

      Case ParametricWindowElevationStyleEnum.CasementRightOpen ' Right hand side opener
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})

      ' MullionOffset is the height of the top row, which Panes fixed lights share; one fixed light
      ' spans the bottom row.
      Case ParametricWindowElevationStyleEnum.CasementTopVerticalMullions ' Fixed light over fixed light
        Dim topHeight As Double = windowData.MullionOffset / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim columns As Integer = Math.Max(1, windowData.Panes)
        Dim w As Double = 1 / columns
        For i As Integer = 1 To columns
          panels.Add(New WindowPanel(PanelTypeEnum.Fixed, (i - 0.5) * w, 1 - (topHeight / 2), w, topHeight))
        Next
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, 1, bottomHeight))

      ' Two rows: OpenerHeight is the height of the top row in each of these styles.
      Case ParametricWindowElevationStyleEnum.CasementTopOpener ' Top hung opener over fixed
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 1 - (topHeight / 2), 1, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, 1, bottomHeight))

      Case ParametricWindowElevationStyleEnum.CasementBottomOpener ' Top hung opener under fixed
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, 1 - (topHeight / 2), 1, topHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, bottomHeight / 2, 1, bottomHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})

      Case ParametricWindowElevationStyleEnum.CasementBottomOpenerLeft ' Left hand opener under fixed
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, 1 - (topHeight / 2), 1, topHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, bottomHeight / 2, 1, bottomHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})

      Case ParametricWindowElevationStyleEnum.CasementBottomOpenerRight ' Right hand opener under fixed
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, 1 - (topHeight / 2), 1, topHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, bottomHeight / 2, 1, bottomHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})

      Case ParametricWindowElevationStyleEnum.CasementTopOpenerBottomOpener ' Top hung over top hung opener
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 1 - (topHeight / 2), 1, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, bottomHeight / 2, 1, bottomHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})

      Case ParametricWindowElevationStyleEnum.CasementTopOpenerLeftOpener ' Top hung opener over left hand side opener
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 1 - (topHeight / 2), 1, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, bottomHeight / 2, 1, bottomHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})

      Case ParametricWindowElevationStyleEnum.CasementTopOpenerRightOpener ' Top hung opener over right hand side opener
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 1 - (topHeight / 2), 1, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, bottomHeight / 2, 1, bottomHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})

      ' Three rows: TopHeight on top, MiddleHeight under it and the rest at the bottom. Only the
      ' panes the style names open.
      Case ParametricWindowElevationStyleEnum.Vertical3Panel,
           ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerTopHung,
           ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerLeftHung,
           ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerRightHung,
           ParametricWindowElevationStyleEnum.Vertical3PanelTopOpenerTopHung,
           ParametricWindowElevationStyleEnum.Vertical3PanelTopAndMiddleOpenerTopHung
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim middleHeight As Double = windowData.MiddleHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight - middleHeight
        Dim top As New WindowPanel(PanelTypeEnum.Fixed, 0.5, 1 - (topHeight / 2), 1, topHeight)
        Dim middle As New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight + (middleHeight / 2), 1, middleHeight)
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerTopHung
            middle.PanelType = PanelTypeEnum.Opener
            middle.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerLeftHung
            middle.PanelType = PanelTypeEnum.Opener
            middle.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          Case ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerRightHung
            middle.PanelType = PanelTypeEnum.Opener
            middle.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.Vertical3PanelTopOpenerTopHung
            top.PanelType = PanelTypeEnum.Opener
            top.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.Vertical3PanelTopAndMiddleOpenerTopHung
            top.PanelType = PanelTypeEnum.Opener
            top.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            middle.PanelType = PanelTypeEnum.Opener
            middle.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
        End Select
        panels.Add(top)
        panels.Add(middle)
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, 1, bottomHeight))
      #End Region

      #Region "Styles of WindowDefFactory.2.vb"
      #End Region

      ' ---- separator: keep each factory file's styles in its own region ----

      #Region "Styles of WindowDefFactory.3.vb"
      #End Region

      ' ---- separator: keep each factory file's styles in its own region ----

      #Region "Styles of WindowDefFactory.4.vb"
      #End Region

      ' ---- separator: keep each factory file's styles in its own region ----

      #Region "Styles of WindowDefFactory.5.vb"
      ' Four columns (LeftWidth, two centre columns sharing the rest, RightWidth) or, for the styles
      ' with a CentreWidth, five (LeftWidth, rest, CentreWidth, rest, RightWidth). Rows from the top:
      ' TopHeight where the style has one, then the rest, then BottomHeight where it has one. The
      ' top row panes of the columns the style names are top hung openers.
      Case ParametricWindowElevationStyleEnum.CasementFourHorizontalOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementTwelvePanesTwoTopCentreOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementEightPanesTopOpeners,
           ParametricWindowElevationStyleEnum.CasementEightPanesTopCornerOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopRightOpenerTopHung,
           ParametricWindowElevationStyleEnum.CasementEightPanesTopRightOpenerTopHungCentreTopLeftOpenerTopHung,
           ParametricWindowElevationStyleEnum.CasementEightPanesTopLeftOpenerTopHungCentreTopRightOpenerTopHung,
           ParametricWindowElevationStyleEnum.CasementTenPanesCentreLeftAndRightTopOpeners,
           ParametricWindowElevationStyleEnum.CasementTenPanesRightAndCentreTopOpeners,
           ParametricWindowElevationStyleEnum.CasementTenPanesLeftAndCentreTopOpeners,
           ParametricWindowElevationStyleEnum.CasementTenPanesLeftRightAndCentreTopOpeners,
           ParametricWindowElevationStyleEnum.CasementTenPanesThreeCentreTopOpeners
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = windowData.CentreWidth / windowData.Width
        Dim widths As Double()
        If centreWidth > 0 Then
          Dim w As Double = (1 - leftWidth - centreWidth - rightWidth) / 2
          widths = {leftWidth, w, centreWidth, w, rightWidth}
        Else
          Dim w As Double = (1 - leftWidth - rightWidth) / 2
          widths = {leftWidth, w, w, rightWidth}
        End If
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = windowData.BottomHeight / windowData.Height
        Dim heights As New List(Of Double)
        If topHeight > 0 Then heights.Add(topHeight)
        heights.Add(1 - topHeight - bottomHeight)
        If bottomHeight > 0 Then heights.Add(bottomHeight)
        Dim openColumns As Integer()
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementFourHorizontalOpenersTopHung,
               ParametricWindowElevationStyleEnum.CasementEightPanesTopOpeners
            openColumns = {0, 1, 2, 3}
          Case ParametricWindowElevationStyleEnum.CasementTwelvePanesTwoTopCentreOpenersTopHung
            openColumns = {1, 2}
          Case ParametricWindowElevationStyleEnum.CasementEightPanesTopCornerOpenersTopHung
            openColumns = {0, 3}
          Case ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopRightOpenerTopHung
            openColumns = {2}
          Case ParametricWindowElevationStyleEnum.CasementEightPanesTopRightOpenerTopHungCentreTopLeftOpenerTopHung
            openColumns = {1, 3}
          Case ParametricWindowElevationStyleEnum.CasementEightPanesTopLeftOpenerTopHungCentreTopRightOpenerTopHung
            openColumns = {0, 2}
          Case ParametricWindowElevationStyleEnum.CasementTenPanesCentreLeftAndRightTopOpeners
            openColumns = {1, 3}
          Case ParametricWindowElevationStyleEnum.CasementTenPanesRightAndCentreTopOpeners
            openColumns = {2, 4}
          Case ParametricWindowElevationStyleEnum.CasementTenPanesLeftAndCentreTopOpeners
            openColumns = {0, 2}
          Case ParametricWindowElevationStyleEnum.CasementTenPanesLeftRightAndCentreTopOpeners
            openColumns = {0, 2, 4}
          Case Else ' CasementTenPanesThreeCentreTopOpeners
            openColumns = {1, 2, 3}
        End Select
        Dim x As Double = 0
        For column As Integer = 0 To widths.Length - 1
          Dim y As Double = 1
          For row As Integer = 0 To heights.Count - 1
            Dim pane As New WindowPanel(PanelTypeEnum.Fixed, x + (widths(column) / 2), y - (heights(row) / 2), widths(column), heights(row))
            If row = 0 AndAlso Array.IndexOf(openColumns, column) >= 0 Then
              pane.PanelType = PanelTypeEnum.Opener
              pane.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            End If
            panels.Add(pane)
            y -= heights(row)
          Next
          x += widths(column)
        Next

      ' Columns as above (four, or five with a CentreWidth). Some columns are split at TopHeight
      ' and the others are single full height fixed lights. The top panes of the split columns are
      ' top hung openers (none for the all fixed style); with double side openers the lower side
      ' panes open too, hung on the outer jambs.
      Case ParametricWindowElevationStyleEnum.CasementFiveHorizontalPanesWithDoubleOpenersToTheSideAndCentreTopOpener,
           ParametricWindowElevationStyleEnum.CasementFiveHorizontalPanesWithTopOpenersToSideAndCentre,
           ParametricWindowElevationStyleEnum.CasementDoubleSingleDoubleSingleDoublePanes,
           ParametricWindowElevationStyleEnum.CasementSidePanesWithQuadCentrePanesTopOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementSixPanesTopCornerOpenersWithTwoVerticalCentrePanes
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = windowData.CentreWidth / windowData.Width
        Dim widths As Double()
        Dim splitColumns As Integer()
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementSidePanesWithQuadCentrePanesTopOpenersTopHung
            Dim w As Double = (1 - leftWidth - rightWidth) / 2
            widths = {leftWidth, w, w, rightWidth}
            splitColumns = {1, 2}
          Case ParametricWindowElevationStyleEnum.CasementSixPanesTopCornerOpenersWithTwoVerticalCentrePanes
            Dim w As Double = (1 - leftWidth - rightWidth) / 2
            widths = {leftWidth, w, w, rightWidth}
            splitColumns = {0, 3}
          Case Else ' Double, single, double, single, double
            Dim w As Double = (1 - leftWidth - centreWidth - rightWidth) / 2
            widths = {leftWidth, w, centreWidth, w, rightWidth}
            splitColumns = {0, 2, 4}
        End Select
        Dim style As ParametricWindowElevationStyleEnum = windowData.ParametricElevationStyle.Value
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim x As Double = 0
        For column As Integer = 0 To widths.Length - 1
          Dim centreX As Double = x + (widths(column) / 2)
          If Array.IndexOf(splitColumns, column) >= 0 Then
            Dim top As New WindowPanel(PanelTypeEnum.Fixed, centreX, 1 - (topHeight / 2), widths(column), topHeight)
            Dim bottom As New WindowPanel(PanelTypeEnum.Fixed, centreX, bottomHeight / 2, widths(column), bottomHeight)
            If style <> ParametricWindowElevationStyleEnum.CasementDoubleSingleDoubleSingleDoublePanes Then
              top.PanelType = PanelTypeEnum.Opener
              top.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            End If
            If style = ParametricWindowElevationStyleEnum.CasementFiveHorizontalPanesWithDoubleOpenersToTheSideAndCentreTopOpener AndAlso column <> 2 Then
              bottom.PanelType = PanelTypeEnum.Opener
              bottom.OpenerHingeOrientation = If(column = 0, OpenerHingeOrientationEnum.Left, OpenerHingeOrientationEnum.Right)
            End If
            panels.Add(top)
            panels.Add(bottom)
          Else
            panels.Add(New WindowPanel(PanelTypeEnum.Fixed, centreX, 0.5, widths(column), 1))
          End If
          x += widths(column)
        Next

      ' Two panes in the top row (OpenerHeight) over one fixed light. The opener column is
      ' OpenerWidth wide, on the side the style names; the fixed light beside it takes the rest.
      Case ParametricWindowElevationStyleEnum.CasementTopLeftOpenerTopHungOneFixedLower,
           ParametricWindowElevationStyleEnum.CasementTopRightOpenerTopHungOneFixedLower,
           ParametricWindowElevationStyleEnum.CasementTopLeftOpenerLeftHungOneFixedLower,
           ParametricWindowElevationStyleEnum.CasementTopRightOpenerRightHungOneFixedLower
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim openerWidth As Double = windowData.OpenerWidth / windowData.Width
        Dim fixedWidth As Double = 1 - openerWidth
        Dim opener As New WindowPanel(PanelTypeEnum.Opener, openerWidth / 2, 1 - (topHeight / 2), openerWidth, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up}
        Dim fixedPane As New WindowPanel(PanelTypeEnum.Fixed, openerWidth + (fixedWidth / 2), 1 - (topHeight / 2), fixedWidth, topHeight)
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementTopLeftOpenerLeftHungOneFixedLower
            opener.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          Case ParametricWindowElevationStyleEnum.CasementTopRightOpenerTopHungOneFixedLower
            opener.XPos = 1 - (openerWidth / 2)
            fixedPane.XPos = fixedWidth / 2
          Case ParametricWindowElevationStyleEnum.CasementTopRightOpenerRightHungOneFixedLower
            opener.XPos = 1 - (openerWidth / 2)
            fixedPane.XPos = fixedWidth / 2
            opener.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
        End Select
        panels.Add(opener)
        panels.Add(fixedPane)
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, 1, bottomHeight))

      Case ParametricWindowElevationStyleEnum.CasementTopOpenerLeft ' Left hand side opener over fixed
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 1 - (topHeight / 2), 1, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, 1, bottomHeight))

      Case ParametricWindowElevationStyleEnum.CasementTopOpenerRight ' Right hand side opener over fixed
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 1 - (topHeight / 2), 1, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, 1, bottomHeight))

      ' Two by two: OpenerWidth is the left column and OpenerHeight the top row. Both bottom panes
      ' are top hung openers under fixed lights.
      Case ParametricWindowElevationStyleEnum.CasementQuadBottomOpeners
        Dim leftWidth As Double = windowData.OpenerWidth / windowData.Width
        Dim rightWidth As Double = 1 - leftWidth
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 1 - (topHeight / 2), leftWidth, topHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (rightWidth / 2), 1 - (topHeight / 2), rightWidth, topHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth / 2, bottomHeight / 2, leftWidth, bottomHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth + (rightWidth / 2), bottomHeight / 2, rightWidth, bottomHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})

      ' Three columns: LeftWidth, the rest, RightWidth. The side columns split at TopHeight (the
      ' side top height), the centre column at MiddleHeight (the centre top height). The top corner
      ' panes are top hung, the bottom centre pane right hung.
      Case ParametricWindowElevationStyleEnum.CasementSixPanesTopCornerOpernersTopHungBottomCentreRightHung
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = 1 - leftWidth - rightWidth
        Dim sideTopHeight As Double = windowData.TopHeight / windowData.Height
        Dim centreTopHeight As Double = windowData.MiddleHeight / windowData.Height
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth / 2, 1 - (sideTopHeight / 2), leftWidth, sideTopHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, (1 - sideTopHeight) / 2, leftWidth, 1 - sideTopHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), 1 - (centreTopHeight / 2), centreWidth, centreTopHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth + (centreWidth / 2), (1 - centreTopHeight) / 2, centreWidth, 1 - centreTopHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (rightWidth / 2), 1 - (sideTopHeight / 2), rightWidth, sideTopHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), (1 - sideTopHeight) / 2, rightWidth, 1 - sideTopHeight))

      ' Left hung and right hung openers side by side, OpenerWidth the left one, each crossed by a
      ' horizontal bar at half height. Bars are passed the left edge of the span they cross.
      Case ParametricWindowElevationStyleEnum.CasementRightAndLeftOpenersWithHorizontalBars
        Dim leftWidth As Double = windowData.OpenerWidth / windowData.Width
        Dim rightWidth As Double = 1 - leftWidth
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth / 2, 0.5, leftWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, leftWidth, 1, windowData.BarThickness))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth + (rightWidth / 2), 0.5, rightWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, leftWidth, 0.5, rightWidth, 1, windowData.BarThickness))

      ' Three columns: LeftWidth, the rest, RightWidth. Full height side openers, left hung and
      ' right hung, each crossed by a horizontal bar in line with the centre transom; the centre
      ' column is split at TopHeight into two fixed lights.
      Case ParametricWindowElevationStyleEnum.CasementSideOpenersWithHorizontalBarsAndTwoVerticalCentrePanels
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = 1 - leftWidth - rightWidth
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth / 2, 0.5, leftWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, bottomHeight, leftWidth, 1, windowData.BarThickness))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), 1 - (topHeight / 2), centreWidth, topHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), bottomHeight / 2, centreWidth, bottomHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (rightWidth / 2), 0.5, rightWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 1 - rightWidth, bottomHeight, rightWidth, 1, windowData.BarThickness))
      #End Region

      ' ---- separator: keep each factory file's styles in its own region ----

      #Region "Styles of WindowDefFactory.6.vb and WindowDefFactory.7.vb"
      #End Region

      Case Else
        Throw New NotImplementedException($"No panels for {NameOf(ParametricWindowElevationStyleEnum)} {windowData.ParametricElevationStyle.Value}")
    End Select
    Return panels
  End Function
#End Region

End Class
End Namespace
