Imports System.Xml.Serialization

Namespace Parametrics

    Public Class CustomRoofLanternDef
        Public Property Cost As Double
        ''' <summary>
        ''' The Custom colour (when RoofLanterns are created from the job...this contains the appropriately scaled tablet colour along with the others scaled the same ratio
        ''' </summary>
        ''' <value>Custom tablet colour in HEX format (#AB12CD)</value>
        ''' <returns>Custom tablet colour in HEX format (#AB12CD)</returns>
        Public Property CustomColour As String
        ''' <summary>
        ''' Not written to XML, so after loading this is Nothing and IsNew is False.
        ''' </summary>
        <XmlIgnoreAttribute()> Public Property ExistingRoofLanternHash As String
        ''' <summary>
        ''' Used to hide the glazing from the description - so it fits on one line
        ''' </summary>
        Public Property HideGlazingFromDescription As Boolean
        Public Property Id As Guid
        Public Property IsCostCalculated As Boolean
        <XmlIgnoreAttribute()> Public Property IsNew As Boolean
        Public Property Name As String
        Public Property RoofLanternDef As RoofLanternDef
        Public Property RoofLanternMaterial As FrameMaterialEnum
        Public Property Tolerance As Double
        Public Property UValue As Double

        ''' <summary>
        ''' Parameterless constructor for XML loading. Id stays Guid.Empty until it is read from the
        ''' file.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Each definition built this way gets a new unique Id. Other properties keep their type
        ''' defaults.
        ''' </summary>
        Public Sub New(ByVal RoofLanternDef As RoofLanternDef)
            Me.Id = System.Guid.NewGuid
            Me.RoofLanternDef = RoofLanternDef
        End Sub

    End Class
End Namespace
