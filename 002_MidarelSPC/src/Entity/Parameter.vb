' Aggregates the program's top-level data: constants, a country list, two separate model
' collections and a Boolean flag. No XML attributes are applied, so when serialized each property
' becomes a child element named after it. With no constructor, every reference starts as Nothing
' and SecretMode as False until assigned.
Imports System.Xml.Serialization

Namespace Entity
Public Class Parameter

    Private _constant As ConstantEntity
    Public Property Constant() As ConstantEntity
        Get
            Return _constant
        End Get
        Set(value As ConstantEntity)
            _constant = value
        End Set
    End Property

    Private _countries As CountryInformationCollection
    Public Property Countries() As CountryInformationCollection
        Get
            Return _countries
        End Get
        Set(value As CountryInformationCollection)
            _countries = value
        End Set
    End Property

    Private _models As ModelCollection
    Public Property Models() As ModelCollection
        Get
            Return _models
        End Get
        Set(value As ModelCollection)
            _models = value
        End Set
    End Property

    ''' <summary>
    ''' Same type as Models but a separate list.
    ''' </summary>
    Private _others As ModelCollection
    Public Property Others() As ModelCollection
        Get
            Return _others
        End Get
        Set(value As ModelCollection)
            _others = value
        End Set
    End Property

    Private _secretMode As Boolean

    Public Property SecretMode() As Boolean
        Get
            Return _secretMode
        End Get
        Set(value As Boolean)
            _secretMode = value
        End Set
    End Property
End Class
End Namespace
