' Gathers countries, constants and models into one Parameter entity, with each part read or
' written by its own manager. Both Read and Write handle the parts in that order. If one Write
' fails, the parts saved before it stay saved.
Namespace Manager
Public Class ParameterManager

    Public Function Read() As SPC.Entity.Parameter
        Dim entity As New SPC.Entity.Parameter

        Dim countryInformationManager As New CountryInformationManager
        entity.Countries = countryInformationManager.Read()

        Dim constantManager As New ConstantManager
        entity.Constant = constantManager.Read()

        Dim modelManager As New ModelManager
        ' Uses ModelManager's default path, so whether models are stored encrypted depends on that
        ' setting's extension.
        entity.Models = modelManager.Read()

        Return entity
    End Function

    Public Sub Write(ByVal entity As SPC.Entity.Parameter)
        Dim countryInformationManager As New CountryInformationManager
        countryInformationManager.Write(entity.Countries)

        Dim constantManager As New ConstantManager
        constantManager.Write(entity.Constant)

        Dim modelManager As New ModelManager
        modelManager.Write(entity.Models)
    End Sub
End Class
End Namespace
