' Builds SVG elevation strings from parametric drawings and from roof lantern dimensions, and
' loads parametrics from disk or embedded resources. GetSvg recalculates the parametric's
' parameters first. It then resolves every point in ascending ID order into a dictionary keyed by
' ID, writes the results back onto the parametric's points, and emits lines, arcs, circles,
' polylines and rectangular arrays through the private Draw helpers. Most Draw helpers take y-up
' coordinates and flip them by subtracting y from a canvas height, so one drawing passes the same
' canvas height to each call. Solid segments are also collected so a room resolver, seeded by
' points flagged for glazing, can find closed regions that are filled with a shared gradient.
Imports System.Text
Imports System.Xml
Imports GARTERO.Shared.CAD.RoomResolver
Imports GARTERO.Shared.CAD.RoomResolver.Model
Imports GARTERO.Shared.Drawing
Imports GARTERO.Shared.IO
Imports GARTERO.Shared.Mathematics
Imports GARTERO.Shared.Parametrics.CAD

Namespace Parametrics

    Public Class ParametericToSvgRenderer
        Private Shared ReadOnly Padding As Double = 0.2

        ''' <summary>
        ''' Utility function to load the parametric from the specified filesystem filename on disk
        ''' </summary>
        ''' <param name="filename">The fully qualified path of the .xml parametric filename </param>
        ''' <returns></returns>
        Public Shared Function GetParametricFromFilename(filename As String) As Parametric
            ' A missing file raises FileNotFoundException rather than returning Nothing, unlike
            ' the embedded-resource loader below, which returns Nothing on failure.
            If System.IO.File.Exists(filename) Then
                'load the xml from disk
                Dim xmlText As String = System.IO.File.ReadAllText(filename)
                ' Parsing is left to Parametric.LoadXml, and any exception it raises reaches the
                ' caller unchanged.
                Dim loadedParametric As Parametric = Parametric.LoadXml(xmlText)
                Return loadedParametric
            Else
                ' The exception is created without a message or file name, so callers that need
                ' the path must log it themselves.
                Throw New System.IO.FileNotFoundException()
            End If
        End Function

        ''' <summary>
        ''' Utility function to load the parametric from the specified resource name
        ''' </summary>
        ''' <param name="resourceName">The embedded resource name, e.g. Shared.Doors.Single2913L.xml </param>
        ''' <returns></returns>
        Public Shared Function GetParametricFromEmbeddedResource(resourceName As String) As Parametric
            ' xmlText is only read after the Try block succeeds, because every failure path inside
            ' the Try returns before reaching it.
            Dim xmlText As String
            Try
                'get the embedded resource from the shared assembly
                Dim executingAssembly = Reflection.Assembly.GetExecutingAssembly
                ' GetManifestResourceStream returns Nothing for an unknown resource name; the
                ' StreamReader constructor then throws, and the Catch below turns that into a
                ' Nothing result.
                Using reader As New System.IO.StreamReader(executingAssembly.GetManifestResourceStream(resourceName))
                    xmlText = reader.ReadToEnd
                End Using
            Catch ex As Exception
                ' Any failure while reading the resource, including an unknown name, is swallowed
                ' and reported to the caller as Nothing.
                Return Nothing
            End Try

            ' An empty resource also yields Nothing. LoadXml sits outside the Try, so malformed
            ' XML still throws to the caller.
            If Not String.IsNullOrEmpty(xmlText) Then
                Dim loadedParametric As Parametric = Parametric.LoadXml(xmlText)
                Return loadedParametric
            End If

            Return Nothing
        End Function

        ''' <summary>
        ''' Builds a backslash-separated relative path from the enum member name, e.g. a style whose
        ''' member name is X gives "\Doors\Parametric\X.xml"; a null style gives Nothing.
        ''' </summary>
        Public Shared Function GetParametricDoorSymbolPath(parametricDoorElevationStyle As ParametricDoorElevationStyleEnum?) As String
            If Not parametricDoorElevationStyle Is Nothing Then
                Return $"\Doors\Parametric\{parametricDoorElevationStyle.ToString}.xml"
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Resource names are built as "&lt;executing assembly name&gt;.&lt;enum member
        ''' name&gt;.xml". They only resolve if the resource is embedded in the assembly running
        ''' this code.
        ''' </summary>
        Public Shared Function GetParametricDoorSymbolEmbeddedResourcePath(parametricDoorElevationStyle As ParametricDoorElevationStyleEnum?) As String
            If Not parametricDoorElevationStyle Is Nothing Then
                Return $"{Reflection.Assembly.GetExecutingAssembly.GetName.Name}.{parametricDoorElevationStyle.ToString}.xml"
            Else
                Return Nothing
            End If
        End Function

        Public Shared Function GetParametricRoofLanternEmbeddedResourcePath(roofLanternDef As RoofLanternDef) As String
            ' SymbolFilename is appended as it stands with no extension added, so it must already
            ' carry the ".xml" suffix if the resource has one.
            Return $"{Reflection.Assembly.GetExecutingAssembly.GetName.Name}.{roofLanternDef.SymbolFilename}"
        End Function

        ''' <summary>
        ''' Renders the specified parametric to SVG
        ''' </summary>
        ''' <param name="parametric">The parametric to render</param>
        ''' <param name="flipDoor">Indicates whether or not the borders of the svg should be flipped to mimic the handing of the referenced cadsym</param>
        ''' <returns></returns>
        Public Shared Function GetSvg(width As Double, height As Double, parametric As Parametric, flipDoor As Boolean, Optional appearance As FrameAppearance = Nothing, Optional hideAdditionalOpenerInformation As Boolean = False) As String
            ' Callers may omit appearance; the default appearance is substituted so that later
            ' direct reads such as appearance.FrameThickness always have an object.
            If appearance Is Nothing Then
                appearance = FrameAppearance.DefaultFrameAppearance
            End If

            If (parametric IsNot Nothing) Then

                ' Parameters must be recalculated before any GetIDValue call below, because the
                ' point translations read those values.
                parametric.RecalcParameters()

                ' Hard-coded fallback styling, replaced by the appearance's values in the block
                ' below.
                Dim strokeColor As String = "#000000"
                Dim strokeThickness As Integer = 3
                Dim openerStrokeColor As String = "#000000"
                Dim fillColor As String = "#00FFFFFF"
                Dim glazingFillColor As String = "#00FFFFFF"
                Dim glazingFillColor2 As String = "#00FFFFFF"
                Dim openerDashArray As String = "16,24"

                If (appearance IsNot Nothing) Then
                    strokeColor = appearance.FrameStrokeColor
                    strokeThickness = appearance.FrameThickness
                    fillColor = appearance.FrameFillColor
                    glazingFillColor = appearance.GlazingFillColor
                    glazingFillColor2 = appearance.GlazingFillColor2
                    openerStrokeColor = appearance.OpenerStrokeColor
                    openerDashArray = appearance.OpenerDashArray
                End If

                ' Holds the resolved position of each point by its ID. PointR is a structure, so
                ' values read from this dictionary are copies and editing them never alters stored
                ' entries.
                Dim ptResults As New Dictionary(Of Integer, GARTERO.Shared.Parametrics.CAD.PointR)

                ' Pre-pass that rejects duplicate point IDs: the first repeated ID makes the whole
                ' render return Nothing instead of throwing on Add later.
                For Each pt As ParametricPoint In parametric.Points.OrderBy(Function(x) x.ID)
                    If ptResults.ContainsKey(pt.ID) Then Return Nothing
                    ptResults.Add(pt.ID, Nothing)
                Next

                ' The dictionary was only used for the duplicate check and is emptied before the
                ' real resolution pass.
                ptResults.Clear()

                ' Points are resolved in ascending ID order, so each point may only refer to
                ' points with lower IDs; a reference to an unresolved ID throws
                ' KeyNotFoundException from Item.
                For Each pt As ParametricPoint In parametric.Points.OrderBy(Function(x) x.ID)
                    Select Case pt.PointType

                        ' A plain point is stored as the PointR default value, with zero
                        ' coordinates, and serves as an anchor for translations.
                        Case PointTypeEnum.Point
                            ptResults.Add(pt.ID, Nothing)

                        Case PointTypeEnum.Translation
                            ' X and Y translation

                            'Var1 - Base point
                            'Var2 - FX
                            'Var3 - FY

                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var1)
                            ' pt1 is a copy of the base point, so the base stays unchanged. E.g.
                            ' base (100,50) with FX=20 and FY=-10 gives (120,40).
                            pt1.X += parametric.GetIDValue(pt.Var2)
                            pt1.Y += parametric.GetIDValue(pt.Var3)
                            ptResults.Add(pt.ID, pt1)

                        Case PointTypeEnum.PolarTranslation
                            ' Polar translatiob

                            'Var1 - Base point
                            'Var2 - Distance
                            'Var3 - Angle (degs)

                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var1)
                            Dim dist As Double = parametric.GetIDValue(pt.Var2)
                            Dim ang As Double = parametric.GetIDValue(pt.Var3)
                            ' The angle value is in degrees and is converted to radians before the
                            ' polar offset. E.g. base (0,0), distance 10, angle 90 gives a point
                            ' 10 units along +Y.
                            pt1 = CDLPolar(pt1, DegsToRad * ang, dist)
                            ptResults.Add(pt.ID, pt1)

                        Case PointTypeEnum.CombinationXofPoint1AndYofPoint2
                            ' Combination
                            'Var1 - X base point
                            'Var2 - Y base point
                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var1)   ' take X from this
                            Dim pt2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var2)   ' take Y from this
                            ' Takes X from one resolved point and Y from another; Z is not carried
                            ' over, so the new point's Z is the structure default.
                            ptResults.Add(pt.ID, New GARTERO.Shared.Parametrics.CAD.PointR(pt1.X, pt2.Y))

                        Case PointTypeEnum.Midpoint
                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var1)
                            Dim pt2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var2)
                            ' Var3 is a fraction along pt1→pt2, not always a half. E.g. pt1
                            ' (0,0,0), pt2 (100,40,0) and fract 0.25 give (25,10,0); values
                            ' outside 0..1 extrapolate past the end points.
                            Dim fract As Double = parametric.GetIDValue(pt.Var3)
                            Dim x As Double = pt2.X - pt1.X
                            Dim y As Double = pt2.Y - pt1.Y
                            Dim z As Double = pt2.Z - pt1.Z
                            Dim pt3 As New GARTERO.Shared.Parametrics.CAD.PointR(pt1.X + (x * fract),
                                                               pt1.Y + (y * fract),
                                                               pt1.Z + (z * fract))
                            ptResults.Add(pt.ID, pt3)

                        Case PointTypeEnum.Type5

                            'Var1 - Base point
                            'Var2 - End point (of line in direction we want to extend to)
                            'Var3 - Extend distance

                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var1)
                            Dim pt2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var2)
                            Dim dist As Double = parametric.GetIDValue(pt.Var3)

                            ' fLen is the 3D distance between the two points; dividing the extend
                            ' distance by it gives the scale along the same direction. E.g. pt1
                            ' (0,0), pt2 (3,4) and dist 10 give fLen 5, fFract 2 and result (6,8).
                            Dim fLen As Double = Math.Sqrt((Math.Pow(pt2.X - pt1.X, 2) + (Math.Pow(pt2.Y - pt1.Y, 2)) + (Math.Pow(pt2.Z - pt1.Z, 2))))
                            Dim fFract As Double
                            ' When both points coincide, the fraction is forced to 1 to avoid
                            ' dividing by zero, and the result is then the coinciding point
                            ' itself.
                            If fLen > 0 Then
                                fFract = dist / fLen
                            Else
                                fFract = 1
                            End If
                            'determine end point. end point = start + ((x2-x1) * fFract)
                            Dim pt3 As New GARTERO.Shared.Parametrics.CAD.PointR(pt1.X + ((pt2.X - pt1.X) * fFract),
                                                               pt1.Y + ((pt2.Y - pt1.Y) * fFract),
                                                               pt1.Z + ((pt2.Z - pt1.Z) * fFract))
                            ptResults.Add(pt.ID, pt3)


                        Case PointTypeEnum.Intersection

                            'Var1 - Type
                            'Var2 - L1 P1
                            'Var3 - L1 P2
                            'Var4 - ???
                            'Var5 - ???
                            'Var6 - L2 P1
                            'Var7 - L2 P2

                            Dim p1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var2)
                            Dim p2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var3)
                            Dim p3 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var6)
                            Dim p4 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var7)

                            Dim ptIP As New GARTERO.Shared.Parametrics.CAD.PointR
                            ' Vars 4 and 5 are not read. When the two lines do not intersect, the
                            ' first line's start point is stored so that later points can still
                            ' refer to this ID.
                            If CDLIntLineLine(p1, p2, p3, p4, ptIP) Then
                                ptResults.Add(pt.ID, ptIP)
                            Else
                                ptResults.Add(pt.ID, p1)
                            End If

                        Case PointTypeEnum.Type8

                            'Var1 - Require point
                            'Var3 - L1 P1
                            'Var4 - L1 P2

                            Dim ptOut As New GARTERO.Shared.Parametrics.CAD.PointR
                            ' Stores the foot of the perpendicular dropped from the Var1 point
                            ' onto the line through the Var3 and Var4 points.
                            CDLPerp(ptResults.Item(CInt(pt.Var3)), ptResults.Item(CInt(pt.Var4)), ptResults.Item(CInt(pt.Var1)), ptOut)
                            ptResults.Add(pt.ID, ptOut)

                        Case PointTypeEnum.Type10

                            'Var1 - Require point
                            'Var3 - L1 P1
                            'Var4 - L1 P2

                            Dim ptRequire As New GARTERO.Shared.Parametrics.CAD.PointR
                            ' Mirrors the given point across a line. The foot of the perpendicular
                            ' is found first, then the point is pushed on past the foot by the
                            ' same distance in the same direction.
                            Dim ptGiven As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var1))
                            Dim lineP1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var3))
                            Dim lineP2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var4))

                            'determine perp intersection point
                            CDLPerp(lineP1, lineP2, ptGiven, ptRequire)

                            'project to point based on orig point to intersection angle and distance
                            ptRequire = CDLPolar(ptRequire, CDLAngle(ptGiven, ptRequire), CDLDist(ptGiven, ptRequire))
                            ' E.g. line along y=0 and given point (2,3): the foot is (2,0), and
                            ' projecting 3 more units away from the given point gives (2,-3).
                            ptResults.Add(pt.ID, ptRequire)

                        Case PointTypeEnum.PositiveTranslationHalf

                            'Var1 - Base point
                            'Var2 - FX
                            'Var3 - FY

                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var1)
                            ' Adds half of each translation value. E.g. base (100,0) with FX=60
                            ' and FY=0 gives (130,0); the matching negative case below gives
                            ' (70,0).
                            pt1.X += (parametric.GetIDValue(pt.Var2) / 2)
                            pt1.Y += (parametric.GetIDValue(pt.Var3) / 2)
                            ptResults.Add(pt.ID, pt1)

                        Case PointTypeEnum.NegativeTranslationHalf

                            'Var1 - Base point
                            'Var2 - FX
                            'Var3 - FY

                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(pt.Var1)
                            ' Subtracts half of each translation value, mirroring the
                            ' positive-half case around the same base point.
                            pt1.X -= (parametric.GetIDValue(pt.Var2) / 2)
                            pt1.Y -= (parametric.GetIDValue(pt.Var3) / 2)
                            ptResults.Add(pt.ID, pt1)

                        Case PointTypeEnum.Type14

                            'Var1 - Base point
                            'Var2 - Distance
                            'Var3 - Angle (degrees)
                            'Var4 - Direction point

                            Dim dist As Double = parametric.GetIDValue(pt.Var2)
                            Dim ang As Double = parametric.GetIDValue(pt.Var3)
                            Dim ptBase As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var1))
                            Dim ptDir As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var4))

                            ' The angle is relative to the direction from the base point to the
                            ' direction point, not to the X axis. E.g. direction due +Y, angle 90
                            ' and distance 50 place the point 50 units along the direction 90°
                            ' anticlockwise from +Y.
                            Dim ptRes As GARTERO.Shared.Parametrics.CAD.PointR = CDLPolar(ptBase, DegsToRad * ang + CDLAngle(ptBase, ptDir), dist)
                            ' The polar helper's Z is replaced by the base's Z, so this
                            ' construction stays in the base point's plane.
                            ptRes.Z = ptBase.Z
                            ptResults.Add(pt.ID, ptRes)

                        Case PointTypeEnum.Type15

                            'Var1 - FX
                            'Var2 - FY
                            'Var3 - Angle
                            'Var4 - New point

                            Dim p0 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var1))
                            Dim p1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var2))
                            Dim p2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var3))

                            ' pt1 is the midpoint of p0-p1. A second point 100 units away along
                            ' the perpendicular (angle plus π/2) defines its perpendicular
                            ' bisector; the same is then done for p0-p2.
                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = p0
                            pt1.X = p0.X + ((p1.X - p0.X) * 0.5)
                            pt1.Y = p0.Y + ((p1.Y - p0.Y) * 0.5)
                            Dim p1e As GARTERO.Shared.Parametrics.CAD.PointR = CDLPolar(pt1, CDLAngle(p0, p1) + (Math.PI / 2), 100)

                            Dim pt2 As GARTERO.Shared.Parametrics.CAD.PointR = p0
                            pt2.X = p0.X + ((p2.X - p0.X) * 0.5)
                            pt2.Y = p0.Y + ((p2.Y - p0.Y) * 0.5)
                            Dim p2e As GARTERO.Shared.Parametrics.CAD.PointR = CDLPolar(pt2, CDLAngle(p0, p2) + (Math.PI / 2), 100)

                            Dim ptInt As GARTERO.Shared.Parametrics.CAD.PointR
                            ' The two perpendicular bisectors meet at the centre of the circle
                            ' through p0, p1 and p2. When they do not meet, e.g. for collinear
                            ' points, p0 is stored instead.
                            If CDLIntLineLine(pt1, p1e, pt2, p2e, ptInt) Then
                                ptResults.Add(pt.ID, ptInt)
                            Else
                                ptResults.Add(pt.ID, p0)
                            End If

                        Case PointTypeEnum.Type16

                            'Var1 - Base point
                            'Var2 - Angle offset
                            'Var3 - Base point for rotation
                            'Var4 - ???

                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var1))
                            ' The angle value is truncated to a Short and acts as a multiplier on
                            ' the tangent angle, so its sign selects which side of the
                            ' centre-to-point line the result falls.
                            Dim ang As Short = CShort(parametric.GetIDValue(pt.Var2))
                            Dim c As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var3))
                            Dim p4 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var4))

                            Dim b As Double = CDLDist(c, p4)
                            Dim r As Double = CDLDist(c, pt1)

                            ' Finds the tangent point on a circle of radius b about c as seen from
                            ' pt1: the angle acos(b/r) is measured from the c→pt1 direction. If b
                            ' equals r, acos(1)=0 and the result is pt1; b larger than r makes
                            ' Math.Acos return NaN.
                            Dim pt2 As GARTERO.Shared.Parametrics.CAD.PointR = CDLPolar(c, CDLAngle(c, pt1) + CDec(ang) * Math.Acos(b / r), b)

                            ptResults.Add(pt.ID, pt2)

                        Case PointTypeEnum.Type21

                            'Var1 - Base point
                            'Var2 - X translation
                            'Var3 - Y translation
                            'Var4 - Z translation

                            Dim xi As Double = parametric.GetIDValue(pt.Var2)
                            Dim yi As Double = parametric.GetIDValue(pt.Var3)
                            Dim zi As Double = parametric.GetIDValue(pt.Var4)
                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var1))
                            ' Unlike the two-value translation, this case also offsets Z, by the
                            ' Var4 value.
                            pt1.X += xi
                            pt1.Y += yi
                            pt1.Z += zi
                            ptResults.Add(pt.ID, pt1)


                        Case PointTypeEnum.Type22

                            Dim dist As Double = parametric.GetIDValue(pt.Var2)       'distance
                            Dim angXY As Double = parametric.GetIDValue(pt.Var3)      'angle in xy plane from ucs x axis
                            Dim angZ As Double = parametric.GetIDValue(pt.Var4)       'angle from xy plane
                            Dim p0 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var1))
                            ' Spherical offset: the planar distance is dist·cos(angZ). E.g. dist
                            ' 100, angXY 0, angZ 30 give 86.6 along X and Z = 50.
                            Dim p1 As GARTERO.Shared.Parametrics.CAD.PointR = CDLPolar(p0, DegsToRad * angXY, dist * Math.Cos(DegsToRad * angZ))
                            ' Z is set from the elevation angle alone and ignores the base point's
                            ' Z.
                            p1.Z = dist * Math.Sin(DegsToRad * angZ)
                            ptResults.Add(pt.ID, p1)

                        Case PointTypeEnum.Type23

                            'Var1 - X
                            'Var2 - Y
                            'Var3 - Z
                            'Var4 - New point

                            Dim p1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var1))      ' take X from this
                            Dim p2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var2))      ' take Y from this
                            Dim p3 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var3))      ' take Z from this

                            ' create new pt equal to p1 but about new Z value
                            Dim ptRequire As GARTERO.Shared.Parametrics.CAD.PointR = p1
                            ' Assembles one point from three sources: X from the first, Y from the
                            ' second and Z from the third.
                            ptRequire.X = p1.X
                            ptRequire.Y = p2.Y
                            ptRequire.Z = p3.Z

                            ptResults.Add(pt.ID, ptRequire)

                        Case PointTypeEnum.Type61

                            'Var1 - Line or arc
                            'Var2 - Request point
                            'Var3 - Give point 1
                            'Var4 - Give point 2
                            'Var5 - L1P1
                            'Var6 - L1P2
                            'Var7 - L2P1
                            'Var8 - L2P2

                            Dim ival As Double = parametric.GetIDValue(pt.Var1)
                            Dim ptRequire As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var2))
                            Dim ptGive1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var3))
                            Dim LineP1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var6))
                            Dim LineP2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var7))

                            Dim ptIP As New GARTERO.Shared.Parametrics.CAD.PointR
                            Dim ptIP2 As New GARTERO.Shared.Parametrics.CAD.PointR

                            ' With a selector value of 0, the line from the request point to give
                            ' point 1 is intersected with a circle centred on the Var6 point, with
                            ' radius equal to its distance to the Var7 point. Any other value
                            ' intersects the Var6–Var7 line with a circle centred on the request
                            ' point, with radius equal to the distance to give point 1.
                            If (ival = 0) Then
                                If (CDLIntLineArc(ptRequire, ptGive1, LineP1, CDLDist(LineP1, LineP2), ptIP, ptIP2)) Then
                                    ' This case keeps the first of the two intersection results;
                                    ' the following case is identical except that it keeps the
                                    ' second.
                                    ptResults.Add(pt.ID, ptIP)
                                Else
                                    ' When no intersection exists, the request point itself is
                                    ' stored so that dependent points still resolve.
                                    ptResults.Add(pt.ID, ptRequire)
                                End If
                            Else
                                If (CDLIntLineArc(LineP1, LineP2, ptRequire, CDLDist(ptRequire, ptGive1), ptIP, ptIP2)) Then
                                    ptResults.Add(pt.ID, ptIP)
                                Else
                                    ptResults.Add(pt.ID, ptRequire)
                                End If
                            End If

                        Case PointTypeEnum.Type62

                            'Var1 - Line or arc
                            'Var2 - Request point
                            'Var3 - Give point 1
                            'Var4 - Give point 2
                            'Var5 - L1P1
                            'Var6 - L1P2
                            'Var7 - L2P1
                            'Var8 - L2P2

                            Dim ival As Double = parametric.GetIDValue(pt.Var1)
                            Dim ptRequire As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var2))
                            Dim ptGive1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var3))
                            Dim LineP1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var6))
                            Dim LineP2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(pt.Var7))

                            Dim ptIP As New GARTERO.Shared.Parametrics.CAD.PointR
                            Dim ptIP2 As New GARTERO.Shared.Parametrics.CAD.PointR

                            If (ival = 0) Then
                                If (CDLIntLineArc(ptRequire, ptGive1, LineP1, CDLDist(LineP1, LineP2), ptIP, ptIP2)) Then
                                    ' Keeps the second intersection result, which picks the other
                                    ' crossing of the same line and circle pair used in the
                                    ' previous case.
                                    ptResults.Add(pt.ID, ptIP2)
                                Else
                                    ptResults.Add(pt.ID, ptRequire)
                                End If
                            Else
                                If (CDLIntLineArc(LineP1, LineP2, ptRequire, CDLDist(ptRequire, ptGive1), ptIP, ptIP2)) Then
                                    ptResults.Add(pt.ID, ptIP2)
                                Else
                                    ptResults.Add(pt.ID, ptRequire)
                                End If
                            End If

                        Case Else

                            ' Any point type without a branch above aborts the render with an
                            ' exception instead of returning partial SVG.
                            Throw New NotImplementedException($"PointTypeEnum {pt.PointType} unknown")

                    End Select
                Next

                ' Stays Nothing until a point is flagged glazing-only. The glazing fill step later
                ' checks for Nothing or empty and is then skipped entirely.
                Dim listOfPointsFacingGlazing As List(Of Point2D) = Nothing

                For Each ptPair In ptResults
                    ' Writes the resolved coordinates back onto the parametric's own point
                    ' objects, so the caller's parametric is modified by rendering. Single is
                    ' satisfied because duplicate IDs were already rejected.
                    Dim point As ParametricPoint = parametric.Points.Where(Function(x) x.ID = ptPair.Key).Single
                    point.X = ptPair.Value.X
                    point.Y = ptPair.Value.Y
                    point.Z = ptPair.Value.Z
                    If point.IsForGlazingOnly Then
                        If listOfPointsFacingGlazing Is Nothing Then listOfPointsFacingGlazing = New List(Of Point2D)
                        ' Seed points are kept in parametric coordinates here and are shifted into
                        ' canvas coordinates only when handed to the resolver.
                        listOfPointsFacingGlazing.Add(New Point2D(point.X, point.Y))
                    End If
                Next

                ' Reads the points of every line and arc entity, so an entity that refers to an
                ' unresolved point ID throws KeyNotFoundException before any SVG element is built.
                For Each ent As EntityBase In parametric.Entities
                    Select Case ent.EntityType
                        Case EntityTypeEnum.Line
                            Dim e As Entity = CType(ent, Entity)
                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(e.Var1))
                            Dim pt2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(e.Var2))
                        Case EntityTypeEnum.Arc
                            Dim arc As Entity = CType(ent, Entity)
                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(arc.Var1))
                            Dim pt2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(arc.Var2))
                            Dim pt3 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(arc.Var3))
                            Dim r As Double = Math.Sqrt(Math.Abs((Math.Pow(pt1.X - pt3.X, 2))) + Math.Abs(Math.Pow((pt1.Y - pt3.Y), 2)))
                            Dim corner As GARTERO.Shared.Parametrics.CAD.PointR = pt3
                            corner.X += r
                            corner.Y += r
                            corner = pt3
                            corner.X -= r
                            corner.Y += r
                            corner = pt3
                            corner.X -= r
                            corner.Y -= r
                    End Select
                Next

                Dim parentElementWidth As Double = width
                Dim parentElementHeight As Double = height

                ' instantiate a new xml document
                Dim doc As New XmlDocument
                Dim strokeThicknessAsDouble As Double = appearance.FrameThickness
                Dim parentElement As XmlElement = doc.CreateElement("svg", "http://www.w3.org/2000/svg")
                ' The viewBox is grown by the frame thickness on every side so that the border
                ' stroke is not clipped. E.g. width 1000, height 2000 and thickness 3 give "-3 -3
                ' 1006 2006".
                parentElement.SetAttribute("viewBox", $"-{strokeThicknessAsDouble} -{strokeThicknessAsDouble} {parentElementWidth + (strokeThicknessAsDouble * 2)} {parentElementHeight + (strokeThicknessAsDouble * 2)}")
                ' Scales uniformly to fit the viewport and anchors the drawing at the top-left.
                parentElement.SetAttribute("preserveAspectRatio", "xMinYMin meet")

                Dim linearGradientID As String = "glazingGradient"
                ' The gradient is referenced by this ID through url(#glazingGradient) when glazing
                ' regions are filled, so both uses must share the same string.
                Dim glazingGradientElement As XmlElement = SvgRenderer.GenerateSvgGlazingGradient(parentElement, glazingFillColor, glazingFillColor2, linearGradientID)
                parentElement.AppendChild(glazingGradientElement)

                'Add the main group and flip if necessary
                Dim mainGrp As XmlElement = doc.CreateElement("g", parentElement.NamespaceURI)
                parentElement.AppendChild(mainGrp)
                mainGrp.SetAttribute("class", "mainGroup")

                If flipDoor Then
                    ' Transforms apply right to left: translating by -width and then scaling X by
                    ' -1 maps x to width - x. E.g. with width 1000, x=200 ends up at 800,
                    ' mirroring the drawing inside its own box.
                    mainGrp.SetAttribute("transform", $"scale(-1, 1) translate(-{width}, 0)")
                End If

                'Add the border elements
                Dim borderGroupElement As XmlElement = doc.CreateElement("g", parentElement.NamespaceURI)
                mainGrp.AppendChild(borderGroupElement)
                borderGroupElement.SetAttribute("class", "border")
                ' The frame rectangle fills the whole canvas, and its stroke extends beyond the
                ' canvas by half the thickness, which the viewBox margin absorbs.
                DrawRect(borderGroupElement, 0.0, 0.0, parentElementWidth, parentElementHeight, appearance.FrameThickness, appearance.FrameStrokeColor, appearance.FrameFillColor)

                ' Groups are appended in the order border, entities, glazing, so later groups
                ' paint over earlier ones; glazing fills are therefore drawn above the entity
                ' lines.
                Dim entitiesGroupElement As XmlElement = doc.CreateElement("g", parentElement.NamespaceURI)
                mainGrp.AppendChild(entitiesGroupElement)
                entitiesGroupElement.SetAttribute("class", "elementEntitiesGroup")

                'Now add the glazing element
                Dim glazingGroupElement As XmlElement = doc.CreateElement("g", parentElement.NamespaceURI)
                mainGrp.AppendChild(glazingGroupElement)
                glazingGroupElement.SetAttribute("class", "glazing")

                ' Now draw the doors primitives

                Dim listOfLinesForGlazing As List(Of Line) = New List(Of Line)

                For Each ent As EntityBase In parametric.Entities
                    Dim strokeColorOverride As String = strokeColor
                    ' The layer name is compared case-insensitively, so "Opener" and "OPENER" are
                    ' both treated as opener entities.
                    Dim isOpenerEntity As Boolean = ent.Layer.ToLower = "opener"

                    If isOpenerEntity Then
                        strokeColorOverride = openerStrokeColor
                    End If

                    Select Case ent.EntityType

                        Case EntityTypeEnum.Line
                            Dim e As Entity = DirectCast(ent, Entity)
                            ' line
                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(e.Var1))
                            Dim pt2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(e.Var2))

                            ' Parametric X is shifted by half the canvas width, so geometry
                            ' defined around x = 0 lands in the 0..width range; y is flipped later
                            ' by the Draw helper.
                            Dim p1 As Point2D = New Point2D(pt1.X, pt1.Y).ToTranslateX(parentElementWidth / 2)
                            Dim p2 As Point2D = New Point2D(pt2.X, pt2.Y).ToTranslateX(parentElementWidth / 2)

                            ' Opener lines are drawn dashed and kept out of the glazing line set,
                            ' so they never split or bound a glazed region.
                            If isOpenerEntity Then
                                DrawDashedLine(entitiesGroupElement, p1, p2, strokeThickness, strokeColorOverride, 1, openerDashArray, parentElementHeight)
                            Else
                                DrawLine(entitiesGroupElement, p1, p2, strokeThickness, strokeColorOverride, 1, parentElementHeight)
                                ' The list is always created above, so every solid line becomes a
                                ' boundary candidate for the glazing resolver.
                                If listOfLinesForGlazing IsNot Nothing Then
                                    listOfLinesForGlazing.Add(New Line(p1, p2))
                                End If
                            End If

                        Case EntityTypeEnum.Arc
                            ' arc
                            Dim arc As Entity = CType(ent, Entity)
                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(arc.Var1))
                            Dim pt2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(arc.Var2))
                            Dim pt3 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(arc.Var3))

                            Dim startVec As Drawing.Vec2 = New Drawing.Vec2(pt1.X - pt3.X, pt1.Y - pt3.Y)
                            Dim endVec As Drawing.Vec2 = New Drawing.Vec2(pt2.X - pt3.X, pt2.Y - pt3.Y)

                            ' Var1 and Var2 are the arc's start and end points and Var3 its
                            ' centre; the angle between the two radius vectors decides between an
                            ' arc and a full circle.
                            Dim angle As Double = Drawing.Vec2.GetAngleInDegrees(startVec, endVec)

                            ' Rounding to four decimals absorbs floating-point noise, so start and
                            ' end vectors that coincide count as a full circle.
                            If Math.Round(angle, 4) = 0 Or Math.Round(angle, 4) = 360 Then
                                angle = 0
                            End If

                            Dim p3 As Point2D = New Point2D(pt3.X, pt3.Y).ToTranslateX(parentElementWidth / 2)
                            Dim p1 As Point2D = New Point2D(pt1.X, pt1.Y).ToTranslateX(parentElementWidth / 2)
                            Dim p2 As Point2D = New Point2D(pt2.X, pt2.Y).ToTranslateX(parentElementWidth / 2)

                            If angle = 0 OrElse angle = 360 Then
                                ' circle
                                DrawCircle(entitiesGroupElement, p3, p1, strokeThickness, strokeColorOverride, 1, parentElementHeight, 30, listOfLinesForGlazing)
                            Else
                                DrawArc(entitiesGroupElement, p3, p1, p2, strokeThickness, strokeColorOverride, 1, parentElementHeight, 10, listOfLinesForGlazing)
                            End If

                        Case EntityTypeEnum.LWPolyline

                            Dim pline As EntityLWPolyline = CType(ent, EntityLWPolyline)
                            'lwpolyline
                            Dim pt_prev As GARTERO.Shared.Parametrics.CAD.PointR? = Nothing
                            ' Each vertex is joined to the previous one with a straight line,
                            ' starting from the second vertex. The polyline is not closed back to
                            ' its first vertex.
                            For Each v As Vertex In pline.Vertices
                                Dim pt_curr As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(v.Point))
                                If pt_prev IsNot Nothing Then
                                    Dim p1 As Point2D = New Point2D(pt_prev.Value.X, pt_prev.Value.Y).ToTranslateX(parentElementWidth / 2)
                                    Dim p2 As Point2D = New Point2D(pt_curr.X, pt_curr.Y).ToTranslateX(parentElementWidth / 2)
                                    DrawLine(entitiesGroupElement, p1, p2, strokeThickness, strokeColorOverride, 1, parentElementHeight)
                                    If listOfLinesForGlazing IsNot Nothing Then
                                        listOfLinesForGlazing.Add(New Line(p1, p2))
                                    End If
                                End If
                                pt_prev = pt_curr
                            Next

                        Case EntityTypeEnum.RectArray

                            ' To visualise members (ent.var5, var6) around a pattern

                            Dim ra As EntityRectArray = CType(ent, EntityRectArray)

                            ' get ids of underlying entities
                            Dim ids_RA As List(Of Integer) = ra.GetEntityIDs
                            ' Counts are read through GetVal and assigned to Integer, so
                            ' fractional values are rounded by the implicit conversion.
                            Dim num_x As Integer = parametric.GetVal(ra.NumX)
                            Dim num_y As Integer = parametric.GetVal(ra.NumY)
                            Dim sp_x As Double = parametric.GetVal(ra.SpacingX)
                            Dim sp_y As Double = parametric.GetVal(ra.SpacingY)
                            ' do loop for non lowest left member
                            For i = 1 To num_x
                                For j = 1 To num_y
                                    ' Copy (1,1) is the original position of the array's member
                                    ' entities and is skipped; the other num_x·num_y − 1 copies
                                    ' are drawn here.
                                    If i = 1 AndAlso j = 1 Then
                                        Continue For
                                    Else
                                        ' draw underlying entities
                                        For Each id_RA_entity In ids_RA

                                            ' get underlying entity
                                            Dim ra_ent As Entity
                                            ' Only line-type Entity members are matched, and
                                            ' Single throws if an ID matches no Entity or more
                                            ' than one.
                                            ra_ent = (From ee As EntityBase In parametric.Entities Where ee.ID = id_RA_entity).OfType(Of Entity).Single()
                                            ' line
                                            Dim pt1 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(ra_ent.Var1))
                                            Dim pt2 As GARTERO.Shared.Parametrics.CAD.PointR = ptResults.Item(CInt(ra_ent.Var2))

                                            ' Offsets grow with the grid index. E.g. num_x 2,
                                            ' num_y 3 and spacings 500 by 400 draw five copies,
                                            ' the farthest shifted by (500, 800).
                                            Dim x_shift As Double = (i - 1) * sp_x
                                            Dim y_shift As Double = (j - 1) * sp_y

                                            Dim p1 As Point2D = New Point2D(pt1.X + x_shift, pt1.Y + y_shift).ToTranslateX(parentElementWidth / 2)
                                            Dim p2 As Point2D = New Point2D(pt2.X + x_shift, pt2.Y + y_shift).ToTranslateX(parentElementWidth / 2)
                                            DrawLine(entitiesGroupElement, p1, p2, strokeThickness, strokeColorOverride, 1, parentElementHeight)
                                            If listOfLinesForGlazing IsNot Nothing Then
                                                listOfLinesForGlazing.Add(New Line(p1, p2))
                                            End If
                                        Next
                                    End If
                                Next
                            Next

                        Case EntityTypeEnum.RectPattern1
                            ' Patterns and line arrays produce no SVG output here.
                            Continue For

                        Case EntityTypeEnum.RectPattern2
                            Continue For

                        Case EntityTypeEnum.LineArray
                            Continue For

                    End Select
                Next

                ' The resolver only runs when there are both boundary lines and at least one seed
                ' point; otherwise the glazing group stays empty.
                If listOfLinesForGlazing IsNot Nothing AndAlso listOfLinesForGlazing.Count > 0 Then
                    If listOfPointsFacingGlazing IsNot Nothing AndAlso listOfPointsFacingGlazing.Count > 0 Then

                        Dim glazingResolver As New Resolver

                        ' Rooms are resolved downward with no minimum area and no required
                        ' external references, so any closed region around a seed qualifies.
                        glazingResolver.ResolveDirection = Resolver.ResolveDirectionEnum.Down
                        glazingResolver.MinimumRoomArea = 0.0

                        glazingResolver.Tolerance1 = 0.01
                        glazingResolver.Tolerance2 = 0.015
                        glazingResolver.LineGapTolerance = 0.0015
                        glazingResolver.ExternalFootprintTolerance = 0.1
                        glazingResolver.RoomCompletionTolerance = 0.01
                        glazingResolver.MinimumDistinctExternalReferencesRequired = 0

                        ' These assignments replace the ones above, so the values in effect are
                        ' those set here, e.g. a line gap tolerance of 0.015 and a room completion
                        ' tolerance of 0.1.
                        glazingResolver.Tolerance1 = 0.01
                        glazingResolver.Tolerance2 = 0.015
                        glazingResolver.LineGapTolerance = 0.015
                        glazingResolver.ExternalFootprintTolerance = 0.1
                        glazingResolver.RoomCompletionTolerance = 0.1

                        Dim ls As New LineSet("")

                        For Each l As Line In listOfLinesForGlazing
                            ' Each line is keyed by the index of its first equal entry in the
                            ' list, and is registered with its left side as external and both
                            ' sides valid.
                            ls.Add(listOfLinesForGlazing.IndexOf(l), l, Drawing.ExternalSideEnum.Left, Model.ValidSidesEnum.Both)
                        Next

                        glazingResolver.SetLineSet(ls, True)
                        Dim listOfTranslatedPointsFacingGlazing As List(Of Point2D) = New List(Of Point2D)

                        For Each pt2d As Point2D In listOfPointsFacingGlazing
                            ' Seeds get the same half-width shift as the drawn geometry plus
                            ' another 0.1, which moves each seed slightly right of its flagged
                            ' position.
                            listOfTranslatedPointsFacingGlazing.Add(pt2d.ToTranslateX((parentElementWidth / 2) + 0.1))
                        Next

                        Dim resolverError As Resolver.ResolveStateEnum = glazingResolver.Start(listOfTranslatedPointsFacingGlazing)

                        ' Rooms are drawn only when the resolver ends in the Stopped state; any
                        ' other state leaves the glazing group empty without raising an error.
                        If resolverError = Resolver.ResolveStateEnum.Stopped Then
                            For Each resolvedRoom As Model.Room In glazingResolver.Rooms
                                ' Room points are already in canvas coordinates because the
                                ' boundary lines were shifted before being added, so only the y
                                ' flip by the canvas height remains.
                                DrawPoly(glazingGroupElement, resolvedRoom.GetPoints, strokeThickness, strokeColor, $"url(#{linearGradientID})", parentElementHeight, False)
                            Next
                        End If
                    End If
                End If

                ' Returns only the svg element's markup, without an XML declaration.
                GetSvg = parentElement.OuterXml

            Else
                ' A null parametric yields Nothing, not an empty SVG.
                GetSvg = Nothing
            End If
        End Function

        ''' <summary>
        ''' Draws a roof lantern elevation from its width, length and frame thickness; isRotated
        ''' selects the view across the length instead of the width.
        ''' </summary>
        Public Shared Function GetRoofLanternElevation(roofLanternDef As RoofLanternDef, isRotated As Boolean, showDimensionArrow As Boolean, Optional appearance As FrameAppearance = Nothing) As String

            If appearance Is Nothing Then
                appearance = FrameAppearance.DefaultFrameAppearance
            End If

            ' Fixed sizes in drawing units. The glazing pitch is 20°, and the supports and ridge
            ' end insets are constants independent of the lantern size.
            Dim parapetHeight As Double = 20
            Dim extentX As Double = roofLanternDef.Width.Value
            Dim extentY As Double = roofLanternDef.Length.Value
            Dim frameThickness As Double = roofLanternDef.FrameThickness.Value
            Dim crystalFillAngle As Double = 20 * DegsToRad
            Dim ridgeHalfThickness As Double = frameThickness / 2
            Dim extentYHalf As Double = extentY / 2
            Dim extentXHalf As Double = extentX / 2
            ' The space below the roof is taller when a dimension arrow is drawn, making room for
            ' the arrow and its caption.
            Dim dimensionArrowHeight As Double = If(showDimensionArrow, 200, 150)
            Dim supportExtension As Double = 60
            Dim ridgeEndExtension As Double = 75
            Dim strokeColor As String = "#000000"
            Dim strokeThickness As Integer = 3
            Dim fillColor As String = "#00FFFFFF"
            Dim dimensionArrowSize As Integer = 40
            Dim dimensionArrowHeadStrokeColor As String = "#7F7F7F"
            Dim dimensionHighlightColor As String = "#f44336"

            If (appearance IsNot Nothing) Then
                strokeColor = appearance.FrameStrokeColor
                strokeThickness = appearance.FrameThickness
                fillColor = appearance.FrameFillColor
            End If

            Dim extentXXCalc As Double
            ' The roof rise is half the width times tan 20°. E.g. width 2000 gives a rise of about
            ' 364; with the arrow shown, the reference height is 364 + 200 + 60 = 624.
            Dim parapetHeightCalc As Double = extentXHalf * Math.Tan(crystalFillAngle)
            Dim elevationReferenceHeight As Double = parapetHeightCalc + dimensionArrowHeight + supportExtension
            ' Horizontal run over which a rafter of thickness 20 meets the 20° slope. E.g. 20 /
            ' sin 20° gives about 58.5.
            Dim ridgeSpacingCalc As Double = parapetHeight / Math.Sin(crystalFillAngle)

            If (isRotated) Then
                extentXXCalc = extentY
            Else
                ' In the rotated view the canvas spans the lantern's length, otherwise its width;
                ' the roof rise always comes from the width.
                extentXXCalc = extentX
            End If

            ' instantiate a new xml document
            Dim doc As New XmlDocument
            Dim strokeThicknessAsDouble As Double = appearance.FrameThickness
            Dim parentElement As XmlElement = doc.CreateElement("svg", "http://www.w3.org/2000/svg")
            ' E.g. width 2000, reference height 624 and frame thickness 3 give "-3 -3 2006 630".
            parentElement.SetAttribute("viewBox", $"-{strokeThicknessAsDouble} -{strokeThicknessAsDouble} {extentXXCalc + (strokeThicknessAsDouble * 2)} {elevationReferenceHeight + (strokeThicknessAsDouble * 2)}")
            parentElement.SetAttribute("preserveAspectRatio", "xMinYMin meet")

            Dim linearGradientID As String = "glazingGradient"
            Dim glazingGradientElement As XmlElement = SvgRenderer.GenerateSvgGlazingGradient(parentElement, appearance.GlazingFillColor, appearance.GlazingFillColor2, linearGradientID)
            parentElement.AppendChild(glazingGradientElement)

            'Add the main group
            Dim mainGrp As XmlElement = doc.CreateElement("g", parentElement.NamespaceURI)
            parentElement.AppendChild(mainGrp)
            mainGrp.SetAttribute("class", "mainGroup")

            'Add the border elements
            Dim borderGroupElement As XmlElement = doc.CreateElement("g", parentElement.NamespaceURI)
            mainGrp.AppendChild(borderGroupElement)
            borderGroupElement.SetAttribute("class", "border")

            Dim entitiesGroupElement As XmlElement = doc.CreateElement("g", parentElement.NamespaceURI)
            mainGrp.AppendChild(entitiesGroupElement)
            entitiesGroupElement.SetAttribute("class", "elementEntitiesGroup")

            'Now add the glazing element
            Dim glazingGroupElement As XmlElement = doc.CreateElement("g", parentElement.NamespaceURI)
            mainGrp.AppendChild(glazingGroupElement)
            glazingGroupElement.SetAttribute("class", "glazing")

            Dim extentXXHalf As Double = extentXXCalc / 2

            If (isRotated) Then
                ' The lower band is the length minus a 75 inset at each end, centred on the
                ' canvas. This rect overload uses raw SVG coordinates, so its y is measured down
                ' from the top.
                Dim rotatedExtentX As Double = extentY - (2 * ridgeEndExtension)
                Dim rotatedExtentXHalf As Double = rotatedExtentX / 2

                ' draw border
                DrawRect(entitiesGroupElement, extentXXHalf - rotatedExtentXHalf, elevationReferenceHeight - dimensionArrowHeight, rotatedExtentX, If(showDimensionArrow, dimensionArrowHeight - (2.5 * dimensionArrowSize), dimensionArrowHeight), strokeThickness, strokeColor, dimensionArrowHeadStrokeColor)
                ' draw dimension arrow
                If showDimensionArrow Then
                    Dim dimensionTextHeightOffset As Double = dimensionArrowHeight * 0.4
                    ' The arrow sits 40 units above the bottom in y-up coordinates and is flipped
                    ' to SVG coordinates by the reference height; the caption shows the length in
                    ' millimetres.
                    DrawHorizontalDimensionArrow(entitiesGroupElement, New Point2D(extentXXHalf - rotatedExtentXHalf, dimensionArrowSize), New Point2D(extentXXHalf + rotatedExtentXHalf, dimensionArrowSize), dimensionArrowSize, $"{roofLanternDef.Length.Value}mm", dimensionTextHeightOffset, 2, dimensionHighlightColor, 1, elevationReferenceHeight)
                End If

                ' draw parapets
                DrawRect(entitiesGroupElement, extentXXHalf - extentYHalf, elevationReferenceHeight - dimensionArrowHeight - supportExtension, extentY, supportExtension, strokeThickness, strokeColor, fillColor)

                ' ... main crystal always the same
                ' draw crystal
                Dim crystalX1 = extentXXHalf - extentYHalf
                ' crystalY1 (arrow space plus support) is the roof base in y-up coordinates. E.g.
                ' 624 − 260 = 364 in SVG space, matching the top of the support rectangle drawn
                ' just before.
                Dim crystalY1 = dimensionArrowHeight + supportExtension
                Dim crystalX2 = extentXXHalf + extentYHalf
                Dim crystalY2 = crystalY1
                ' Seen along the length the glazing is a trapezoid: hips rise over half the width
                ' at each end. E.g. length 3000 and width 2000 leave a flat ridge 1000 long at
                ' full rise.
                DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(crystalX1, crystalY1),
                                                          New Point2D(crystalX1 + extentXHalf, crystalY1 + parapetHeightCalc),
                                                          New Point2D(crystalX2 - extentXHalf, crystalY1 + parapetHeightCalc),
                                                          New Point2D(crystalX2, crystalY2)},
                         strokeThickness, strokeColor, $"url(#{linearGradientID})", elevationReferenceHeight, False)

                ' ... support and supporting rafters are different
                If roofLanternDef.RoofLanternType = RoofLanternDef.RoofLanternTypeEnum.CrystalStyle2With1Support OrElse
                         roofLanternDef.RoofLanternType = RoofLanternDef.RoofLanternTypeEnum.CrystalStyle3With1Support Then
                    ' draw support
                    DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(extentXXHalf - ridgeHalfThickness, crystalY1),
                                                           New Point2D(extentXXHalf - ridgeHalfThickness, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(extentXXHalf, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(extentXXHalf + ridgeHalfThickness, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(extentXXHalf + ridgeHalfThickness, crystalY1)},
                         3, strokeColor, fillColor, elevationReferenceHeight, False)

                ElseIf roofLanternDef.RoofLanternType = RoofLanternDef.RoofLanternTypeEnum.CrystalStyle2With2Supports OrElse
                       roofLanternDef.RoofLanternType = RoofLanternDef.RoofLanternTypeEnum.CrystalStyle3With2Supports Then
                    ' Supports sit at one third and two thirds of the length. Because crystalX1 is
                    ' zero in the rotated view, supportX is also the distance from the left hip
                    ' end.
                    Dim supportOffset As Double = extentY / 3
                    Dim supportX As Double = crystalX1 + supportOffset
                    Dim supportingRafterX As Double = crystalX1 + supportOffset + supportOffset
                    Dim supportingRafterY As Double = crystalY1 + parapetHeightCalc

                    ' A support that falls on the sloping hip, not the flat ridge, is cut to the
                    ' hip height at that point, tan 20° times its distance from the end.
                    If supportX < extentXHalf Then
                        supportingRafterY = crystalY1 + (Math.Tan(crystalFillAngle) * supportX)
                    End If
                    ' draw support
                    DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(supportX - ridgeHalfThickness, crystalY1),
                                                           New Point2D(supportX - ridgeHalfThickness, supportingRafterY - parapetHeight),
                                                           New Point2D(supportX, supportingRafterY),
                                                           New Point2D(supportX + ridgeHalfThickness, supportingRafterY),
                                                           New Point2D(supportX + ridgeHalfThickness, crystalY1)},
                         3, strokeColor, fillColor, elevationReferenceHeight, False)

                    ' draw supporting rafter
                    DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(supportingRafterX - ridgeHalfThickness, crystalY1),
                                                           New Point2D(supportingRafterX - ridgeHalfThickness, supportingRafterY),
                                                           New Point2D(supportingRafterX, supportingRafterY),
                                                           New Point2D(supportingRafterX + ridgeHalfThickness, supportingRafterY - parapetHeight),
                                                           New Point2D(supportingRafterX + ridgeHalfThickness, crystalY1)},
                         3, strokeColor, fillColor, elevationReferenceHeight, False)

                ElseIf roofLanternDef.RoofLanternType = RoofLanternDef.RoofLanternTypeEnum.CrystalStyle2With3Supports OrElse
                       roofLanternDef.RoofLanternType = RoofLanternDef.RoofLanternTypeEnum.CrystalStyle3With3Supports Then

                    ' draw supports ...
                    ' ... calculate support offset distance based on rotated extent x
                    ' ... draw supporting rafters
                    DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(extentXXHalf - ridgeHalfThickness, crystalY1),
                                                           New Point2D(extentXXHalf - ridgeHalfThickness, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(extentXXHalf, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(extentXXHalf + ridgeHalfThickness, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(extentXXHalf + ridgeHalfThickness, crystalY1)},
                         3, strokeColor, fillColor, elevationReferenceHeight, False)
                    ' Besides the central support, the other two sit at a quarter and three
                    ' quarters of the length, and both use the height computed for the first.
                    Dim supportOffset As Double = extentY / 4
                    Dim supportX1 As Double = crystalX1 + supportOffset

                    Dim supportingRafterX1 As Double = crystalX1 + (supportOffset * 3)

                    Dim supportingRafterY As Double = crystalY1 + parapetHeightCalc

                    If supportX1 < extentXHalf Then
                        supportingRafterY = crystalY1 + (Math.Tan(crystalFillAngle) * supportX1)
                    End If

                    ' draw support 1
                    DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(supportX1 - ridgeHalfThickness, crystalY1),
                                                           New Point2D(supportX1 - ridgeHalfThickness, supportingRafterY - parapetHeight),
                                                           New Point2D(supportX1, supportingRafterY),
                                                           New Point2D(supportX1 + ridgeHalfThickness, supportingRafterY),
                                                           New Point2D(supportX1 + ridgeHalfThickness, crystalY1)},
                         3, strokeColor, fillColor, elevationReferenceHeight, False)

                    ' draw support 2
                    DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(supportingRafterX1 - ridgeHalfThickness, crystalY1),
                                                           New Point2D(supportingRafterX1 - ridgeHalfThickness, supportingRafterY),
                                                           New Point2D(supportingRafterX1, supportingRafterY),
                                                           New Point2D(supportingRafterX1 + ridgeHalfThickness, supportingRafterY - parapetHeight),
                                                           New Point2D(supportingRafterX1 + ridgeHalfThickness, crystalY1)},
                         3, strokeColor, fillColor, elevationReferenceHeight, False)
                End If

                ' ... draw supporting rafters on either side of roof
                DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(crystalX1, crystalY1),
                                                           New Point2D(crystalX1 + extentXHalf, crystalY1 + parapetHeightCalc),
                                                           New Point2D(crystalX1 + extentXHalf, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(crystalX1 + ridgeSpacingCalc, crystalY1)},
                         strokeThickness, strokeColor, fillColor, elevationReferenceHeight, False)

                ' Ridge rafter strip between the two hip tops, parapetHeight deep below the ridge
                ' line.
                DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(crystalX1 + extentXHalf, crystalY1 + parapetHeightCalc),
                                                           New Point2D(crystalX1 + extentXHalf, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(crystalX2 - extentXHalf, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(crystalX2 - extentXHalf, crystalY1 + parapetHeightCalc)},
                         strokeThickness, strokeColor, fillColor, elevationReferenceHeight, False)

                ' Right-hand hip rafter, mirroring the left-hand one drawn before the ridge strip.
                DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(crystalX2 - extentXHalf, crystalY1 + parapetHeightCalc),
                                                           New Point2D(crystalX2 - extentXHalf, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(crystalX2 - ridgeSpacingCalc, crystalY2),
                                                           New Point2D(crystalX2, crystalY2)},
                         strokeThickness, strokeColor, fillColor, elevationReferenceHeight, False)

            Else
                ' Across the width the lower band is the width minus a 75 inset at each end,
                ' centred like the rotated case.
                Dim extentXXXCalc As Double = extentX - (2 * ridgeEndExtension)
                Dim extentXXXHalf As Double = extentXXXCalc / 2

                ' draw border
                DrawRect(entitiesGroupElement, extentXXHalf - extentXXXHalf, elevationReferenceHeight - dimensionArrowHeight, extentXXXCalc, If(showDimensionArrow, dimensionArrowHeight - (2.5 * dimensionArrowSize), dimensionArrowHeight), strokeThickness, strokeColor, dimensionArrowHeadStrokeColor)
                ' draw dimension arrow
                If showDimensionArrow Then
                    Dim dimensionTextHeightOffset As Double = dimensionArrowHeight * 0.4
                    ' Shows the width in millimetres instead of the length.
                    DrawHorizontalDimensionArrow(entitiesGroupElement, New Point2D(extentXXHalf - extentXXXHalf, dimensionArrowSize), New Point2D(extentXXHalf + extentXXXHalf, dimensionArrowSize), dimensionArrowSize, $"{roofLanternDef.Width.Value}mm", dimensionTextHeightOffset, 2, dimensionHighlightColor, 1, elevationReferenceHeight)
                End If

                ' draw parapets
                DrawRect(entitiesGroupElement, extentXXHalf - extentXHalf, elevationReferenceHeight - dimensionArrowHeight - supportExtension, extentX, supportExtension, strokeThickness, strokeColor, fillColor)

                ' ... support and supporting rafters are different
                ' draw crystal
                Dim crystalX1 = extentXXHalf - extentXHalf
                Dim crystalY1 = dimensionArrowHeight + supportExtension
                Dim crystalX2 = extentXXHalf + extentXHalf
                Dim crystalY2 = crystalY1
                ' Seen across the width the glazing is a plain triangle with its apex at the
                ' canvas centre and the full roof rise.
                DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(crystalX1, crystalY1),
                                                          New Point2D(extentXXHalf, crystalY1 + parapetHeightCalc),
                                                          New Point2D(crystalX2, crystalY2)},
                         strokeThickness, strokeColor, $"url(#{linearGradientID})", elevationReferenceHeight, False)

                ' Only the style-3 types get a central ridge support in this view; style-2 types
                ' show glazing and rafters only.
                If roofLanternDef.RoofLanternType = RoofLanternDef.RoofLanternTypeEnum.CrystalStyle3With1Support OrElse
                   roofLanternDef.RoofLanternType = RoofLanternDef.RoofLanternTypeEnum.CrystalStyle3With2Supports OrElse
                   roofLanternDef.RoofLanternType = RoofLanternDef.RoofLanternTypeEnum.CrystalStyle3With3Supports Then
                    ' draw support
                    DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(extentXXHalf - ridgeHalfThickness, crystalY1),
                                                           New Point2D(extentXXHalf - ridgeHalfThickness, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(extentXXHalf, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(extentXXHalf + ridgeHalfThickness, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(extentXXHalf + ridgeHalfThickness, crystalY1)},
                         3, strokeColor, fillColor, elevationReferenceHeight, False)
                End If

                ' Closed rafter outlines from each eave to the apex, parapetHeight deep at the top
                ' and one rafter run wide at the base.
                DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(crystalX1, crystalY1),
                                                           New Point2D(extentXXHalf, crystalY1 + parapetHeightCalc),
                                                           New Point2D(extentXXHalf, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(crystalX1 + ridgeSpacingCalc, crystalY1)},
                         strokeThickness, strokeColor, fillColor, elevationReferenceHeight, True)

                DrawPoly(entitiesGroupElement, New Point2D() {New Point2D(extentXXHalf, crystalY1 + parapetHeightCalc),
                                                           New Point2D(extentXXHalf, crystalY1 + parapetHeightCalc - parapetHeight),
                                                           New Point2D(crystalX2 - ridgeSpacingCalc, crystalY2),
                                                           New Point2D(crystalX2, crystalY2)},
                         strokeThickness, strokeColor, fillColor, elevationReferenceHeight, True)

            End If

            ' Returns the markup of the svg element alone, as GetSvg does.
            Return parentElement.OuterXml

        End Function

        ''' <summary>
        ''' Writes a polyline path using "M" for the first point and "L" for the rest; close appends
        ''' "Z" to join the last point back to the first.
        ''' </summary>
        Private Shared Function DrawPoly(parentElement As XmlElement, pts As IEnumerable(Of Point2D), strokeThickness As Double, stroke As String, fill As String, canvasHeight As Double, Optional close As Boolean = False) As XmlElement
            Dim retEl As XmlElement = parentElement.OwnerDocument.CreateElement("path", parentElement.NamespaceURI)
            parentElement.AppendChild(retEl)
            Dim fillColor As String = fill
            Dim s As New StringBuilder("M ")
            For i As Integer = 0 To pts.Count - 1
                If i <> 0 Then s.Append("L ")
                s.Append(pts(i).X)
                s.Append(" ")
                ' Points are y-up; subtracting from the canvas height converts them to SVG's
                ' downward y. E.g. canvas 624 and y 260 give 364.
                s.Append(canvasHeight - pts(i).Y)
                s.Append(" ")
            Next
            If close Then
                s.Append("Z")
            End If
            retEl.SetAttribute("d", s.ToString)
            retEl.SetAttribute("stroke-width", $"{strokeThickness}")
            retEl.SetAttribute("stroke", stroke)
            retEl.SetAttribute("fill", fillColor)
            retEl.SetAttribute("opacity", "1")
            Return retEl
        End Function

        ''' <summary>
        ''' Places a rectangle directly in SVG coordinates with no y flip; non-positive sizes
        ''' produce no element and Nothing is returned.
        ''' </summary>
        Private Shared Function DrawRect(parentElement As XmlElement, x As Double, y As Double, width As Double, height As Double, strokeThickness As Double, stroke As String, fill As String) As XmlElement
            If width <= 0 Then Return Nothing
            If height <= 0 Then Return Nothing
            Dim retEl As XmlElement = parentElement.OwnerDocument.CreateElement("rect", parentElement.NamespaceURI)
            parentElement.AppendChild(retEl)
            retEl.SetAttribute("x", $"{x}")
            retEl.SetAttribute("y", $"{y}")
            retEl.SetAttribute("width", $"{width}")
            retEl.SetAttribute("height", $"{height}")
            retEl.SetAttribute("stroke-width", $"{strokeThickness}")
            retEl.SetAttribute("stroke", stroke)
            retEl.SetAttribute("fill", fill)
            Return retEl
        End Function

        ''' <summary>
        ''' Centres the rectangle on origin in y-up coordinates. E.g. origin (100,50), size 40×20
        ''' and canvas 200 give x = 80 and y = 200 − 60 = 140, the top edge in SVG space.
        ''' </summary>
        Private Shared Function DrawRect(parentElement As XmlElement, origin As Point2D, width As Double, height As Double, strokeThickness As Double, stroke As String, fill As String, canvasHeight As Double, Optional cornerRounding As Double? = Nothing) As XmlElement
            If width <= 0 Then Return Nothing
            If height <= 0 Then Return Nothing
            Dim retEl As XmlElement = parentElement.OwnerDocument.CreateElement("rect", parentElement.NamespaceURI)
            parentElement.AppendChild(retEl)
            Dim halfWidth As Double = width / 2
            Dim halfHeight As Double = height / 2
            retEl.SetAttribute("x", $"{origin.X - halfWidth}")
            retEl.SetAttribute("y", $"{canvasHeight - (origin.Y + halfHeight)}")
            retEl.SetAttribute("width", $"{width}")
            retEl.SetAttribute("height", $"{height}")
            retEl.SetAttribute("stroke-width", $"{strokeThickness}")
            retEl.SetAttribute("stroke", stroke)
            retEl.SetAttribute("fill", fill)
            If cornerRounding IsNot Nothing Then
                retEl.SetAttribute("rx", $"{cornerRounding.Value}")
                retEl.SetAttribute("ry", $"{cornerRounding.Value}")
            End If
            Return retEl
        End Function

        ''' <summary>
        ''' Approximates an arc with straight segments. The radius comes from origin to pt1 only;
        ''' pt2 sets just the sweep angle.
        ''' </summary>
        Private Shared Function DrawArc(parentElement As XmlElement, origin As Point2D, pt1 As Point2D, pt2 As Point2D, strokeThickness As Double, stroke As String, opacity As Double, canvasHeight As Double, segments As Integer, Optional listOfLinesForGlazing As List(Of Line) = Nothing) As XmlElement
            Dim retEl As XmlElement = parentElement.OwnerDocument.CreateElement("path", parentElement.NamespaceURI)
            parentElement.AppendChild(retEl)
            Dim vStart As Vec2 = New Vec2(pt1.X - origin.X, pt1.Y - origin.Y)
            Dim vEnd As Vec2 = New Vec2(pt2.X - origin.X, pt2.Y - origin.Y)
            Dim radius As Double = origin.Distance(pt1)
            ' The sweep is split evenly into segments, producing segments + 1 points. E.g. a 90°
            ' sweep with 10 segments steps 9° and yields 11 points.
            Dim segmentAngle As Double = Vec2.GetAngleInDegrees(vStart, vEnd) / segments
            Dim startAngle As Double = vStart.AngleFromXAxisInDegrees
            Dim listOfPoints As New List(Of Point2D)
            For i As Integer = 0 To segments
                Dim phi As Double = (startAngle + (i * segmentAngle)) * DegsToRad
                Dim x1 As Double = origin.X + (radius * Math.Cos(phi))
                Dim y1 As Double = origin.Y + (radius * Math.Sin(phi))
                listOfPoints.Add(New Point2D(x1, y1))
            Next
            Dim s As New StringBuilder("M ")
            For i As Integer = 0 To segments
                If i <> 0 Then s.Append("L ")
                s.Append(listOfPoints(i).X)
                s.Append(" ")
                s.Append(canvasHeight - listOfPoints(i).Y)
                s.Append(" ")
            Next
            ' Glazing boundaries receive the unflipped points, in the same coordinate space as the
            ' straight lines collected by GetSvg.
            If listOfLinesForGlazing IsNot Nothing Then
                For i As Integer = 1 To listOfPoints.Count - 1
                    listOfLinesForGlazing.Add(New Line(listOfPoints(i - 1), listOfPoints(i)))
                Next
            End If
            retEl.SetAttribute("d", s.ToString)
            retEl.SetAttribute("stroke-width", $"{strokeThickness}")
            retEl.SetAttribute("stroke", stroke)
            retEl.SetAttribute("fill", "none")
            retEl.SetAttribute("opacity", $"{opacity}")
            Return retEl
        End Function

        ''' <summary>
        ''' Approximates a full circle with segments + 1 points starting at angle 0; the last point
        ''' repeats the first, so the path closes visually without "Z".
        ''' </summary>
        Private Shared Function DrawCircle(parentElement As XmlElement, origin As Point2D, pt1 As Point2D, strokeThickness As Double, stroke As String, opacity As Double, canvasHeight As Double, segments As Integer, Optional listOfLinesForGlazing As List(Of Line) = Nothing) As XmlElement
            Dim retEl As XmlElement = parentElement.OwnerDocument.CreateElement("path", parentElement.NamespaceURI)
            parentElement.AppendChild(retEl)
            Dim radius As Double = origin.Distance(pt1)
            ' E.g. 30 segments give 12° steps; the radius is the distance from origin to pt1.
            Dim segmentAngle As Double = 360 / segments
            Dim startAngle As Integer = 0
            Dim listOfPoints As New List(Of Point2D)
            For i As Integer = 0 To segments
                Dim phi As Double = (startAngle + (i * segmentAngle)) * DegsToRad
                Dim x1 As Double = origin.X + (radius * Math.Cos(phi))
                Dim y1 As Double = origin.Y + (radius * Math.Sin(phi))
                listOfPoints.Add(New Point2D(x1, y1))
            Next
            Dim s As New StringBuilder("M ")
            For i As Integer = 0 To segments
                If i <> 0 Then s.Append("L ")
                s.Append(listOfPoints(i).X)
                s.Append(" ")
                s.Append(canvasHeight - listOfPoints(i).Y)
                s.Append(" ")
            Next
            If listOfLinesForGlazing IsNot Nothing Then
                For i As Integer = 1 To listOfPoints.Count - 1
                    listOfLinesForGlazing.Add(New Line(listOfPoints(i - 1), listOfPoints(i)))
                Next
            End If
            retEl.SetAttribute("d", s.ToString)
            retEl.SetAttribute("stroke-width", $"{strokeThickness}")
            retEl.SetAttribute("stroke", stroke)
            retEl.SetAttribute("fill", "none")
            retEl.SetAttribute("opacity", $"{opacity}")
            Return retEl
        End Function

        ''' <summary>
        ''' Draws a horizontal dimension: end ticks endCapSize tall at both ends and a line split
        ''' around a centred caption, which is filled with the stroke colour.
        ''' </summary>
        Private Shared Sub DrawHorizontalDimensionArrow(parentElement As XmlElement, pt1 As Point2D, pt2 As Point2D, endCapSize As Double, caption As String, fontSize As Double, strokeThickness As Double, stroke As String, opacity As Double, canvasHeight As Double)
            Dim yOffset As Double = endCapSize / 2
            ' Half the caption gap is estimated as 0.8·fontSize per character, halved. E.g.
            ' "3000mm" at size 80 gives 192, leaving a 384-wide gap centred on the midpoint.
            Dim textWidth As Double = (0.8 * fontSize * caption.Length) / 2
            Dim mid As Double = pt1.X + ((pt2.X - pt1.X) / 2)
            DrawLine(parentElement, New Point2D(pt1.X, pt1.Y - yOffset), New Point2D(pt1.X, pt1.Y + yOffset), strokeThickness, stroke, opacity, canvasHeight)
            DrawLine(parentElement, New Point2D(pt1.X, pt1.Y), New Point2D(mid - textWidth, pt1.Y), strokeThickness, stroke, opacity, canvasHeight)
            DrawText(parentElement, New Point2D(mid, pt1.Y), caption, fontSize, stroke, canvasHeight)
            DrawLine(parentElement, New Point2D(mid + textWidth, pt2.Y), New Point2D(pt2.X, pt2.Y), strokeThickness, stroke, opacity, canvasHeight)
            DrawLine(parentElement, New Point2D(pt2.X, pt2.Y - yOffset), New Point2D(pt2.X, pt2.Y + yOffset), strokeThickness, stroke, opacity, canvasHeight)
        End Sub

        Private Shared Function DrawText(parentElement As XmlElement, pt As Point2D, caption As String, fontSize As Double, fill As String, canvasHeight As Double) As XmlElement
            Dim retEl As XmlElement = parentElement.OwnerDocument.CreateElement("text", parentElement.NamespaceURI)
            parentElement.AppendChild(retEl)
            retEl.InnerText = caption
            retEl.SetAttribute("x", $"{pt.X}")
            ' The y flip is followed by a shift of a quarter of the font size down, which with
            ' middle anchoring roughly centres the text on pt.
            retEl.SetAttribute("y", $"{canvasHeight - pt.Y + fontSize / 4}")
            retEl.SetAttribute("font-size", $"{fontSize}px")
            retEl.SetAttribute("font-family", "'Segoe UI', sans-serif")
            retEl.SetAttribute("fill", fill)
            retEl.SetAttribute("text-anchor", "middle")
            Return retEl
        End Function

        ''' <summary>
        ''' Writes one straight segment as a compact path, with both end points flipped by the
        ''' canvas height.
        ''' </summary>
        Private Shared Function DrawLine(parentElement As XmlElement, pt1 As Point2D, pt2 As Point2D, strokeThickness As Double, stroke As String, opacity As Double, canvasHeight As Double) As XmlElement
            Dim retEl As XmlElement = parentElement.OwnerDocument.CreateElement("path", parentElement.NamespaceURI)
            parentElement.AppendChild(retEl)
            retEl.SetAttribute("d", $"M{pt1.X},{canvasHeight - pt1.Y}L{pt2.X},{canvasHeight - pt2.Y}")
            retEl.SetAttribute("stroke-width", $"{strokeThickness}")
            retEl.SetAttribute("stroke", stroke)
            retEl.SetAttribute("fill", "none")
            retEl.SetAttribute("opacity", $"{opacity}")
            Return retEl
        End Function

        ''' <summary>
        ''' Filled triangle whose vertical base of the given height is at pt.X and whose tip lies
        ''' length units to the left at pt.Y.
        ''' </summary>
        Private Shared Function DrawLeftArrow(parentElement As XmlElement, pt As Point2D, height As Double, length As Double, strokeThickness As Double, stroke As String, fill As String, opacity As Double, canvasHeight As Double) As XmlElement
            Dim retEl As XmlElement = parentElement.OwnerDocument.CreateElement("path", parentElement.NamespaceURI)
            parentElement.AppendChild(retEl)
            Dim hHeight As Double = height / 2
            retEl.SetAttribute("d", $"M{pt.X},{canvasHeight - (pt.Y - hHeight)}L{pt.X},{canvasHeight - (pt.Y + hHeight)}L{pt.X - length},{canvasHeight - pt.Y}")
            retEl.SetAttribute("stroke-width", $"{strokeThickness}")
            retEl.SetAttribute("stroke", stroke)
            retEl.SetAttribute("fill", fill)
            retEl.SetAttribute("opacity", $"{opacity}")
            Return retEl
        End Function

        ''' <summary>
        ''' Same triangle as the left arrow with the tip length units to the right.
        ''' </summary>
        Private Shared Function DrawRightArrow(parentElement As XmlElement, pt As Point2D, height As Double, length As Double, strokeThickness As Double, stroke As String, fill As String, opacity As Double, canvasHeight As Double) As XmlElement
            Dim retEl As XmlElement = parentElement.OwnerDocument.CreateElement("path", parentElement.NamespaceURI)
            parentElement.AppendChild(retEl)
            Dim hHeight As Double = height / 2
            retEl.SetAttribute("d", $"M{pt.X},{canvasHeight - (pt.Y - hHeight)}L{pt.X},{canvasHeight - (pt.Y + hHeight)}L{pt.X + length},{canvasHeight - pt.Y}")
            retEl.SetAttribute("stroke-width", $"{strokeThickness}")
            retEl.SetAttribute("stroke", stroke)
            retEl.SetAttribute("fill", fill)
            retEl.SetAttribute("opacity", $"{opacity}")
            Return retEl
        End Function

        ''' <summary>
        ''' Like DrawLine with a stroke-dasharray added; e.g. "16,24" gives 16-unit dashes separated
        ''' by 24-unit gaps.
        ''' </summary>
        Private Shared Function DrawDashedLine(parentElement As XmlElement, pt1 As Point2D, pt2 As Point2D, strokeThickness As Double, stroke As String, opacity As Double, dasharray As String, canvasHeight As Double) As XmlElement
            Dim retEl As XmlElement = parentElement.OwnerDocument.CreateElement("path", parentElement.NamespaceURI)
            parentElement.AppendChild(retEl)
            retEl.SetAttribute("d", $"M{pt1.X},{canvasHeight - pt1.Y}L{pt2.X},{canvasHeight - pt2.Y}")
            retEl.SetAttribute("stroke-width", $"{strokeThickness}")
            retEl.SetAttribute("stroke", stroke)
            retEl.SetAttribute("fill", "none")
            retEl.SetAttribute("stroke-dasharray", $"{dasharray}")
            retEl.SetAttribute("opacity", $"{opacity}")
            Return retEl
        End Function

        ''' <summary>
        ''' Returns the polygon's extents grown by the padding on every side. A null polygon gives a
        ''' box of twice the padding around the origin.
        ''' </summary>
        Private Shared Function GetExtents(sourcePoly As Poly, extentPadding As Double) As Extents
            Dim left As Double = Double.MaxValue
            Dim right As Double = Double.MinValue
            Dim top As Double = Double.MinValue
            Dim bottom As Double = Double.MaxValue
            Dim hasExtents As Boolean = False

            If sourcePoly IsNot Nothing Then
                Dim ext As Extents = sourcePoly.GetExtents
                hasExtents = True
                left = ext.Left
                right = ext.Right
                top = ext.Top
                bottom = ext.Bottom
            End If

            ' With no polygon, the infinite starting bounds are replaced by zeros so the padding
            ' below yields a finite box.
            If Not hasExtents Then
                left = 0
                right = 0
                top = 0
                bottom = 0
            End If

            left -= extentPadding
            right += extentPadding
            bottom -= extentPadding
            top += extentPadding

            ' The Extents constructor takes bottom, left, top, right in that order.
            Return New Extents(bottom, left, top, right)

        End Function

        ''' <summary>
        ''' Decodes Base64 and decompresses with StreamHelper.Decompress, then reads the bytes as
        ''' UTF-16 little-endian text via Encoding.Unicode.
        ''' </summary>
        Public Shared Function GetSvgFromBase64(svgBase64 As String) As String
            Dim unicodeEncoding As Text.Encoding = Text.Encoding.Unicode
            Dim ms As System.IO.MemoryStream = StreamHelper.Decompress(Convert.FromBase64String(svgBase64), svgBase64.Length)
            Return unicodeEncoding.GetString(ms.ToArray)
        End Function

        Public Shared Function GetSvgXMLDocumentFromBase64(svgBase64 As String) As XmlDocument
            Dim doc As New XmlDocument()
            ' Decoding here goes through SvgRenderer.GetSvgFromBase64, not this class's method of
            ' the same name, and LoadXml throws if the text is not well-formed XML.
            doc.LoadXml(SvgRenderer.GetSvgFromBase64(svgBase64))
            Return doc
        End Function

    End Class

End Namespace
