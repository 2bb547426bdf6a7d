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
      ' One row of four columns: LeftWidth and RightWidth are the outer columns and the two centre
      ' columns share the rest. The side openers are the outer panes.
      Case ParametricWindowElevationStyleEnum.CasementFourHorizontalPanes,
           ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesSideOpeners,
           ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesSideOpenersTopHung
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = (1 - leftWidth - rightWidth) / 2
        Dim left As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 0.5, leftWidth, 1)
        Dim right As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 0.5, rightWidth, 1)
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesSideOpeners
            left.PanelType = PanelTypeEnum.Opener
            left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            right.PanelType = PanelTypeEnum.Opener
            right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesSideOpenersTopHung
            left.PanelType = PanelTypeEnum.Opener
            left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            right.PanelType = PanelTypeEnum.Opener
            right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
        End Select
        panels.Add(left)
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), 0.5, centreWidth, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth * 1.5), 0.5, centreWidth, 1))
        panels.Add(right)

      ' Full grids, row 0 at the top: TopHeight is the top row, BottomHeight the bottom row of three
      ' and the middle row takes the rest. LeftWidth, RightWidth and (five columns) CentreWidth are
      ' their columns; the other columns share the rest equally.
      Case ParametricWindowElevationStyleEnum.CasementEightPanes,
           ParametricWindowElevationStyleEnum.CasementEightPanesBottomCornerOpenersTopCornerOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementEightPanesBottomCornerOpenersCentreTopOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementFiveHorizontalByTwoVerticalPanes,
           ParametricWindowElevationStyleEnum.CasementFourHorizontalByThreeVerticalPanes,
           ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopLeftOpenerTopHung,
           ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopRightOpenerTopHung
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = (1 - leftWidth - rightWidth) / 2
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = windowData.BottomHeight / windowData.Height
        Dim widths As Double() = {leftWidth, centreWidth, centreWidth, rightWidth}
        Dim heights As Double() = {topHeight, 1 - topHeight}
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementFiveHorizontalByTwoVerticalPanes
            centreWidth = windowData.CentreWidth / windowData.Width
            Dim otherWidth As Double = (1 - leftWidth - centreWidth - rightWidth) / 2
            widths = {leftWidth, otherWidth, centreWidth, otherWidth, rightWidth}
          Case ParametricWindowElevationStyleEnum.CasementFourHorizontalByThreeVerticalPanes
            heights = {topHeight, 1 - topHeight - bottomHeight, bottomHeight}
          Case ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopLeftOpenerTopHung,
               ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopRightOpenerTopHung
            widths = {leftWidth, 1 - leftWidth}
            heights = {topHeight, 1 - topHeight - bottomHeight, bottomHeight}
        End Select
        Dim grid(heights.Length - 1, widths.Length - 1) As WindowPanel
        Dim y As Double = 1
        For row As Integer = 0 To heights.Length - 1
          Dim x As Double = 0
          For column As Integer = 0 To widths.Length - 1
            grid(row, column) = New WindowPanel(PanelTypeEnum.Fixed, x + (widths(column) / 2), y - (heights(row) / 2), widths(column), heights(row))
            x += widths(column)
          Next
          y -= heights(row)
        Next
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementEightPanesBottomCornerOpenersTopCornerOpenersTopHung
            grid(0, 0).PanelType = PanelTypeEnum.Opener
            grid(0, 0).OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            grid(0, 3).PanelType = PanelTypeEnum.Opener
            grid(0, 3).OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            grid(1, 0).PanelType = PanelTypeEnum.Opener
            grid(1, 0).OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            grid(1, 3).PanelType = PanelTypeEnum.Opener
            grid(1, 3).OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementEightPanesBottomCornerOpenersCentreTopOpenersTopHung
            grid(0, 1).PanelType = PanelTypeEnum.Opener
            grid(0, 1).OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            grid(0, 2).PanelType = PanelTypeEnum.Opener
            grid(0, 2).OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            grid(1, 0).PanelType = PanelTypeEnum.Opener
            grid(1, 0).OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            grid(1, 3).PanelType = PanelTypeEnum.Opener
            grid(1, 3).OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopLeftOpenerTopHung
            grid(0, 0).PanelType = PanelTypeEnum.Opener
            grid(0, 0).OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopRightOpenerTopHung
            grid(0, 1).PanelType = PanelTypeEnum.Opener
            grid(0, 1).OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
        End Select
        For Each pane As WindowPanel In grid
          panels.Add(pane)
        Next

      ' Three columns of two rows; TopHeight is the top row of the side columns and MiddleHeight
      ' the top row of the centre column (see InitStyle075).
      Case ParametricWindowElevationStyleEnum.CasementSixPanesBottomSideOpenersAndTopSideOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementSixPanesFiveTopHungOpeners,
           ParametricWindowElevationStyleEnum.CasementSixPanesThreeUpperTopHungOpenersTwoSideOpeners,
           ParametricWindowElevationStyleEnum.CasementSixPanesLowerSideOpeners
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = 1 - leftWidth - rightWidth
        Dim sideHeight As Double = windowData.TopHeight / windowData.Height
        Dim centreHeight As Double = windowData.MiddleHeight / windowData.Height
        Dim topLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 1 - (sideHeight / 2), leftWidth, sideHeight)
        Dim bottomLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, (1 - sideHeight) / 2, leftWidth, 1 - sideHeight)
        Dim topCentre As New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), 1 - (centreHeight / 2), centreWidth, centreHeight)
        Dim bottomCentre As New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), (1 - centreHeight) / 2, centreWidth, 1 - centreHeight)
        Dim topRight As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 1 - (sideHeight / 2), rightWidth, sideHeight)
        Dim bottomRight As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), (1 - sideHeight) / 2, rightWidth, 1 - sideHeight)
        ' All four open the lower side panes (side hung, top hung in the five top hung style); all
        ' but the lower side openers open the upper side panes, top hung.
        If windowData.ParametricElevationStyle.Value <> ParametricWindowElevationStyleEnum.CasementSixPanesLowerSideOpeners Then
          topLeft.PanelType = PanelTypeEnum.Opener
          topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          topRight.PanelType = PanelTypeEnum.Opener
          topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
        End If
        bottomLeft.PanelType = PanelTypeEnum.Opener
        bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
        bottomRight.PanelType = PanelTypeEnum.Opener
        bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementSixPanesFiveTopHungOpeners
            topCentre.PanelType = PanelTypeEnum.Opener
            topCentre.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementSixPanesThreeUpperTopHungOpenersTwoSideOpeners
            topCentre.PanelType = PanelTypeEnum.Opener
            topCentre.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
        End Select
        panels.AddRange(New WindowPanel() {topLeft, bottomLeft, topCentre, bottomCentre, topRight, bottomRight})

      ' Three top panes (LeftWidth, the centre and RightWidth) of TopHeight over one lower pane.
      Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesCentrePaneTopHungOneLowerPane
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = 1 - leftWidth - rightWidth
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 1 - (topHeight / 2), leftWidth, topHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth + (centreWidth / 2), 1 - (topHeight / 2), centreWidth, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 1 - (topHeight / 2), rightWidth, topHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, 1, bottomHeight))

      ' Full height side openers (LeftWidth, RightWidth) with two centre panes, the top one of
      ' TopHeight.
      Case ParametricWindowElevationStyleEnum.CasementSideOpenersTwoVerticalCentrePanels
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = 1 - leftWidth - rightWidth
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth / 2, 0.5, leftWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), 1 - (topHeight / 2), centreWidth, topHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), bottomHeight / 2, centreWidth, bottomHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (rightWidth / 2), 0.5, rightWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})

      ' A full height left pane (LeftWidth); to its right two top panes of TopHeight (the centre
      ' and RightWidth) over one lower pane.
      Case ParametricWindowElevationStyleEnum.CasementLeftSideOpenerWithTwoHorizontalUpperOpeners,
           ParametricWindowElevationStyleEnum.CasementFourPanesWithSingleLeftPaneAndTwoTopPanes
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = 1 - leftWidth - rightWidth
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim left As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 0.5, leftWidth, 1)
        Dim topCentre As New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), 1 - (topHeight / 2), centreWidth, topHeight)
        Dim topRight As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 1 - (topHeight / 2), rightWidth, topHeight)
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementLeftSideOpenerWithTwoHorizontalUpperOpeners Then
          left.PanelType = PanelTypeEnum.Opener
          left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          topCentre.PanelType = PanelTypeEnum.Opener
          topCentre.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          topRight.PanelType = PanelTypeEnum.Opener
          topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
        End If
        panels.Add(left)
        panels.Add(topCentre)
        panels.Add(topRight)
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + ((1 - leftWidth) / 2), bottomHeight / 2, 1 - leftWidth, bottomHeight))

      ' The mirror: two top panes of TopHeight (LeftWidth and the centre) over one lower pane, left
      ' of a full height right pane (RightWidth).
      Case ParametricWindowElevationStyleEnum.CasementRightSideOpenerWithTwoHorizontalUpperOpeners,
           ParametricWindowElevationStyleEnum.CasementFourPanesWithSingleRightPaneAndTwoTopPanes
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = 1 - leftWidth - rightWidth
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim topLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 1 - (topHeight / 2), leftWidth, topHeight)
        Dim topCentre As New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), 1 - (topHeight / 2), centreWidth, topHeight)
        Dim right As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 0.5, rightWidth, 1)
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementRightSideOpenerWithTwoHorizontalUpperOpeners Then
          topLeft.PanelType = PanelTypeEnum.Opener
          topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          topCentre.PanelType = PanelTypeEnum.Opener
          topCentre.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          right.PanelType = PanelTypeEnum.Opener
          right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
        End If
        panels.Add(topLeft)
        panels.Add(topCentre)
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, (1 - rightWidth) / 2, bottomHeight / 2, 1 - rightWidth, bottomHeight))
        panels.Add(right)

      ' Full height side panes with two centre top panes over one lower centre pane. OpenerWidth is
      ' the width of each top pane ("Top Panes Width" in InitStyle084b); the side panes share the
      ' rest. The top row is OpenerHeight in Style 84 and TopHeight in Style 84b.
      Case ParametricWindowElevationStyleEnum.CasementDoubleTopAndSideOpeners,
           ParametricWindowElevationStyleEnum.CasementFivePanesWithSingleSidePanesAndTwoCentreTopPanes
        Dim paneWidth As Double = windowData.OpenerWidth / windowData.Width
        Dim sideWidth As Double = (1 - (2 * paneWidth)) / 2
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim isOpener As Boolean = windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementDoubleTopAndSideOpeners
        If isOpener Then topHeight = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim left As New WindowPanel(PanelTypeEnum.Fixed, sideWidth / 2, 0.5, sideWidth, 1)
        Dim topLeft As New WindowPanel(PanelTypeEnum.Fixed, sideWidth + (paneWidth / 2), 1 - (topHeight / 2), paneWidth, topHeight)
        Dim topRight As New WindowPanel(PanelTypeEnum.Fixed, 0.5 + (paneWidth / 2), 1 - (topHeight / 2), paneWidth, topHeight)
        Dim right As New WindowPanel(PanelTypeEnum.Fixed, 1 - (sideWidth / 2), 0.5, sideWidth, 1)
        If isOpener Then
          left.PanelType = PanelTypeEnum.Opener
          left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          topLeft.PanelType = PanelTypeEnum.Opener
          topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          topRight.PanelType = PanelTypeEnum.Opener
          topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          right.PanelType = PanelTypeEnum.Opener
          right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
        End If
        panels.AddRange(New WindowPanel() {left, topLeft, topRight, right})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, 2 * paneWidth, bottomHeight))

      ' Side columns (LeftWidth, RightWidth) of two panes, the upper ones of TopHeight, round one
      ' large full height centre pane. The upper side panes open.
      Case ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneUpperSideOpeners
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth / 2, 1 - (topHeight / 2), leftWidth, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, bottomHeight / 2, leftWidth, bottomHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + ((1 - leftWidth - rightWidth) / 2), 0.5, 1 - leftWidth - rightWidth, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (rightWidth / 2), 1 - (topHeight / 2), rightWidth, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), bottomHeight / 2, rightWidth, bottomHeight))

      ' Four columns: the side columns (LeftWidth, RightWidth) hold two panes, the upper ones of
      ' TopHeight, and the two centre columns share the rest with one full height pane each.
      Case ParametricWindowElevationStyleEnum.CasementSixPanesCornerOpenersWithTwoVerticalCentrePanes,
           ParametricWindowElevationStyleEnum.CasementSixPanesWithDoubleSidePanesAndTwoHorizontalCentrePanes
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = (1 - leftWidth - rightWidth) / 2
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim topLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 1 - (topHeight / 2), leftWidth, topHeight)
        Dim bottomLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, bottomHeight / 2, leftWidth, bottomHeight)
        Dim topRight As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 1 - (topHeight / 2), rightWidth, topHeight)
        Dim bottomRight As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), bottomHeight / 2, rightWidth, bottomHeight)
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementSixPanesCornerOpenersWithTwoVerticalCentrePanes Then
          topLeft.PanelType = PanelTypeEnum.Opener
          topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          bottomLeft.PanelType = PanelTypeEnum.Opener
          bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          topRight.PanelType = PanelTypeEnum.Opener
          topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          bottomRight.PanelType = PanelTypeEnum.Opener
          bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
        End If
        panels.AddRange(New WindowPanel() {topLeft, bottomLeft, topRight, bottomRight})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), 0.5, centreWidth, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth * 1.5), 0.5, centreWidth, 1))

      ' Full height side panes (LeftWidth, RightWidth) round two by two centre panes, the top row of
      ' TopHeight.
      Case ParametricWindowElevationStyleEnum.CasementSideOpenersWithQuadCentrePanesTopOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementSixPanesWithSingleSidePanesAndTwoByTwoCentrePanes
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = (1 - leftWidth - rightWidth) / 2
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim left As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 0.5, leftWidth, 1)
        Dim topLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), 1 - (topHeight / 2), centreWidth, topHeight)
        Dim topRight As New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth * 1.5), 1 - (topHeight / 2), centreWidth, topHeight)
        Dim right As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 0.5, rightWidth, 1)
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementSideOpenersWithQuadCentrePanesTopOpenersTopHung Then
          left.PanelType = PanelTypeEnum.Opener
          left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          topLeft.PanelType = PanelTypeEnum.Opener
          topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          topRight.PanelType = PanelTypeEnum.Opener
          topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          right.PanelType = PanelTypeEnum.Opener
          right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
        End If
        panels.AddRange(New WindowPanel() {left, topLeft, topRight, right})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), bottomHeight / 2, centreWidth, bottomHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth * 1.5), bottomHeight / 2, centreWidth, bottomHeight))
      #End Region

      ' ---- separator: keep each factory file's styles in its own region ----

      #Region "Styles of WindowDefFactory.5.vb"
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
