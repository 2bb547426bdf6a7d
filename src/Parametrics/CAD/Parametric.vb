' Builds a parametric CAD definition from XML and evaluates its calculated parameters. LoadXml
' fills four collections (layer settings, points, parameters and entities) from the first element
' of each matching section. GetVal and GetIDValue resolve operand text, either a parameter name, a
' "#id" reference or a literal, into numbers using the current parameter values. RecalcParameters
' walks the parameters in order and writes each computed result back into that parameter's Value,
' so later parameters can read earlier results. GetVal also sets InUse to 1 on each parameter it
' resolves by name.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Xml

Namespace Parametrics.CAD
''' <summary>
''' Holds one loaded definition; each collection is created empty with the object, so a missing XML
''' section leaves it empty rather than Nothing.
''' </summary>
Public Class Parametric
    ''' <summary>
    ''' Keeps the exact text passed to LoadXml, unchanged by later recalculation.
    ''' </summary>
    Public Property XMLSource As String
    Public Property Version As String
    Public Property Name As String
    Public Property Description As String


    ''' <summary>
    ''' Loaded in document order, and RecalcParameters evaluates them in this same order.
    ''' </summary>
    Public Property Parameters As New ObservableCollection(Of ParametricParameter)
    Public Property Points As New ObservableCollection(Of ParametricPoint)
    Public Property Entities As New ObservableCollection(Of EntityBase)
    Public Property LayerSettings As New ObservableCollection(Of LayerSettings)
    ''' <summary>
    ''' Malformed XML makes doc.LoadXml throw before any result exists. Numeric attributes go
    ''' through CInt, so a missing one arrives as an empty string and the conversion throws, ending
    ''' the whole load.
    ''' </summary>
    Public Shared Function LoadXml(xmlText As String) As Parametric



        Dim doc As New XmlDocument
        doc.LoadXml(xmlText)
        Dim result As New Parametric
        result.XMLSource = xmlText

        ' GetElementsByTagName searches the whole document, but only the first ENTITY_LAYERS
        ' element is read; its element children each become one LayerSettings.
        Dim d = doc.GetElementsByTagName("ENTITY_LAYERS")
        If d IsNot Nothing AndAlso d.Count > 0 Then
            ' OfType skips text and comment nodes, and ToList takes a snapshot of the children
            ' before the loop starts.
            For Each layerNode As Xml.XmlElement In d(0).OfType(Of XmlElement).ToList()

                Dim l As New LayerSettings
                l.Colour = CInt(layerNode.GetAttribute("COLOUR"))
                l.Layer = layerNode.GetAttribute("LAYER")
                l.LineType = layerNode.GetAttribute("LINETYPE")

                result.LayerSettings.Add(l)
            Next
        End If

        ' As with layers, only the first POINTS element's child elements are read, each into one
        ' ParametricPoint.
        Dim p = doc.GetElementsByTagName("POINTS")
        If p IsNot Nothing AndAlso p.Count > 0 Then
            For Each pointNode As Xml.XmlElement In p(0).OfType(Of XmlElement).ToList()

                Dim point As New ParametricPoint
                With point
                    .ID = CInt(pointNode.GetAttribute("ID"))
                    ' PTYPE is converted to an integer and then cast to PointTypeEnum; an integer
                    ' with no matching enum member is still accepted by the cast.
                    .PointType = CType(CInt(pointNode.GetAttribute("PTYPE")), PointTypeEnum)

                    .Var1 = pointNode.GetAttribute("VAR1")
                    .Var2 = pointNode.GetAttribute("VAR2")
                    .Var3 = pointNode.GetAttribute("VAR3")
                    .Var4 = pointNode.GetAttribute("VAR4")
                    .Var5 = pointNode.GetAttribute("VAR5")
                    .Var6 = pointNode.GetAttribute("VAR6")
                    .Var7 = pointNode.GetAttribute("VAR7")
                    .Var8 = pointNode.GetAttribute("VAR8") '4=For Glazing Only, 1=Yes

                    ' Only a Midpoint with VAR8 exactly "1" gets the flag; a Midpoint with any
                    ' other VAR8 text, or another point type with "1", is left unflagged.
                    If .PointType = PointTypeEnum.Midpoint AndAlso .Var8 = "1" Then
                        'it's a For Glazing Only, so mark it as such.
                        .IsForGlazingOnly = True
                    End If

                End With

                result.Points.Add(point)
            Next

        End If

        ' Only the first PARAMETERS element is read; each child becomes a ParametricParameter.
        Dim parms = doc.GetElementsByTagName("PARAMETERS")
        If parms IsNot Nothing AndAlso parms.Count > 0 Then
            For Each parameterNode As Xml.XmlElement In parms(0).OfType(Of XmlElement).ToList()

                Dim parameter As New ParametricParameter
                parameter.ID = CInt((parameterNode.GetAttribute("ID")))
                parameter.Name = parameterNode.GetAttribute("NAME")
                parameter.Prompt = parameterNode.GetAttribute("PROMPT")
                parameter.DefaultValue = parameterNode.GetAttribute("DEFVAL")
                ' Value begins as DefaultValue, so a Default-type parameter keeps this text unless
                ' something else sets it later.
                parameter.Value = parameter.DefaultValue
                parameter.ParameterType = CType(CInt(parameterNode.GetAttribute("PTYPE")), ParameterTypeEnum)
                ' INUSE is mandatory here because of CInt, even though GetVal later overwrites it
                ' with 1.
                parameter.InUse = CInt(parameterNode.GetAttribute("INUSE"))
                parameter.Opt1 = parameterNode.GetAttribute("OPT1")
                parameter.Opt2 = parameterNode.GetAttribute("OPT2")
                parameter.Opt3 = parameterNode.GetAttribute("OPT3")
                parameter.Opt4 = parameterNode.GetAttribute("OPT4")
                parameter.First = parameterNode.GetAttribute("FIRST")
                parameter.Second = parameterNode.GetAttribute("SECOND")
                parameter.Third = parameterNode.GetAttribute("THIRD")
                parameter.Four = parameterNode.GetAttribute("FORTH")
                parameter.Fifth = parameterNode.GetAttribute("FIFTH")
                parameter.Sixth = parameterNode.GetAttribute("SIXTH")
                result.Parameters.Add(parameter)
            Next
        End If

        ' Each child of the first ENTITIES element becomes one entity, and ETYPE selects the
        ' concrete class.
        Dim entityNodes = doc.GetElementsByTagName("ENTITIES")

        If entityNodes IsNot Nothing AndAlso entityNodes.Count > 0 Then
            For Each entityNode As Xml.XmlElement In entityNodes(0).OfType(Of XmlElement).ToList()



                Dim entity As EntityBase
                ' ETYPE is decoded once here to choose the class and again below to fill
                ' EntityType, so both always agree.
                Dim Etype = CType(CInt(entityNode.GetAttribute("ETYPE")), EntityTypeEnum)
                If Etype = EntityTypeEnum.RectArray Then
                    entity = New EntityRectArray
                ElseIf Etype = EntityTypeEnum.LWPolyline Then
                    entity = New EntityLWPolyline
                ElseIf Etype = EntityTypeEnum.Face3D Then
                    entity = New Entity3DFace
                Else
                    entity = New Entity
                End If

                With entity
                    .ID = CInt((entityNode.GetAttribute("ID")))
                    .Description = entityNode.GetAttribute("DESC")
                    .LWeight = CInt(entityNode.GetAttribute("LWEIGHT"))
                    ' LTScale passes through CInt, which rounds a fractional attribute such as
                    ' "2.5" to 2.
                    .LTScale = CInt(entityNode.GetAttribute("LTSCALE"))
                    .Colour = CInt(entityNode.GetAttribute("COLOUR"))
                    .LType = entityNode.GetAttribute("LTYPE")
                    .Layer = entityNode.GetAttribute("LAYER")
                    .EntityType = CType(CInt(entityNode.GetAttribute("ETYPE")), EntityTypeEnum)

                    ' Type-specific attributes are read only after the common ones, using the same
                    ' Etype that chose the class, so each cast below matches the object actually
                    ' created.
                    If Etype = EntityTypeEnum.RectArray Then

                        Dim etemp As EntityRectArray = CType(entity, EntityRectArray)
                        etemp.Entities = entityNode.GetAttribute("ENTITIES")
                        etemp.SpacingX = entityNode.GetAttribute("SPACINGX")
                        etemp.SpacingY = entityNode.GetAttribute("SPACINGY")
                        etemp.SpacingZ = entityNode.GetAttribute("SPACINGZ")
                        etemp.NumX = entityNode.GetAttribute("NUMX")
                        etemp.numY = entityNode.GetAttribute("NUMY")
                        etemp.numZ = entityNode.GetAttribute("NUMZ")


                    ElseIf Etype = EntityTypeEnum.LWPolyline Then
                        ' An LWPolyline element needs a VERTICIES child: indexing (0) on an empty
                        ' node list yields Nothing, and calling OfType on it throws. The vertex
                        ' order in the file becomes the order of Vertices.
                        Dim vertexNodes = entityNode.GetElementsByTagName("VERTICIES")(0).OfType(Of XmlElement).ToList()

                        For Each vertexNode As XmlElement In vertexNodes

                            ''VERTEX NODE
                            Dim vertex As New Vertex
                            vertex.Point = vertexNode.GetAttribute("POINT")
                            vertex.StartWidth = vertexNode.GetAttribute("STARTWIDTH")
                            vertex.EndWidth = vertexNode.GetAttribute("ENDWIDTH")
                            CType(entity, EntityLWPolyline).Vertices.Add(vertex)

                        Next


                    Else

                        ' Every type other than RectArray and LWPolyline takes this branch,
                        ' including Face3D, and receives VAR1 to VAR5 as raw text.
                        Dim etemp As Entity = CType(entity, Entity)
                        etemp.Var1 = entityNode.GetAttribute("VAR1")
                        etemp.Var2 = entityNode.GetAttribute("VAR2")
                        etemp.Var3 = entityNode.GetAttribute("VAR3")
                        etemp.Var4 = entityNode.GetAttribute("VAR4")
                        etemp.Var5 = entityNode.GetAttribute("VAR5")
                    End If
                End With

                ' Entities are added in document order whatever their concrete class.
                result.Entities.Add(entity)
            Next

        End If

        Return result
    End Function


    ''' <summary>
    ''' XmlElement.GetAttribute returns an empty string, not Nothing, when the attribute is absent.
    ''' </summary>
    Public Shared Function GetAttributeText(node As XmlElement, tag As String) As String
        Return node.GetAttribute(tag)
    End Function

    ''' <summary>
    ''' Builds the result in the string s and relies on Visual Basic's implicit conversion to Double
    ''' when returning, so unmatched text that is not numeric throws at the Return. For example,
    ''' with WIDTH = "2.5", "-width" resolves to -2.5 and "7" becomes 7.0.
    ''' </summary>
    Public Function GetVal(strCheck As String) As Double
        Dim s As String = ""
        Dim upperCheck As String = strCheck.ToUpper()
        ' Names are compared against the upper-cased input, so only parameters stored in upper
        ' case can match. SingleOrDefault throws if two parameters share a name.
        If (Me.Parameters.Where(Function(x) x.Name = upperCheck).SingleOrDefault() IsNot Nothing) Then

            Dim v As ParametricParameter = Me.Parameters.Where(Function(x) x.Name = upperCheck).Single()
            v.InUse = 1

            s = v.Value

        ElseIf (upperCheck.StartsWith("-") And Me.Parameters.Where(Function(x) x.Name = upperCheck.Substring(1)).SingleOrDefault() IsNot Nothing) Then

            ''NEGATIVE PARAMETER
            Dim v As ParametricParameter = Me.Parameters.Where(Function(x) x.Name = upperCheck.Substring(1)).Single()

            v.InUse = 1

            ' Negates the stored value numerically. With And, the Substring(1) lookup in the
            ' condition above is evaluated even when no leading minus is present.
            s = (-CDbl(v.Value)).ToString()

        Else
            ' Returns the original text, not the upper-cased copy, for conversion as a literal.
            s = strCheck
        End If
        Return s
    End Function

    ''' <summary>
    ''' "#3" returns parameter 3's value and "#-3" returns its negation. Blank or whitespace text
    ''' gives 0.0, and anything else must parse as a number. Unlike GetVal, it does not touch InUse.
    ''' </summary>
    Public Function GetIDValue(value As String) As Double
        Dim IDValue As Double
        If value.StartsWith("#") Then

            Dim iV As Integer = CType(value.Substring(1), Integer)
            ' Single throws when no parameter has that ID, or when more than one does. "#0" looks
            ' up ID 0 and, because 0 is not greater than 0, returns the negated value.
            Dim v As ParametricParameter = Me.Parameters.Where(Function(x) x.ID = System.Math.Abs(iV)).Single()
            If iV > 0 Then
                IDValue = CDbl(v.Value)
            Else
                IDValue = (-CDbl(v.Value))
            End If
        ElseIf String.IsNullOrWhiteSpace(value) Then
            IDValue = 0.0
        Else
            IDValue = CDbl(value)
        End If
        Return IDValue
    End Function

    ''' <summary>
    ''' A single pass in collection order: a parameter that reads one listed later sees that
    ''' parameter's previous Value, not this pass's result. Doubles assigned to the String Value are
    ''' converted to text.
    ''' </summary>
    Public Sub RecalcParameters()
        For Each p In Parameters

            Select Case p.ParameterType

                ' Compares First against Second and picks Third when the test holds, otherwise
                ' Four. For example, a=5 and b=10 with LessThan gives Third.
                Case ParameterTypeEnum.Conditional
                    Dim a As Double = Me.GetVal(p.First)
                    Dim b As Double = Me.GetVal(p.Second)
                    Dim t As Double = Me.GetVal(p.Third)
                    Dim f As Double = Me.GetVal(p.Four)
                    ' Opt1 selects the comparison, and any value not listed below falls to the
                    ' not-equal case.
                    Dim condition As ConditionEnum = CType(CInt(p.Opt1), ConditionEnum)
                    Select Case condition
                        Case ConditionEnum.LessThan
                            ''If less than, then 3rd number, else 4th
                            If a < b Then
                                p.Value = t
                            Else
                                p.Value = f
                            End If
                        Case ConditionEnum.LessThanEqualTo
                            ''If less than or equal to, then 3rd number, else 4th
                            If a <= b Then
                                p.Value = t
                            Else
                                p.Value = f
                            End If
                        Case ConditionEnum.GreaterThan
                            ''If greater than, then 3rd number, else 4th
                            If a > b Then
                                p.Value = t
                            Else
                                p.Value = f
                            End If
                        Case ConditionEnum.GreaterThanEqualTo
                            ''If greater than or equal to, then 3rd number, else 4th
                            If a >= b Then
                                p.Value = t
                            Else
                                p.Value = f
                            End If
                        Case ConditionEnum.EqualTo
                            ''If equal to, then 3rd number, else 4th
                            If a = b Then
                                p.Value = t
                            Else
                                p.Value = f
                            End If
                        ' Every Opt1 code not matched above, including unknown ones, is treated as
                        ' not-equal.
                        Case Else
                            ''If not equal to, then 3rd number, else 4th
                            If a <> b Then
                                p.Value = t
                            Else
                                p.Value = f
                            End If
                    End Select

                ' Both of these types throw, so one such parameter stops the loop with earlier
                ' parameters already updated.
                Case ParameterTypeEnum.Type2
                    Throw New NotImplementedException($"ParameterTypeEnum {p.ParameterType} unknown")
                Case ParameterTypeEnum.Type3
                    Throw New NotImplementedException($"ParameterTypeEnum {p.ParameterType} unknown")

                Case ParameterTypeEnum.Type4
                    ' Opt1 0 to 3 selects add, subtract, multiply or divide on First and Second;
                    ' any other code leaves Value unchanged.
                    Dim opt As Integer = CInt(p.Opt1)

                    Select Case opt
                        Case 0
                            p.Value = Me.GetVal(p.First) + Me.GetVal(p.Second)
                            Exit Select
                        Case 1
                            p.Value = Me.GetVal(p.First) - Me.GetVal(p.Second)
                            Exit Select
                        Case 2
                            p.Value = Me.GetVal(p.First) * Me.GetVal(p.Second)
                            Exit Select
                        Case 3
                            If Me.GetVal(p.Second) <> 0.0 Then
                                p.Value = Me.GetVal(p.First) / Me.GetVal(p.Second)
                            Else

                                ' A zero divisor yields the dividend itself, so "8 / 0" stores 8
                                ' and avoids infinity.
                                p.Value = Me.GetVal(p.First)
                            End If

                            Exit Select

                    End Select

                ' Codes 0 to 2 treat First as degrees and convert it to radians before calling the
                ' trig function; codes 3 to 5 convert the radian result back to degrees. Asin or
                ' Acos of input outside -1 to 1 gives NaN.
                Case ParameterTypeEnum.Type5

                    Select Case CType(p.Opt1, Integer)
                        Case 0
                            '' sine
                            p.Value = System.Math.Sin(Me.GetVal(p.First) * GARTERO.Shared.Mathematics.Functions.DegsToRad)
                            Exit Select
                        Case 1
                            ''cosine
                            p.Value = System.Math.Cos(Me.GetVal(p.First) * GARTERO.Shared.Mathematics.Functions.DegsToRad)
                            Exit Select
                        Case 2
                            ''tangent
                            p.Value = System.Math.Tan(Me.GetVal(p.First) * GARTERO.Shared.Mathematics.Functions.DegsToRad)
                            Exit Select
                        Case 3
                            ''arc sine
                            p.Value = System.Math.Asin(Me.GetVal(p.First)) / GARTERO.Shared.Mathematics.Functions.DegsToRad
                            Exit Select
                        Case 4
                            ''arc cosine
                            p.Value = System.Math.Acos(Me.GetVal(p.First)) / GARTERO.Shared.Mathematics.Functions.DegsToRad
                            Exit Select
                        Case 5
                            ''arc tangent
                            p.Value = System.Math.Atan(Me.GetVal(p.First)) / GARTERO.Shared.Mathematics.Functions.DegsToRad
                            Exit Select
                        ' Any other code takes the square root of the absolute value, so -9 gives
                        ' 3 rather than NaN.
                        Case Else
                            ''square root
                            p.Value = System.Math.Sqrt(System.Math.Abs(GetVal(p.First)))
                            Exit Select
                    End Select

                ' Opt1 0 rounds and any other code floors. Math.Round uses banker's rounding by
                ' default, so 2.5 becomes 2 and 3.5 becomes 4, while Floor(-1.5) gives -2.
                Case ParameterTypeEnum.Type7
                    Dim opt As Integer = CInt(p.Opt1)
                    Dim a As Double = Me.GetVal(p.First)
                    If opt = 0 Then
                        p.Value = System.Math.Round(a)
                    Else
                        p.Value = System.Math.Floor(a)
                    End If

                ' Default parameters are not recomputed; they keep the value loaded or set from
                ' outside.
                Case ParameterTypeEnum.Default

                ' Parameter types without a case here throw, which stops the pass partway through.
                Case Else
                    Throw New NotImplementedException($"ParameterTypeEnum {p.ParameterType} unknown")
            End Select
        Next
    End Sub

End Class


''' <summary>
''' Only Value raises PropertyChanged; changes to the other properties are not announced to bound
''' views.
''' </summary>
Public Class ParametricParameter
    Implements INotifyPropertyChanged
    Public Property ID As Integer
    Public Property ParameterType As ParameterTypeEnum
    Public Property InUse As Integer

    Public Property DefaultValue As String
    Public Property Name As String
    Public Property Prompt As String

    Private _value As String

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    ''' <summary>
    ''' Stored as text so that loaded defaults, user input and computed doubles share one field;
    ''' readers such as GetVal convert it back to a number.
    ''' </summary>
    Public Property Value As String
        Set(value As String)
            _value = value
            ' Raised on every set, even when the text is unchanged, including the initial
            ' assignment during LoadXml before any listener can be attached.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Value"))
        End Set
        Get
            Return _value
        End Get
    End Property

    Public Property Opt1 As String
    Public Property Opt2 As String
    Public Property Opt3 As String
    Public Property Opt4 As String
    Public Property First As String
    Public Property Second As String
    Public Property Third As String
    Public Property Four As String
    Public Property Fifth As String
    Public Property Sixth As String


End Class
End Namespace
