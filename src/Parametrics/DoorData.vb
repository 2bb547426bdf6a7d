' Holds the parameters of a parametric door as public properties and round-trips them through XML
' with XmlSerializer. Create builds an instance from an XML string, and GetXML writes the current
' instance back out. Every public read/write property takes part in that round trip.
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

Namespace Parametrics
Public Class DoorData

    Public Property BarThickness As Double

    Public Property Color As String

    Public Property Door As Object

    Public Property Door1Width As Double

#Region "Instance Fields"
    Public Property DoorType As DoorTypeEnum
    Public Property DoubleDoorFrameSize As Double
    Public Property Elevation As String
    Public Property FlipDoor As Boolean
    Public Property HeaderBarHeight As Double
    Public Property Height As Double
    Public Property InnerSill As Boolean
    Public Property InnerSillExtension As Double
    Public Property InnerSillProjection As Double
    Public Property InnerSillThickness As Double
    Public Property JambDepth As Double
    Public Property JambWidth As Double
    Public Property LeftPanes As Integer
    Public Property LeftWindowWidth As Double

    Public Property MullionWidth As Double

    Public Property OpenerFrameThickness As Double
    Public Property OpenerHeight As Double

    Public Property OpenerOverlap As Double
    Public Property OpenerWidth As Double
    Public Property OuterSill As Boolean

    Public Property OuterSillExtension As Double
    Public Property OuterSillProjection As Double

    Public Property OuterSillThickness As Double

    ''' <summary>
    ''' Nullable so the elevation style can stay unset instead of taking the enum's default member.
    ''' </summary>
    Public Property ParametricElevationStyle As ParametricDoorElevationStyleEnum?
    Public Property RightPanes As Integer
    Public Property RightWindowWidth As Double
    Public Property SidelightWidth As Double

    Public Property SlidingDoorDirection As SlidingDoorDirectionEnum?

#End Region

    Public Property Symbol3D As String

    Public Property ToplightHeight As Double

    Public Property Width As Double

#Region "Public Methods"

    ''' <summary>
    ''' Deserializes a whole DoorData from XML. The root element must match what XmlSerializer
    ''' expects for this type, or Deserialize throws InvalidOperationException. A null string makes
    ''' the StringReader constructor throw.
    ''' </summary>
    Public Shared Function Create(xmlString As String) As DoorData
        Dim serializer As New XmlSerializer(GetType(DoorData))

        Dim data As DoorData = Nothing

        Using reader As New StringReader(xmlString)
            data = CType(serializer.Deserialize(reader), DoorData)
        End Using

        Return data
    End Function

    ''' <summary>
    ''' Serializes this instance into a StringBuilder through a StringWriter. The StringWriter
    ''' reports UTF-16, so the XML declaration names utf-16 even though the result is an ordinary
    ''' .NET string.
    ''' </summary>
    Public Function GetXML() As String
        Dim serializedString As New StringBuilder
        Dim serializer As New XmlSerializer(GetType(DoorData))
        Dim writer As New StringWriter(serializedString)

        Using writer
            serializer.Serialize(writer, Me)
            writer.Close()
        End Using

        Return serializedString.ToString
    End Function

    ''' <summary>
    ''' Adds the left and right pane counts without validating them, so 2 and 3 give 5.
    ''' </summary>
    Public Function TotalPanes() As Integer
        Dim panes As Integer = LeftPanes + RightPanes
        Return panes
    End Function

#End Region

End Class
End Namespace
