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
            MakeOpener(middle, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerLeftHung
            MakeOpener(middle, OpenerHingeOrientationEnum.Left)
          Case ParametricWindowElevationStyleEnum.Vertical3PanelMiddleOpenerRightHung
            MakeOpener(middle, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.Vertical3PanelTopOpenerTopHung
            MakeOpener(top, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.Vertical3PanelTopAndMiddleOpenerTopHung
            MakeOpener(top, OpenerHingeOrientationEnum.Up)
            MakeOpener(middle, OpenerHingeOrientationEnum.Up)
        End Select
        panels.Add(top)
        panels.Add(middle)
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, 1, bottomHeight))
      #End Region

      #Region "Styles of WindowDefFactory.Styles021To046.vb"
      ' Cruciform transom: four equal fixed lights. The style carries no width or height parameter.
      Case ParametricWindowElevationStyleEnum.TwoByTwo
        For Each x As Double In {0.25, 0.75}
          For Each y As Double In {0.25, 0.75}
            panels.Add(New WindowPanel(PanelTypeEnum.Fixed, x, y, 0.5, 0.5))
          Next
        Next

      ' Double top hung opener: the style carries no width parameter, so the two openers are equal.
      Case ParametricWindowElevationStyleEnum.CasementHorizontalTopOpeners
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.25, 0.5, 0.5, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.75, 0.5, 0.5, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})

      ' Two columns. OpenerWidth is the width of the opener column; where both open it is the left
      ' one. Side hung openers hang on the jamb of their own side.
      Case ParametricWindowElevationStyleEnum.CasementLeftOpenerTop,
           ParametricWindowElevationStyleEnum.CasementRightOpenerTop,
           ParametricWindowElevationStyleEnum.CasementLeftOpener,
           ParametricWindowElevationStyleEnum.CasementRightOpener,
           ParametricWindowElevationStyleEnum.CasementRightAndLeftOpeners
        Dim leftWidth As Double = windowData.OpenerWidth / windowData.Width
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementRightOpenerTop OrElse
           windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementRightOpener Then
          leftWidth = 1 - leftWidth
        End If
        Dim rightWidth As Double = 1 - leftWidth
        Dim left As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 0.5, leftWidth, 1)
        Dim right As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 0.5, rightWidth, 1)
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementLeftOpenerTop ' Top hung opener next to fixed
            MakeOpener(left, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementRightOpenerTop ' Fixed next to top hung opener
            MakeOpener(right, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementLeftOpener ' Side hung next to fixed
            MakeOpener(left, OpenerHingeOrientationEnum.Left)
          Case ParametricWindowElevationStyleEnum.CasementRightOpener ' Fixed next to side hung
            MakeOpener(right, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementRightAndLeftOpeners ' Double side hung opener
            MakeOpener(left, OpenerHingeOrientationEnum.Left)
            MakeOpener(right, OpenerHingeOrientationEnum.Right)
        End Select
        panels.Add(left)
        panels.Add(right)

      ' Two panes in the left column beside one full height pane. OpenerHeight is the height of the
      ' top left pane (a TopHeightParameter in ThreePanesWithOneRightSidePane). OpenerWidth is the
      ' width of the column of the opener the name gives first: the left one, but the full height
      ' right one where the name starts with the right opener. A top pane that opens is top hung.
      Case ParametricWindowElevationStyleEnum.CasementTopLeftOpenerTopHung,
           ParametricWindowElevationStyleEnum.ThreePanesWithOneRightSidePane,
           ParametricWindowElevationStyleEnum.CasementTopLeftOpenerFixedLower,
           ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftOpenerTopHung,
           ParametricWindowElevationStyleEnum.CasementLeftOpenerTopOpener,
           ParametricWindowElevationStyleEnum.CasementRightOpenerTopHungTopLeftOpenerTopHung,
           ParametricWindowElevationStyleEnum.CasementRightOpenerTopOpenerLeft
        Dim leftWidth As Double = windowData.OpenerWidth / windowData.Width
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementRightOpenerTopHungTopLeftOpenerTopHung OrElse
           windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementRightOpenerTopOpenerLeft Then
          leftWidth = 1 - leftWidth
        End If
        Dim rightWidth As Double = 1 - leftWidth
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim topLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 1 - (topHeight / 2), leftWidth, topHeight)
        Dim bottomLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, bottomHeight / 2, leftWidth, bottomHeight)
        Dim right As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 0.5, rightWidth, 1)
        If windowData.ParametricElevationStyle.Value <> ParametricWindowElevationStyleEnum.ThreePanesWithOneRightSidePane Then
          MakeOpener(topLeft, OpenerHingeOrientationEnum.Up)
        End If
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftOpenerTopHung ' Two left hand top hung openers and fixed light
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementLeftOpenerTopOpener ' Top over side hung opener next to fixed
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Left)
          Case ParametricWindowElevationStyleEnum.CasementRightOpenerTopHungTopLeftOpenerTopHung ' Left top hung over fixed with full height top hung right hand
            MakeOpener(right, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementRightOpenerTopOpenerLeft ' Top over fixed next to side hung
            MakeOpener(right, OpenerHingeOrientationEnum.Right)
        End Select
        panels.Add(topLeft)
        panels.Add(bottomLeft)
        panels.Add(right)

      ' The mirror: one full height pane beside two panes in the right column. OpenerHeight is the
      ' height of the top right pane (a TopHeightParameter in ThreePanesWithOneLeftSidePane).
      ' OpenerWidth is the width of the column of the opener the name gives first: the right one,
      ' but the full height left one where the name starts with the left opener.
      Case ParametricWindowElevationStyleEnum.CasementTopRightOpenerTopHung,
           ParametricWindowElevationStyleEnum.ThreePanesWithOneLeftSidePane,
           ParametricWindowElevationStyleEnum.CasementTopRightOpenerFixedLower,
           ParametricWindowElevationStyleEnum.CasementTopAndBottomRightOpenerTopHung,
           ParametricWindowElevationStyleEnum.CasementRightOpenerTopOpener,
           ParametricWindowElevationStyleEnum.CasementLeftOpenerTopHungTopRightOpenerTopHung,
           ParametricWindowElevationStyleEnum.CasementLeftOpenerTopOpenerRight
        Dim rightWidth As Double = windowData.OpenerWidth / windowData.Width
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementLeftOpenerTopHungTopRightOpenerTopHung OrElse
           windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementLeftOpenerTopOpenerRight Then
          rightWidth = 1 - rightWidth
        End If
        Dim leftWidth As Double = 1 - rightWidth
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim left As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 0.5, leftWidth, 1)
        Dim topRight As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 1 - (topHeight / 2), rightWidth, topHeight)
        Dim bottomRight As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), bottomHeight / 2, rightWidth, bottomHeight)
        If windowData.ParametricElevationStyle.Value <> ParametricWindowElevationStyleEnum.ThreePanesWithOneLeftSidePane Then
          MakeOpener(topRight, OpenerHingeOrientationEnum.Up)
        End If
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementTopAndBottomRightOpenerTopHung ' Two right hand top hung openers and fixed light
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementRightOpenerTopOpener ' Fixed next to top over side hung opener
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementLeftOpenerTopHungTopRightOpenerTopHung ' Right top hung over fixed with full height top hung left hand
            MakeOpener(left, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementLeftOpenerTopOpenerRight ' Side hung next to top over fixed
            MakeOpener(left, OpenerHingeOrientationEnum.Left)
        End Select
        panels.Add(left)
        panels.Add(topRight)
        panels.Add(bottomRight)

      ' One full width top pane over two bottom panes. OpenerHeight is the height of the top row;
      ' CasementThreePanesWithTwoBottomPanes carries BottomHeight, the height of the bottom row,
      ' instead. OpenerWidth is the width of the bottom left pane, or of the bottom right pane
      ' where the name gives only a right bottom opener.
      Case ParametricWindowElevationStyleEnum.CasementThreePanesWithTwoBottomPanes,
           ParametricWindowElevationStyleEnum.CasementBottomLeftOpenerLeftHung,
           ParametricWindowElevationStyleEnum.CasementBottomRightOpenerRightHung,
           ParametricWindowElevationStyleEnum.CasementBottomOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementBottomOpenersLeftAndRightHung,
           ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftOpenersTopAndLeftHung,
           ParametricWindowElevationStyleEnum.CasementTopAndBottomRightOpenersTopAndRightHung,
           ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftRightOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftRightOpeners
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementThreePanesWithTwoBottomPanes Then
          topHeight = 1 - (windowData.BottomHeight / windowData.Height)
        End If
        Dim bottomHeight As Double = 1 - topHeight
        Dim leftWidth As Double = windowData.OpenerWidth / windowData.Width
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementBottomRightOpenerRightHung OrElse
           windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementTopAndBottomRightOpenersTopAndRightHung Then
          leftWidth = 1 - leftWidth
        End If
        Dim rightWidth As Double = 1 - leftWidth
        Dim top As New WindowPanel(PanelTypeEnum.Fixed, 0.5, 1 - (topHeight / 2), 1, topHeight)
        Dim bottomLeft As New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, bottomHeight / 2, leftWidth, bottomHeight)
        Dim bottomRight As New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), bottomHeight / 2, rightWidth, bottomHeight)
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementBottomLeftOpenerLeftHung
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Left)
          Case ParametricWindowElevationStyleEnum.CasementBottomRightOpenerRightHung
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementBottomOpenersTopHung
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementBottomOpenersLeftAndRightHung
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Left)
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftOpenersTopAndLeftHung
            MakeOpener(top, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Left)
          Case ParametricWindowElevationStyleEnum.CasementTopAndBottomRightOpenersTopAndRightHung
            MakeOpener(top, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftRightOpenersTopHung
            MakeOpener(top, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftRightOpeners ' Without the top hung qualifier the bottom openers are side hung
            MakeOpener(top, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Left)
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Right)
        End Select
        panels.Add(top)
        panels.Add(bottomLeft)
        panels.Add(bottomRight)

      ' Double top opener over fixed: OpenerHeight is the top row, OpenerWidth the top left opener.
      Case ParametricWindowElevationStyleEnum.Casement2TopOpenersTopHungOneFixedLower
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim leftWidth As Double = windowData.OpenerWidth / windowData.Width
        Dim rightWidth As Double = 1 - leftWidth
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth / 2, 1 - (topHeight / 2), leftWidth, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (rightWidth / 2), 1 - (topHeight / 2), rightWidth, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, 1, bottomHeight))
      #End Region

      ' ---- separator: keep each factory file's styles in its own region ----

      #Region "Styles of WindowDefFactory.Styles047To072.vb"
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
            MakeOpener(topLeft, OpenerHingeOrientationEnum.Up)
            MakeOpener(topRight, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementQuadTopLeftTopHungOpenerBottomLeftLeftHungOpener
            MakeOpener(topLeft, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Left)
          Case ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomRightRightHungOpener
            MakeOpener(topRight, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementQuadTopRightTopHungOpenerBottomLeftLeftHungOpener
            MakeOpener(topRight, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Left)
          Case ParametricWindowElevationStyleEnum.CasementQuadTopLeftTopHungOpenerBottomRightRightHungOpener
            MakeOpener(topLeft, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementQuadTopOpenersTopHungBottomOpeners
            ' The bottom openers are side hung on the outer jambs.
            MakeOpener(topLeft, OpenerHingeOrientationEnum.Up)
            MakeOpener(topRight, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Left)
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Right)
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
            MakeOpener(centre, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerLeftHung
            MakeOpener(centre, OpenerHingeOrientationEnum.Left)
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesCentreOpenerRightHung
            MakeOpener(centre, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesSideOpenersTopHung
            MakeOpener(left, OpenerHingeOrientationEnum.Up)
            MakeOpener(right, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesSideOpeners
            MakeOpener(left, OpenerHingeOrientationEnum.Left)
            MakeOpener(right, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalPanesOpenersTopHung
            MakeOpener(left, OpenerHingeOrientationEnum.Up)
            MakeOpener(centre, OpenerHingeOrientationEnum.Up)
            MakeOpener(right, OpenerHingeOrientationEnum.Up)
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
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Left)
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Right)
            MakeOpener(centreTop, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementSixPanesUpperSideOpeners
            MakeOpener(topLeft, OpenerHingeOrientationEnum.Left)
            MakeOpener(topRight, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementSixPanesUpperSideOpenersCentreTopOpener
            MakeOpener(topLeft, OpenerHingeOrientationEnum.Left)
            MakeOpener(topRight, OpenerHingeOrientationEnum.Right)
            MakeOpener(centreTop, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneLowerSideOpeners
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Left)
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersTopHung
            MakeOpener(topLeft, OpenerHingeOrientationEnum.Up)
            MakeOpener(topRight, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementFivePanelLargeCentrePaneSideOpenersUpperTopHung
            ' All four side panes open: the upper ones top hung, the lower ones side hung.
            MakeOpener(topLeft, OpenerHingeOrientationEnum.Up)
            MakeOpener(topRight, OpenerHingeOrientationEnum.Up)
            MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Left)
            MakeOpener(bottomRight, OpenerHingeOrientationEnum.Right)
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
            MakeOpener(left, OpenerHingeOrientationEnum.Up)
            MakeOpener(centreTop, OpenerHingeOrientationEnum.Up)
            MakeOpener(right, OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementTopAndSideOpeners
            MakeOpener(left, OpenerHingeOrientationEnum.Left)
            MakeOpener(centreTop, OpenerHingeOrientationEnum.Up)
            MakeOpener(right, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementLargeSidePanelsCentrePaneWithTopOpener
            MakeOpener(centreTop, OpenerHingeOrientationEnum.Up)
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
            MakeOpener(topLeft, OpenerHingeOrientationEnum.Left)
            MakeOpener(topRight, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementThreeHorizontalTopPanesTopHungOneLowerPane
            MakeOpener(topLeft, OpenerHingeOrientationEnum.Up)
            MakeOpener(topCentre, OpenerHingeOrientationEnum.Up)
            MakeOpener(topRight, OpenerHingeOrientationEnum.Up)
        End Select
        panels.Add(topLeft)
        panels.Add(topCentre)
        panels.Add(topRight)
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, 1, bottomHeight))
      #End Region

      ' ---- separator: keep each factory file's styles in its own region ----

      #Region "Styles of WindowDefFactory.Styles073To109.vb"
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
            MakeOpener(left, OpenerHingeOrientationEnum.Left)
            MakeOpener(right, OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesSideOpenersTopHung
            MakeOpener(left, OpenerHingeOrientationEnum.Up)
            MakeOpener(right, OpenerHingeOrientationEnum.Up)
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
            MakeOpener(grid(0, 0), OpenerHingeOrientationEnum.Up)
            MakeOpener(grid(0, 3), OpenerHingeOrientationEnum.Up)
            MakeOpener(grid(1, 0), OpenerHingeOrientationEnum.Left)
            MakeOpener(grid(1, 3), OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementEightPanesBottomCornerOpenersCentreTopOpenersTopHung
            MakeOpener(grid(0, 1), OpenerHingeOrientationEnum.Up)
            MakeOpener(grid(0, 2), OpenerHingeOrientationEnum.Up)
            MakeOpener(grid(1, 0), OpenerHingeOrientationEnum.Left)
            MakeOpener(grid(1, 3), OpenerHingeOrientationEnum.Right)
          Case ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopLeftOpenerTopHung
            MakeOpener(grid(0, 0), OpenerHingeOrientationEnum.Up)
          Case ParametricWindowElevationStyleEnum.CasementSixPanelVerticalTopRightOpenerTopHung
            MakeOpener(grid(0, 1), OpenerHingeOrientationEnum.Up)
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
          MakeOpener(topLeft, OpenerHingeOrientationEnum.Up)
          MakeOpener(topRight, OpenerHingeOrientationEnum.Up)
        End If
        MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Left)
        MakeOpener(bottomRight, OpenerHingeOrientationEnum.Right)
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementSixPanesFiveTopHungOpeners
            MakeOpener(topCentre, OpenerHingeOrientationEnum.Up)
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementSixPanesThreeUpperTopHungOpenersTwoSideOpeners
            MakeOpener(topCentre, OpenerHingeOrientationEnum.Up)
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
          MakeOpener(left, OpenerHingeOrientationEnum.Left)
          MakeOpener(topCentre, OpenerHingeOrientationEnum.Up)
          MakeOpener(topRight, OpenerHingeOrientationEnum.Up)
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
          MakeOpener(topLeft, OpenerHingeOrientationEnum.Up)
          MakeOpener(topCentre, OpenerHingeOrientationEnum.Up)
          MakeOpener(right, OpenerHingeOrientationEnum.Right)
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
          MakeOpener(left, OpenerHingeOrientationEnum.Left)
          MakeOpener(topLeft, OpenerHingeOrientationEnum.Up)
          MakeOpener(topRight, OpenerHingeOrientationEnum.Up)
          MakeOpener(right, OpenerHingeOrientationEnum.Right)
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
          MakeOpener(topLeft, OpenerHingeOrientationEnum.Left)
          MakeOpener(bottomLeft, OpenerHingeOrientationEnum.Left)
          MakeOpener(topRight, OpenerHingeOrientationEnum.Right)
          MakeOpener(bottomRight, OpenerHingeOrientationEnum.Right)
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
          MakeOpener(left, OpenerHingeOrientationEnum.Left)
          MakeOpener(topLeft, OpenerHingeOrientationEnum.Up)
          MakeOpener(topRight, OpenerHingeOrientationEnum.Up)
          MakeOpener(right, OpenerHingeOrientationEnum.Right)
        End If
        panels.AddRange(New WindowPanel() {left, topLeft, topRight, right})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth / 2), bottomHeight / 2, centreWidth, bottomHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth + (centreWidth * 1.5), bottomHeight / 2, centreWidth, bottomHeight))
      #End Region

      ' ---- separator: keep each factory file's styles in its own region ----

      #Region "Styles of WindowDefFactory.Styles111To138.vb"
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
              MakeOpener(pane, OpenerHingeOrientationEnum.Up)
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
              MakeOpener(top, OpenerHingeOrientationEnum.Up)
            End If
            If style = ParametricWindowElevationStyleEnum.CasementFiveHorizontalPanesWithDoubleOpenersToTheSideAndCentreTopOpener AndAlso column <> 2 Then
              MakeOpener(bottom, If(column = 0, OpenerHingeOrientationEnum.Left, OpenerHingeOrientationEnum.Right))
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

      #Region "Styles of WindowDefFactory.Styles139To900.vb and WindowDefFactory.SashStyles.vb"
      ' Three by three: LeftWidth and RightWidth are the side columns, TopHeight and BottomHeight
      ' the top and bottom rows; the centre column and middle row take the rest. Panes run left to
      ' right along the top row, then the middle row, then the bottom row.
      Case ParametricWindowElevationStyleEnum.CasementNinePanes,
           ParametricWindowElevationStyleEnum.CasementNinePanesTopCentreTopHung
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = windowData.BottomHeight / windowData.Height
        Dim xEdges As Double() = {0, leftWidth, 1 - rightWidth, 1}
        Dim yEdges As Double() = {1, 1 - topHeight, bottomHeight, 0}
        For row As Integer = 0 To 2
          For column As Integer = 0 To 2
            panels.Add(New WindowPanel(PanelTypeEnum.Fixed, (xEdges(column) + xEdges(column + 1)) / 2, (yEdges(row) + yEdges(row + 1)) / 2, xEdges(column + 1) - xEdges(column), yEdges(row) - yEdges(row + 1)))
          Next
        Next
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementNinePanesTopCentreTopHung Then
          MakeOpener(panels(1), OpenerHingeOrientationEnum.Up)
        End If

      ' Two columns by three rows, all fixed: LeftWidth is the left column, TopHeight and
      ' BottomHeight the top and bottom rows.
      Case ParametricWindowElevationStyleEnum.CasementTwoHorizontalByThreeVerticalPanes
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim bottomHeight As Double = windowData.BottomHeight / windowData.Height
        Dim xEdges As Double() = {0, leftWidth, 1}
        Dim yEdges As Double() = {1, 1 - topHeight, bottomHeight, 0}
        For row As Integer = 0 To 2
          For column As Integer = 0 To 1
            panels.Add(New WindowPanel(PanelTypeEnum.Fixed, (xEdges(column) + xEdges(column + 1)) / 2, (yEdges(row) + yEdges(row + 1)) / 2, xEdges(column + 1) - xEdges(column), yEdges(row) - yEdges(row + 1)))
          Next
        Next

      ' Four columns by two rows: LeftWidth and RightWidth are the outer columns, the two centre
      ' columns share the rest, TopHeight is the top row. Panes run left to right along the top
      ' row (0 to 3), then the bottom row (4 to 7).
      Case ParametricWindowElevationStyleEnum.CasementEightPanesLeftOpenersTopHungCentreRightOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopLeftOpenerTopHung,
           ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopOpenersTopHung
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = (1 - leftWidth - rightWidth) / 2
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim xEdges As Double() = {0, leftWidth, leftWidth + centreWidth, 1 - rightWidth, 1}
        Dim yEdges As Double() = {1, 1 - topHeight, 0}
        For row As Integer = 0 To 1
          For column As Integer = 0 To 3
            panels.Add(New WindowPanel(PanelTypeEnum.Fixed, (xEdges(column) + xEdges(column + 1)) / 2, (yEdges(row) + yEdges(row + 1)) / 2, xEdges(column + 1) - xEdges(column), yEdges(row) - yEdges(row + 1)))
          Next
        Next
        Dim openers As Integer() = {}
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementEightPanesLeftOpenersTopHungCentreRightOpenersTopHung
            openers = {0, 4, 2, 6}
          Case ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopLeftOpenerTopHung
            openers = {1}
          Case ParametricWindowElevationStyleEnum.CasementEightPanesCentreTopOpenersTopHung
            openers = {1, 2}
        End Select
        For Each i As Integer In openers
          MakeOpener(panels(i), OpenerHingeOrientationEnum.Up)
        Next

      ' Two by two, top hung openers: OpenerWidth is the width of the opener column (the left one
      ' where both columns open), OpenerHeight the top row.
      Case ParametricWindowElevationStyleEnum.CasementQuadOpenersTopHung,
           ParametricWindowElevationStyleEnum.CasementQuadLeftTopHungOpeners,
           ParametricWindowElevationStyleEnum.CasementQuadRightTopHungOpeners
        Dim openerWidth As Double = windowData.OpenerWidth / windowData.Width
        Dim leftWidth As Double = openerWidth
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementQuadRightTopHungOpeners Then leftWidth = 1 - openerWidth
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim rightWidth As Double = 1 - leftWidth
        Dim leftType As PanelTypeEnum = PanelTypeEnum.Opener
        Dim rightType As PanelTypeEnum = PanelTypeEnum.Opener
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementQuadLeftTopHungOpeners Then rightType = PanelTypeEnum.Fixed
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementQuadRightTopHungOpeners Then leftType = PanelTypeEnum.Fixed
        panels.Add(New WindowPanel(leftType, leftWidth / 2, 1 - (topHeight / 2), leftWidth, topHeight))
        panels.Add(New WindowPanel(leftType, leftWidth / 2, bottomHeight / 2, leftWidth, bottomHeight))
        panels.Add(New WindowPanel(rightType, 1 - (rightWidth / 2), 1 - (topHeight / 2), rightWidth, topHeight))
        panels.Add(New WindowPanel(rightType, 1 - (rightWidth / 2), bottomHeight / 2, rightWidth, bottomHeight))
        For Each panel As WindowPanel In panels
          If panel.PanelType = PanelTypeEnum.Opener Then panel.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
        Next

      ' Three columns by two rows: LeftWidth and RightWidth are the side columns. The side columns
      ' split at TopHeight (the side top height), the centre column at MiddleHeight (the centre
      ' top height). Panes 0 to 2 are the top row, 3 to 5 the bottom row.
      Case ParametricWindowElevationStyleEnum.CasementSixPanesTopHungOpeners,
           ParametricWindowElevationStyleEnum.CasementSixPanesCentreOpenersTopHung
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim sideTopHeight As Double = windowData.TopHeight / windowData.Height
        Dim centreTopHeight As Double = windowData.MiddleHeight / windowData.Height
        Dim xEdges As Double() = {0, leftWidth, 1 - rightWidth, 1}
        Dim topHeights As Double() = {sideTopHeight, centreTopHeight, sideTopHeight}
        For column As Integer = 0 To 2
          panels.Add(New WindowPanel(PanelTypeEnum.Fixed, (xEdges(column) + xEdges(column + 1)) / 2, 1 - (topHeights(column) / 2), xEdges(column + 1) - xEdges(column), topHeights(column)))
        Next
        For column As Integer = 0 To 2
          panels.Add(New WindowPanel(PanelTypeEnum.Fixed, (xEdges(column) + xEdges(column + 1)) / 2, (1 - topHeights(column)) / 2, xEdges(column + 1) - xEdges(column), 1 - topHeights(column)))
        Next
        For i As Integer = 0 To 5
          If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementSixPanesTopHungOpeners OrElse i = 1 OrElse i = 4 Then
            MakeOpener(panels(i), OpenerHingeOrientationEnum.Up)
          End If
        Next

      ' Four columns: LeftWidth and RightWidth are the outer fixed lights, the two centre side hung
      ' openers share the rest and hang on their outer sides.
      Case ParametricWindowElevationStyleEnum.CasementFourHorizontalPanesCentreOpeners
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = (1 - leftWidth - rightWidth) / 2
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, leftWidth / 2, 0.5, leftWidth, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth + (centreWidth / 2), 0.5, centreWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - rightWidth - (centreWidth / 2), 0.5, centreWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (rightWidth / 2), 0.5, rightWidth, 1))

      ' Three side hung openers: LeftWidth and RightWidth are the outer columns, the centre one
      ' takes the rest.
      Case ParametricWindowElevationStyleEnum.CasementThreeOpenersLeftLeftRightHung,
           ParametricWindowElevationStyleEnum.CasementThreeOpenersLeftRightRightHung
        Dim leftWidth As Double = windowData.LeftWidth / windowData.Width
        Dim rightWidth As Double = windowData.RightWidth / windowData.Width
        Dim centreWidth As Double = 1 - leftWidth - rightWidth
        Dim centreHinge As OpenerHingeOrientationEnum = OpenerHingeOrientationEnum.Left
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementThreeOpenersLeftRightRightHung Then centreHinge = OpenerHingeOrientationEnum.Right
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth / 2, 0.5, leftWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, leftWidth + (centreWidth / 2), 0.5, centreWidth, 1) With {.OpenerHingeOrientation = centreHinge})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (rightWidth / 2), 0.5, rightWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})

      ' Top over fixed next to a full height side hung opener with a horizontal bar in line with
      ' the transom. OpenerWidth is the side opener's column, OpenerHeight the top opener's row.
      Case ParametricWindowElevationStyleEnum.CasementRightOpenerWithHorizontralBarTopOpenerLeft,
           ParametricWindowElevationStyleEnum.CasementLeftOpenerWithHorizontralBarTopOpenerRight
        Dim sideWidth As Double = windowData.OpenerWidth / windowData.Width
        Dim topWidth As Double = 1 - sideWidth
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        Dim sideX As Double = 1 - sideWidth
        Dim topX As Double = 0
        Dim sideHinge As OpenerHingeOrientationEnum = OpenerHingeOrientationEnum.Right
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementLeftOpenerWithHorizontralBarTopOpenerRight Then
          sideX = 0
          topX = sideWidth
          sideHinge = OpenerHingeOrientationEnum.Left
        End If
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, topX + (topWidth / 2), 1 - (topHeight / 2), topWidth, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, topX + (topWidth / 2), bottomHeight / 2, topWidth, bottomHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, sideX + (sideWidth / 2), 0.5, sideWidth, 1) With {.OpenerHingeOrientation = sideHinge})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, sideX, bottomHeight, sideWidth, 1, windowData.BarThickness))

      ' Side hung openers (OpenerWidth each) either side of a top hung opener (OpenerHeight) over
      ' fixed, with a horizontal bar in each side opener in line with the transom.
      Case ParametricWindowElevationStyleEnum.CasementTopAndSideOpenersWithHorizontalBars
        Dim sideWidth As Double = windowData.OpenerWidth / windowData.Width
        Dim centreWidth As Double = 1 - (2 * sideWidth)
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, sideWidth / 2, 0.5, sideWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 1 - (topHeight / 2), centreWidth, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, centreWidth, bottomHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (sideWidth / 2), 0.5, sideWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, bottomHeight, sideWidth, 1, windowData.BarThickness))
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 1 - sideWidth, bottomHeight, sideWidth, 1, windowData.BarThickness))

      ' A fixed light next to a side hung opener (OpenerWidth), a horizontal bar across the middle
      ' of each.
      Case ParametricWindowElevationStyleEnum.CasementWithHorizontalBarsLeftFixedAndRightOpener,
           ParametricWindowElevationStyleEnum.CasementWithHorizontalBarsRightFixedAndLeftOpener
        Dim openerWidth As Double = windowData.OpenerWidth / windowData.Width
        Dim fixedWidth As Double = 1 - openerWidth
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementWithHorizontalBarsLeftFixedAndRightOpener Then
          panels.Add(New WindowPanel(PanelTypeEnum.Fixed, fixedWidth / 2, 0.5, fixedWidth, 1))
          panels.Add(New WindowPanel(PanelTypeEnum.Opener, 1 - (openerWidth / 2), 0.5, openerWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
          panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, fixedWidth, 1, windowData.BarThickness))
          panels.Add(New WindowPanel(PanelTypeEnum.HBar, fixedWidth, 0.5, openerWidth, 1, windowData.BarThickness))
        Else
          panels.Add(New WindowPanel(PanelTypeEnum.Opener, openerWidth / 2, 0.5, openerWidth, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
          panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (fixedWidth / 2), 0.5, fixedWidth, 1))
          panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, openerWidth, 1, windowData.BarThickness))
          panels.Add(New WindowPanel(PanelTypeEnum.HBar, openerWidth, 0.5, fixedWidth, 1, windowData.BarThickness))
        End If

      Case ParametricWindowElevationStyleEnum.CasementRightOpenHorizontalBar ' Right hand side opener with horizontal bar
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, 1, 1, windowData.BarThickness))

      Case ParametricWindowElevationStyleEnum.CasementLeftOpenHorizontalBar ' Left hand side opener with horizontal bar
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 0.5, 1, 1) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left})
        panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 0.5, 1, 1, windowData.BarThickness))

      ' Top hung over two fixed lights (rows as in Vertical3Panel), a vertical bar down the middle
      ' of the top opener.
      Case ParametricWindowElevationStyleEnum.Vertical3PanelTopOpenerTopHungWithVerticalBar
        Dim topHeight As Double = windowData.TopHeight / windowData.Height
        Dim middleHeight As Double = windowData.MiddleHeight / windowData.Height
        Dim bottomHeight As Double = 1 - topHeight - middleHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Opener, 0.5, 1 - (topHeight / 2), 1, topHeight) With {.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up})
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight + (middleHeight / 2), 1, middleHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, 1, bottomHeight))
        panels.Add(New WindowPanel(PanelTypeEnum.VBar, 0.5, 1 - topHeight, 1, topHeight, windowData.BarThickness))

      ' Full height side columns, three equal centre columns of a top row over a bottom row.
      ' OpenerWidth is each side column, except in the fixed eight pane style, which labels it
      ' "Top Panes Width": there it is each centre column. OpenerHeight or TopHeight is the top
      ' row. Panes: left side, right side, the three top centre panes, then the three bottom ones.
      Case ParametricWindowElevationStyleEnum.CasementSideOpenersWithThreeHorizontalDoublePanesWithTopOpeners,
           ParametricWindowElevationStyleEnum.CasementEightPanesWithSingleSidePanesAndThreeHorizontalDoubleCentrePanesWithTopPanes
        Dim sideWidth As Double = windowData.OpenerWidth / windowData.Width
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim openers As Boolean = True
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementEightPanesWithSingleSidePanesAndThreeHorizontalDoubleCentrePanesWithTopPanes Then
          sideWidth = (1 - (3 * windowData.OpenerWidth / windowData.Width)) / 2
          topHeight = windowData.TopHeight / windowData.Height
          openers = False
        End If
        Dim centreWidth As Double = (1 - (2 * sideWidth)) / 3
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideWidth / 2, 0.5, sideWidth, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (sideWidth / 2), 0.5, sideWidth, 1))
        For column As Integer = 0 To 2
          panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideWidth + ((column + 0.5) * centreWidth), 1 - (topHeight / 2), centreWidth, topHeight))
        Next
        For column As Integer = 0 To 2
          panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideWidth + ((column + 0.5) * centreWidth), bottomHeight / 2, centreWidth, bottomHeight))
        Next
        If openers Then
          panels(0).OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          panels(1).OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          For i As Integer = 2 To 4
            panels(i).OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Next
          For i As Integer = 0 To 4
            panels(i).PanelType = PanelTypeEnum.Opener
          Next
        End If

      ' Full height side columns (OpenerWidth each), three equal top centre panes (OpenerHeight or
      ' TopHeight high) over one bottom centre pane. Panes: left side, right side, the three top
      ' centre panes, the bottom centre pane.
      Case ParametricWindowElevationStyleEnum.CasementTripleTopAndSideOpeners,
           ParametricWindowElevationStyleEnum.CasementSixPanesWithSingleSidePanesAndThreeCentreTopPanes
        Dim sideWidth As Double = windowData.OpenerWidth / windowData.Width
        Dim topHeight As Double = windowData.OpenerHeight / windowData.Height
        Dim openers As Boolean = True
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.CasementSixPanesWithSingleSidePanesAndThreeCentreTopPanes Then
          topHeight = windowData.TopHeight / windowData.Height
          openers = False
        End If
        Dim centreWidth As Double = 1 - (2 * sideWidth)
        Dim bottomHeight As Double = 1 - topHeight
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideWidth / 2, 0.5, sideWidth, 1))
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 1 - (sideWidth / 2), 0.5, sideWidth, 1))
        For column As Integer = 0 To 2
          panels.Add(New WindowPanel(PanelTypeEnum.Fixed, sideWidth + ((column + 0.5) * centreWidth / 3), 1 - (topHeight / 2), centreWidth / 3, topHeight))
        Next
        panels.Add(New WindowPanel(PanelTypeEnum.Fixed, 0.5, bottomHeight / 2, centreWidth, bottomHeight))
        If openers Then
          panels(0).OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          panels(1).OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          For i As Integer = 2 To 4
            panels(i).OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Next
          For i As Integer = 0 To 4
            panels(i).PanelType = PanelTypeEnum.Opener
          Next
        End If

      ' One sash window: a Sash panel (SvgRenderer draws its upper and lower sash, the upper one
      ' SashRatio of the height) and its glazing bars. Bar positions are fractions of the sash
      ' area; the meeting rail is at 1 - SashRatio. The splits are the upper sash's share of the
      ' height; marginal bars stand in from the sides by a fixed share of the width, and from the
      ' top by the same distance.
      Case ParametricWindowElevationStyleEnum.Sash,
           ParametricWindowElevationStyleEnum.SashHalfCentreBar,
           ParametricWindowElevationStyleEnum.SashCentreBar,
           ParametricWindowElevationStyleEnum.SashAsymmetric,
           ParametricWindowElevationStyleEnum.SashThreeLight,
           ParametricWindowElevationStyleEnum.SashMarginal3Light,
           ParametricWindowElevationStyleEnum.SashMarginalBorder,
           ParametricWindowElevationStyleEnum.SashFullGeorgian,
           ParametricWindowElevationStyleEnum.SashHalfGeorgian,
           ParametricWindowElevationStyleEnum.SashGeorgianVariant,
           ParametricWindowElevationStyleEnum.SashTwoFifthsTHSSplit,
           ParametricWindowElevationStyleEnum.SashOneThirdRDSplit,
           ParametricWindowElevationStyleEnum.SashOneThirdSplitNoBars
        Dim sashRatio As Double = 0.5
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.SashTwoFifthsTHSSplit
            sashRatio = 2 / 5
          Case ParametricWindowElevationStyleEnum.SashOneThirdRDSplit, ParametricWindowElevationStyleEnum.SashOneThirdSplitNoBars
            sashRatio = 1 / 3
        End Select
        panels.Add(New WindowPanel(PanelTypeEnum.Sash, 0.5, 0.5, 1, 1) With {.SashRatio = sashRatio})
        Dim meetingRail As Double = 1 - sashRatio
        ' Vertical bars of the upper sash and of the lower sash, as fractions of the width, and
        ' whether each sash has a horizontal bar across its middle.
        Dim upperBars As Double() = {}
        Dim lowerBars As Double() = {}
        Dim upperHBar As Boolean = False
        Dim lowerHBar As Boolean = False
        Const margin As Double = 0.15
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.SashHalfCentreBar ' Centre bar in the upper sash
            upperBars = {0.5}
          Case ParametricWindowElevationStyleEnum.SashCentreBar ' Centre bar in both sashes
            upperBars = {0.5}
            lowerBars = {0.5}
          Case ParametricWindowElevationStyleEnum.SashAsymmetric ' Three lights over two
            upperBars = {1 / 3, 2 / 3}
            lowerBars = {0.5}
          Case ParametricWindowElevationStyleEnum.SashThreeLight ' Three lights over three
            upperBars = {1 / 3, 2 / 3}
            lowerBars = {1 / 3, 2 / 3}
          Case ParametricWindowElevationStyleEnum.SashMarginal3Light ' Narrow side lights in the upper sash
            upperBars = {margin, 1 - margin}
          Case ParametricWindowElevationStyleEnum.SashMarginalBorder ' Narrow side and top lights in the upper sash
            upperBars = {margin, 1 - margin}
            panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 1 - (margin * windowData.Width / windowData.Height), 1, 1, windowData.BarThickness))
          Case ParametricWindowElevationStyleEnum.SashFullGeorgian ' Six over six
            upperBars = {1 / 3, 2 / 3}
            lowerBars = {1 / 3, 2 / 3}
            upperHBar = True
            lowerHBar = True
          Case ParametricWindowElevationStyleEnum.SashHalfGeorgian ' Six over one
            upperBars = {1 / 3, 2 / 3}
            upperHBar = True
          Case ParametricWindowElevationStyleEnum.SashGeorgianVariant ' Four over four
            upperBars = {0.5}
            lowerBars = {0.5}
            upperHBar = True
            lowerHBar = True
        End Select
        For Each x As Double In upperBars
          panels.Add(New WindowPanel(PanelTypeEnum.VBar, x, meetingRail, 1, sashRatio, windowData.BarThickness))
        Next
        For Each x As Double In lowerBars
          panels.Add(New WindowPanel(PanelTypeEnum.VBar, x, 0, 1, meetingRail, windowData.BarThickness))
        Next
        If upperHBar Then panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, 1 - (sashRatio / 2), 1, 1, windowData.BarThickness))
        If lowerHBar Then panels.Add(New WindowPanel(PanelTypeEnum.HBar, 0, meetingRail / 2, 1, 1, windowData.BarThickness))

      ' Coupled sash windows: sashes side by side, a SashCoupledBar SashCoupledBarThickness wide
      ' between each pair. Two sashes share the width left by the bar; of three, the centre one is
      ' CentreWidth (WindowDef takes both bars off before its ThirdWidth) and the outer two share
      ' the rest.
      Case ParametricWindowElevationStyleEnum.SashTwoPaneCoupled,
           ParametricWindowElevationStyleEnum.SashThreePaneCoupled
        Dim barWidth As Double = windowData.SashCoupledBarThickness / windowData.Width
        Dim sashWidths As Double()
        If windowData.ParametricElevationStyle.Value = ParametricWindowElevationStyleEnum.SashTwoPaneCoupled Then
          Dim sashWidth As Double = (1 - barWidth) / 2
          sashWidths = {sashWidth, sashWidth}
        Else
          Dim centreWidth As Double = windowData.CentreWidth / windowData.Width
          Dim sideWidth As Double = (1 - (2 * barWidth) - centreWidth) / 2
          sashWidths = {sideWidth, centreWidth, sideWidth}
        End If
        Dim x As Double = 0
        For i As Integer = 0 To sashWidths.Length - 1
          If i > 0 Then
            panels.Add(New WindowPanel(PanelTypeEnum.SashCoupledBar, x + (barWidth / 2), 0.5, barWidth, 1))
            x += barWidth
          End If
          panels.Add(New WindowPanel(PanelTypeEnum.Sash, x + (sashWidths(i) / 2), 0.5, sashWidths(i), 1))
          x += sashWidths(i)
        Next
      #End Region

      Case Else
        Throw New NotImplementedException($"No panels for {NameOf(ParametricWindowElevationStyleEnum)} {windowData.ParametricElevationStyle.Value}")
    End Select
    Return panels
  End Function

  ''' <summary>
  ''' Turns a pane of a layout into an opener hung on the given side.
  ''' </summary>
  Private Shared Sub MakeOpener(panel As WindowPanel, hinge As OpenerHingeOrientationEnum)
    panel.PanelType = PanelTypeEnum.Opener
    panel.OpenerHingeOrientation = hinge
  End Sub
#End Region

End Class
End Namespace
