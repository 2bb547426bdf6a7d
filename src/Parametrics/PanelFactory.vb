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
      ' Two by two: OpenerWidth is the width of the column of the top hung opener (the left column
      ' where both columns open alike), OpenerHeight the height of the top row.
      Case ParametricWindowElevationStyleEnum.Casement2TopOpenersTopHungTwoFixedLower,
           ParametricWindowElevationStyleEnum.CasementQuadTopLeftTopHungOpenerBottomLeftLeftHungOpener,
           ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomRightRightHungOpener,
           ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomLeftLeftHungOpener,
           ParametricWindowElevationStyleEnum.CasementQuadTopLeftTopHungOpenerBottomRightRightHungOpener,
           ParametricWindowElevationStyleEnum.CasementQuadTopOpenersTopHungBottomOpeners
        Dim leftWidth As Double = windowData.OpenerWidth / windowData.Width
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomRightRightHungOpener,
               ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomLeftLeftHungOpener
            leftWidth = 1 - leftWidth
        End Select
        Dim rightWidth As Double = 1 - leftWidth
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim topLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 1 - (topHeight / 2), leftWidth, topHeight)
        Dim topRight As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 1 - (topHeight / 2), rightWidth, topHeight)
        Dim bottomLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, bottomHeight / 2, leftWidth, bottomHeight)
        Dim bottomRight As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), bottomHeight / 2, rightWidth, bottomHeight)
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.Casement2TopOpenersTopHungTwoFixedLower
            topLeft.PanelType = PanelTypeEnum.Opener
            topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            topRight.PanelType = PanelTypeEnum.Opener
            topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementQuadTopLeftTopHungOpenerBottomLeftLeftHungOpener
            topLeft.PanelType = PanelTypeEnum.Opener
            topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          Case ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomRightRightHungOpener
            topRight.PanelType = PanelTypeEnum.Opener
            topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomLeftLeftHungOpener
            topRight.PanelType = PanelTypeEnum.Opener
            topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          Case ParametricWindowElevationStyleEnum.CasementQuadTopLeftTopHungOpenerBottomRightRightHungOpener
            topLeft.PanelType = PanelTypeEnum.Opener
            topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementQuadTopOpenersTopHungBottomOpeners
            ' The bottom openers are side hung on the outer jambs.
            topLeft.PanelType = PanelTypeEnum.Opener
            topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            topRight.PanelType = PanelTypeEnum.Opener
            topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
        End Select
        panels.Add(topLeft)
        panels.Add(topRight)
        panels.Add(bottomLeft)
        panels.Add(bottomRight)

      ' Three columns: LeftWidth, the centre takes the rest, RightWidth. Side openers hang on the
      ' outer jambs unless the name says top hung.
      Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanes,
           ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerTopHung,
           ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerLeftHung,
           ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerRightHung,
           ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesSideOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesSideOpeners,
           ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesOpenersTopHung
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = 1 - leftWidth - rightWidth
        Dim left As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 0.5, leftWidth, 1)
        Dim centre As New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), 0.5, centreWidth, 1)
        Dim right As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 0.5, rightWidth, 1)
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerTopHung
            centre.PanelType = PanelTypeEnum.Opener
            centre.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerLeftHung
            centre.PanelType = PanelTypeEnum.Opener
            centre.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerRightHung
            centre.PanelType = PanelTypeEnum.Opener
            centre.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesSideOpenersTopHung
            left.PanelType = PanelTypeEnum.Opener
            left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            right.PanelType = PanelTypeEnum.Opener
            right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesSideOpeners
            left.PanelType = PanelTypeEnum.Opener
            left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            right.PanelType = PanelTypeEnum.Opener
            right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesOpenersTopHung
            left.PanelType = PanelTypeEnum.Opener
            left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            centre.PanelType = PanelTypeEnum.Opener
            centre.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            right.PanelType = PanelTypeEnum.Opener
            right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
        End Select
        panels.Add(left)
        panels.Add(centre)
        panels.Add(right)

      ' Three columns of two rows: LeftWidth and RightWidth, the centre takes the rest. TopHeight
      ' is the top row of both side columns and MiddleHeight (the centre top height) the top row
      ' of the centre column; CasementSixPanes carries only TopHeight, for all three columns. The
      ' five panel styles have one full height centre pane.
      Case ParametricWindowElevationStyleEnum.CasementSixPanes,
           ParametricWindowElevationStyleEnum.CasementSixPanesLowerSideOpenersCentreTopOpener,
           ParametricWindowElevationStyleEnum.CasementSixPanesUpperSideOpeners,
           ParametricWindowElevationStyleEnum.CasementSixPanesUpperSideOpenersCentreTopOpener,
           ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePane,
           ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneLowerSideOpeners,
           ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersUpperTopHung
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = 1 - leftWidth - rightWidth
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim centreTopHeight As Double = windowData.MiddleHeight / windowData.Height
        Dim topLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 1 - (topHeight / 2), leftWidth, topHeight)
        Dim bottomLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, (1 - topHeight) / 2, leftWidth, 1 - topHeight)
        Dim topRight As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 1 - (topHeight / 2), rightWidth, topHeight)
        Dim bottomRight As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), (1 - topHeight) / 2, rightWidth, 1 - topHeight)
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementSixPanes
            centreTopHeight = topHeight
          Case ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePane,
               ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneLowerSideOpeners,
               ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersTopHung,
               ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersUpperTopHung
            centreTopHeight = 0
        End Select
        Dim centreBottom As New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), (1 - centreTopHeight) / 2, centreWidth, 1 - centreTopHeight)
        Dim centreTop As New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), 1 - (centreTopHeight / 2), centreWidth, centreTopHeight)
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementSixPanesLowerSideOpenersCentreTopOpener
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
            centreTop.PanelType = PanelTypeEnum.Opener
            centreTop.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementSixPanesUpperSideOpeners
            topLeft.PanelType = PanelTypeEnum.Opener
            topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            topRight.PanelType = PanelTypeEnum.Opener
            topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementSixPanesUpperSideOpenersCentreTopOpener
            topLeft.PanelType = PanelTypeEnum.Opener
            topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            topRight.PanelType = PanelTypeEnum.Opener
            topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
            centreTop.PanelType = PanelTypeEnum.Opener
            centreTop.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneLowerSideOpeners
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersTopHung
            topLeft.PanelType = PanelTypeEnum.Opener
            topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            topRight.PanelType = PanelTypeEnum.Opener
            topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersUpperTopHung
            ' All four side panes open: the upper ones top hung, the lower ones side hung.
            topLeft.PanelType = PanelTypeEnum.Opener
            topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            topRight.PanelType = PanelTypeEnum.Opener
            topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
        End Select
        panels.Add(topLeft)
        panels.Add(bottomLeft)
        If centreTopHeight > 0 Then panels.Add(centreTop)
        panels.Add(centreBottom)
        panels.Add(topRight)
        panels.Add(bottomRight)

      ' Full height side panes either side of a centre column split in two: OpenerWidth (or LeftWidth
      ' and RightWidth) is each side column, the centre takes the rest; OpenerHeight (or TopHeight)
      ' is the top pane of the centre column.
      Case ParametricWindowElevationStyleEnum.CasementFourPanesWithSingleSidePanes,
           ParametricWindowElevationStyleEnum.CasementTopAndSideOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementTopAndSideOpeners,
           ParametricWindowElevationStyleEnum.CasementLargeSidePanelsCentrePaneWithTopOpener
        Dim leftWidth As Double = windowData.OpenerWidth / windowData.Width
        Dim rightWidth As Double = leftWidth
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementTopAndSideOpenersTopHung,
               ParametricWindowElevationStyleEnum.CasementTopAndSideOpeners
            topHeight = windowData.OpenerHeight / windowData.Height
          Case ParametricWindowElevationStyleEnum.CasementLargeSidePanelsCentrePaneWithTopOpener
            leftWidth = windowData.LeftWidth / windowData.Width
            rightWidth = windowData.RightWidth / windowData.Width
        End Select
        Dim centreWidth As Double = 1 - leftWidth - rightWidth
        Dim bottomHeight As Double = 1 - topHeight
        Dim left As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 0.5, leftWidth, 1)
        Dim centreTop As New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), 1 - (topHeight / 2), centreWidth, topHeight)
        Dim right As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 0.5, rightWidth, 1)
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementTopAndSideOpenersTopHung
            left.PanelType = PanelTypeEnum.Opener
            left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            centreTop.PanelType = PanelTypeEnum.Opener
            centreTop.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            right.PanelType = PanelTypeEnum.Opener
            right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementTopAndSideOpeners
            left.PanelType = PanelTypeEnum.Opener
            left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            centreTop.PanelType = PanelTypeEnum.Opener
            centreTop.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            right.PanelType = PanelTypeEnum.Opener
            right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementLargeSidePanelsCentrePaneWithTopOpener
            centreTop.PanelType = PanelTypeEnum.Opener
            centreTop.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
        End Select
        panels.Add(left)
        panels.Add(centreTop)
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), bottomHeight / 2, centreWidth, bottomHeight))
        panels.Add(right)

      ' Three panes across the top row (LeftWidth, the centre takes the rest, RightWidth), TopHeight
      ' high, over one full width lower pane.
      Case ParametricWindowElevationStyleEnum.CasementFourPanesWithThreeTopPanes,
           ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesSideOpenersOneLowerPane,
           ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesTopHungOneLowerPane
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = 1 - leftWidth - rightWidth
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim topLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 1 - (topHeight / 2), leftWidth, topHeight)
        Dim topCentre As New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), 1 - (topHeight / 2), centreWidth, topHeight)
        Dim topRight As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 1 - (topHeight / 2), rightWidth, topHeight)
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesSideOpenersOneLowerPane
            topLeft.PanelType = PanelTypeEnum.Opener
            topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            topRight.PanelType = PanelTypeEnum.Opener
            topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesTopHungOneLowerPane
            topLeft.PanelType = PanelTypeEnum.Opener
            topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            topCentre.PanelType = PanelTypeEnum.Opener
            topCentre.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            topRight.PanelType = PanelTypeEnum.Opener
            topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
        End Select
        panels.Add(topLeft)
        panels.Add(topCentre)
        panels.Add(topRight)
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, 1, bottomHeight))
      #End Region

      ' ---- separator: keep each factory file's styles in its own region ----

      #Region "Styles of WindowDefFactory.4.vb"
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
