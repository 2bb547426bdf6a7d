' Holds a flat set of window dimensions, flags and style values, and converts it to and from XML
' with XmlSerializer. GetXML writes an instance to a string, and Create rebuilds an instance from
' such a string, so the public properties round-trip between the two. Until they are set or
' deserialized, properties keep the type defaults: zero, False or Nothing.
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

Namespace Parametrics
    Public Class WindowData
        Property ArchHeight As Double
        Property BarThickness As Double
        Property BayAngle As Double
        Property BottomHeight As Double
        Property Color As String
        Property CentreWidth As Double
        Property Elevation As String
        Property HasDummyFixedPanels As Boolean
        Property HeaderBarHeight As Double
        Property Height As Double
        Property InnerSill As Boolean
        Property InnerSillExtension As Double
        Property InnerSillProjection As Double
        Property InnerSillThickness As Double
        Property JambDepth As Double
        Property JambWidth As Double
        Property LeftWidth As Double
        Property MiddleHeight As Double
        Property MullionOffset As Double
        Property MullionThickness As Double
        Property OpenerFrameThickness As Double
        Property OpenerHeight As Double
        Property OpenerOverlap As Double
        Property OpenerWidth As Double
        Property OuterSill As Boolean
        Property OuterSillExtension As Double
        Property OuterSillProjection As Double
        Property OuterSillThickness As Double
        Property Panes As Integer
        ''' <summary>
        ''' Nullable, so a missing style stays Nothing instead of falling back to the enum's zero
        ''' value.
        ''' </summary>
        Property ParametricElevationStyle As ParametricWindowElevationStyleEnum?
        Property RightWidth As Double
        Property SashCoupledBarThickness As Double
        Property SideLength As Double
        Property TopHeight As Double
        Property Width As Double
        Property WindowType As WindowTypeEnum


        ''' <summary>
        ''' Throws InvalidOperationException when the text is not valid XML for WindowData. Any
        ''' elements absent from the text leave their properties at the defaults.
        ''' </summary>
        Public Shared Function Create(ByVal xmlString As String) As WindowData
            Dim serializer = New XmlSerializer(GetType(WindowData))
            Dim result As WindowData = Nothing

            Using reader = New StringReader(xmlString)
                result = DirectCast(serializer.Deserialize(reader), WindowData)
            End Using

            Return result
        End Function

        ''' <summary>
        ''' Serializes this instance through a StringWriter backed by the builder. Because
        ''' StringWriter reports UTF-16, the XML declaration names utf-16 as its encoding.
        ''' </summary>
        Function GetXML() As String
            Dim builder As New StringBuilder()
            Dim serializer = New XmlSerializer(GetType(WindowData))

            Dim writer = New StringWriter(builder)
            serializer.Serialize(writer, Me)
            writer.Close()

            Return builder.ToString()
        End Function


    End Class
End Namespace
