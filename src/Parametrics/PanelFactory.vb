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
            left.PanelType = PanelTypeEnum.Opener
            left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementRightOpenerTop ' Fixed next to top hung opener
            right.PanelType = PanelTypeEnum.Opener
            right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementLeftOpener ' Side hung next to fixed
            left.PanelType = PanelTypeEnum.Opener
            left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          Case ParametricWindowElevationStyleEnum.CasementRightOpener ' Fixed next to side hung
            right.PanelType = PanelTypeEnum.Opener
            right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementRightAndLeftOpeners ' Double side hung opener
            left.PanelType = PanelTypeEnum.Opener
            left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            right.PanelType = PanelTypeEnum.Opener
            right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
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
          topLeft.PanelType = PanelTypeEnum.Opener
          topLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
        End If
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftOpenerTopHung ' Two left hand top hung openers and fixed light
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementLeftOpenerTopOpener ' Top over side hung opener next to fixed
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          Case ParametricWindowElevationStyleEnum.CasementRightOpenerTopHungTopLeftOpenerTopHung ' Left top hung over fixed with full height top hung right hand
            right.PanelType = PanelTypeEnum.Opener
            right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementRightOpenerTopOpenerLeft ' Top over fixed next to side hung
            right.PanelType = PanelTypeEnum.Opener
            right.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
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
          topRight.PanelType = PanelTypeEnum.Opener
          topRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
        End If
        Select Case windowData.ParametricElevationStyle.Value
          Case ParametricWindowElevationStyleEnum.CasementTopAndBottomRightOpenerTopHung ' Two right hand top hung openers and fixed light
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementRightOpenerTopOpener ' Fixed next to top over side hung opener
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementLeftOpenerTopHungTopRightOpenerTopHung ' Right top hung over fixed with full height top hung left hand
            left.PanelType = PanelTypeEnum.Opener
            left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementLeftOpenerTopOpenerRight ' Side hung next to top over fixed
            left.PanelType = PanelTypeEnum.Opener
            left.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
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
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          Case ParametricWindowElevationStyleEnum.CasementBottomRightOpenerRightHung
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementBottomOpenersTopHung
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementBottomOpenersLeftAndRightHung
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftOpenersTopAndLeftHung
            top.PanelType = PanelTypeEnum.Opener
            top.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
          Case ParametricWindowElevationStyleEnum.CasementTopAndBottomRightOpenersTopAndRightHung
            top.PanelType = PanelTypeEnum.Opener
            top.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
          Case ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftRightOpenersTopHung
            top.PanelType = PanelTypeEnum.Opener
            top.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
          Case ParametricWindowElevationStyleEnum.CasementTopAndBottomLeftRightOpeners ' Without the top hung qualifier the bottom openers are side hung
            top.PanelType = PanelTypeEnum.Opener
            top.OpenerHingeOrientation = OpenerHingeOrientationEnum.Up
            bottomLeft.PanelType = PanelTypeEnum.Opener
            bottomLeft.OpenerHingeOrientation = OpenerHingeOrientationEnum.Left
            bottomRight.PanelType = PanelTypeEnum.Opener
            bottomRight.OpenerHingeOrientation = OpenerHingeOrientationEnum.Right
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

      #Region "Styles of WindowDefFactory.3.vb"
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
