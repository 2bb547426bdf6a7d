Imports System.Globalization
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization

Namespace Parametrics
''' <summary>
''' A named Double value with a default and an allowed range. Value starts at the default.
''' Stored through XmlSerializer as attributes; a value read back is a plain DoubleParameter.
''' </summary>
Public Class DoubleParameter
    Implements IXmlSerializable

    ''' <summary>
    ''' Used by XmlSerializer only.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Nothing here checks that defaultValue lies within minValue..maxValue or that minValue is
    ''' below maxValue; a bad range only shows when Validate runs.
    ''' </summary>
    Public Sub New(label As String, name As String, defaultValue As Double, minValue As Double, maxValue As Double)
        Me.Label = label
        Me.Name = name
        Me.DefaultValue = defaultValue
        Me.MinValue = minValue
        Me.MaxValue = maxValue
        Me.Value = defaultValue
    End Sub

    Public Property Label As String
    Public Property Name As String
    Public Property DefaultValue As Double
    Public Property MinValue As Double
    Public Property MaxValue As Double
    Public Property Value As Double

    Public Function Copy() As DoubleParameter
        ' The constructor resets Value to the default, and the With block then restores the
        ' current one. A copy of a parameter with default 900 and Value 1200 ends with Value 1200,
        ' not 900.
        Return New DoubleParameter(Label, Name, DefaultValue, MinValue, MaxValue) With {.Value = Value}
    End Function

    ''' <summary>
    ''' Invalid when Value lies outside MinValue..MaxValue; the message names the label and the range.
    ''' </summary>
    Public Function Validate() As ParameterValidationResult
        ' Both bounds are inclusive: with MinValue 400 and MaxValue 1800, a Value of 1800 is valid
        ' and 1800.5 is not.
        If Value < MinValue OrElse Value > MaxValue Then
            ' String.Format uses the current culture here, so the numbers in the message follow
            ' the user's decimal separator, unlike the XML attributes.
            Return ParameterValidationResult.Invalid(String.Format("{0} must be between {1} and {2}.", Label, MinValue, MaxValue))
        End If
        Return ParameterValidationResult.Valid
    End Function

    Public Overrides Function ToString() As String
        Return String.Format("{0}: {1}", Label, Value)
    End Function

#Region " IXmlSerializable "

    Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
        Return Nothing
    End Function

    ''' <summary>
    ''' A missing numeric attribute makes Double.Parse throw ArgumentNullException, while a missing
    ''' Label or Name comes back as Nothing.
    ''' </summary>
    Public Sub ReadXml(reader As XmlReader) Implements IXmlSerializable.ReadXml
        Label = reader.GetAttribute("Label")
        Name = reader.GetAttribute("Name")
        ' InvariantCulture matches WriteXml, so a value written as 1.5 reads back the same on any
        ' machine.
        DefaultValue = Double.Parse(reader.GetAttribute("DefaultValue"), CultureInfo.InvariantCulture)
        MinValue = Double.Parse(reader.GetAttribute("MinValue"), CultureInfo.InvariantCulture)
        MaxValue = Double.Parse(reader.GetAttribute("MaxValue"), CultureInfo.InvariantCulture)
        Value = Double.Parse(reader.GetAttribute("Value"), CultureInfo.InvariantCulture)
        ' Skip moves the reader past this element, including any end tag, so the serializer
        ' resumes at the next node; without it the reader would stay on this element.
        reader.Skip()
    End Sub

    Public Sub WriteXml(writer As XmlWriter) Implements IXmlSerializable.WriteXml
        writer.WriteAttributeString("Label", Label)
        writer.WriteAttributeString("Name", Name)
        ' The "R" round-trip format writes enough digits for Double.Parse to rebuild exactly the
        ' same Double.
        writer.WriteAttributeString("DefaultValue", DefaultValue.ToString("R", CultureInfo.InvariantCulture))
        writer.WriteAttributeString("MinValue", MinValue.ToString("R", CultureInfo.InvariantCulture))
        writer.WriteAttributeString("MaxValue", MaxValue.ToString("R", CultureInfo.InvariantCulture))
        writer.WriteAttributeString("Value", Value.ToString("R", CultureInfo.InvariantCulture))
    End Sub

#End Region
End Class
End Namespace
