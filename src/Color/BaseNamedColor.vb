' Abstract INamedColor base storing a name and hex code; XmlInclude lets XmlSerializer handle
' NamedColor and RalColor where this base type is declared.
Option Explicit On
Imports System.Xml.Serialization

Namespace Color

<CodeAnalysis.SuppressMessage("SonarLint", "S3925")>
<XmlInclude(GetType(NamedColor))>
<XmlInclude(GetType(RalColor))>
Public MustInherit Class BaseNamedColor
    Implements INamedColor

    Public Overridable Function GetName() As String Implements INamedColor.GetName
        Return Name
    End Function

    ''' <summary>
    ''' Follows any GetName override, though NamedColor overrides ToString to return Name directly.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return GetName()
    End Function

    Public Property HexColor() As String Implements INamedColor.HexColor
    Public Property Name() As String Implements INamedColor.Name


End Class
End Namespace
