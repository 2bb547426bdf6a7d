' Summarises a window for quantities: from the window's overall width and height and its list of
' WindowPanel objects, the constructor computes area, perimeter, per-type panel and bar counts,
' hinge-direction opener counts, and the fixed and opening glazed areas. Every result is fixed at
' construction in a read-only property, and the WindowDef argument is not read. Panel sizes are
' treated as fractions of the window and scaled by Area, so Area must be set before the panel
' areas are summed.
Namespace Parametrics
    Public Class WindowInfo

#Region " Constructors "
        Public Sub New(windowDef As WindowDef, windowData As WindowData, panels As List(Of WindowPanel))
            ' Width times height divided by a million; for example 1200 by 1000 gives 1.2.
            _Area = (windowData.Width * windowData.Height) / 1000000
            ' Twice the sum of width and height, divided by a thousand; 1200 by 1000 gives 4.4.
            _Perimeter = ((windowData.Width + windowData.Height) * 2) / 1000

            ' These LINQ queries are deferred, so each Count below re-scans the panel list;
            ' fixedPanels holds every panel that is not a bar, whatever its type.
            Dim fixedPanels = From x In panels Where (x.PanelType <> PanelTypeEnum.HBar AndAlso x.PanelType <> PanelTypeEnum.VBar)
            Dim fixedPanelOnlyOpenings = From x In panels Where (x.PanelType = PanelTypeEnum.Fixed)
            Dim openerOnlyOpenings = From x In panels Where (x.PanelType = PanelTypeEnum.Opener)
            Dim sashOpeningOnly = From x In panels Where (x.PanelType = PanelTypeEnum.Sash)
            Dim dummySashOpenings = From x In panels Where (x.PanelType = PanelTypeEnum.DummySash)
            Dim hBars = From x In panels Where (x.PanelType = PanelTypeEnum.HBar)
            Dim vBars = From x In panels Where (x.PanelType = PanelTypeEnum.VBar)

            ' Sash and dummy sash panels already fall in fixedPanels, so adding their own counts
            ' makes each contribute two: one fixed panel and one sash give 2 + 1 = 3.
            _TotalNumberOfPanels = fixedPanels.Count + sashOpeningOnly.Count + dummySashOpenings.Count
            _TotalNumberOfFixedPanels = fixedPanelOnlyOpenings.Count
            _TotalNumberOfOpeners = openerOnlyOpenings.Count
            _TotalNumberOfSash = sashOpeningOnly.Count
            _TotalNumberOfDummySash = dummySashOpenings.Count
            _TotalHorizontalBars = hBars.Count
            _TotalVerticalBars = vBars.Count
            ' Reads the two bar-count properties just assigned, so it must stay after them.
            _TotalBars = TotalHorizontalBars + TotalVerticalBars

            ' Openers whose hinge orientation is unset match none of the five orientation counts,
            ' so these counts can sum to less than TotalNumberOfOpeners.
            _LeftOpeners = (From x In openerOnlyOpenings
                            Where x.OpenerHingeOrientation.HasValue AndAlso x.OpenerHingeOrientation.Value = OpenerHingeOrientationEnum.Left).Count

            _RightOpeners = (From x In openerOnlyOpenings
                             Where x.OpenerHingeOrientation.HasValue AndAlso x.OpenerHingeOrientation.Value = OpenerHingeOrientationEnum.Right).Count

            _TopOpeners = (From x In openerOnlyOpenings
                           Where x.OpenerHingeOrientation.HasValue AndAlso x.OpenerHingeOrientation.Value = OpenerHingeOrientationEnum.Up).Count

            _BottomOpeners = (From x In openerOnlyOpenings
                              Where x.OpenerHingeOrientation.HasValue AndAlso x.OpenerHingeOrientation.Value = OpenerHingeOrientationEnum.Down).Count

            _TiltAndTurnOpeners = (From x In openerOnlyOpenings
                                   Where x.OpenerHingeOrientation.HasValue AndAlso x.OpenerHingeOrientation.Value = OpenerHingeOrientationEnum.Cross).Count

            ' XSize and YSize act as fractions of the window; a 0.5 by 1.0 panel in a window of
            ' Area 1.2 contributes 0.6. An empty query sums to 0.
            Dim fixedArea = fixedPanelOnlyOpenings.Select(Function(x) x.XSize * x.YSize * Area).Sum
            Dim openArea = openerOnlyOpenings.Select(Function(x) x.XSize * x.YSize * Area).Sum
            Dim countFixedPanels = fixedPanelOnlyOpenings.Count
            Dim countOpeners = openerOnlyOpenings.Count

            ' With dummy fixed panels, the fixed panel area is moved into NonFixedArea and
            ' FixedArea stays at its default of 0; otherwise the two areas are kept apart.
            If windowData.HasDummyFixedPanels Then
                _NonFixedArea = openArea + fixedArea 'included in Fixed area therefore must be removed
                countOpeners += countFixedPanels
                countFixedPanels = 0
            Else
                _FixedArea = fixedArea
                _NonFixedArea = openArea
            End If
        End Sub
#End Region

#Region " Properties "
        Public ReadOnly Property Area As Double
        Public ReadOnly Property BottomOpeners As Integer
        Public ReadOnly Property FixedArea As Double
        Public ReadOnly Property LeftOpeners As Integer
        Public ReadOnly Property NonFixedArea As Double
        Public ReadOnly Property Perimeter As Double
        Public ReadOnly Property RightOpeners As Integer
        Public ReadOnly Property TiltAndTurnOpeners As Integer
        Public ReadOnly Property TopOpeners As Integer
        Public ReadOnly Property TotalBars As Integer
        Public ReadOnly Property TotalHorizontalBars As Integer
        Public ReadOnly Property TotalNumberOfDummySash As Integer
        Public ReadOnly Property TotalNumberOfFixedPanels As Integer
        Public ReadOnly Property TotalNumberOfOpeners As Integer
        Public ReadOnly Property TotalNumberOfPanels As Integer
        Public ReadOnly Property TotalNumberOfSash As Integer
        Public ReadOnly Property TotalVerticalBars As Integer
#End Region

    End Class
End Namespace
