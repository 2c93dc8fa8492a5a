' Root wrapper that reads and writes a country list as an ArrayOfCountry element with each Country
' directly inside it, because XmlElement on a collection drops the wrapping array element. A new
' instance starts with an empty list.
Imports System.Xml.Serialization

Namespace Entity
<XmlRoot("ArrayOfCountry")> _
Public Class CountryCompatibleEntity

    Private _countries As CountryInformationCollection
    <XmlElement("Country", GetType(CountryInformationEntity))> _
    Public Property Countries() As CountryInformationCollection
        Get
            Return _countries
        End Get
        Set(value As CountryInformationCollection)
            _countries = value
        End Set
    End Property
    Public Sub New()
        Me.New(New CountryInformationCollection)
    End Sub
    Public Sub New(countries As CountryInformationCollection)
        _countries = countries
    End Sub
End Class
End Namespace
