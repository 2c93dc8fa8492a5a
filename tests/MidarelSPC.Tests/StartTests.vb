Imports Midarel.SPC.Entity
Imports Midarel.SPC.Manager

''' <summary>The start path: the parameters read from the files shipped with the program.</summary>
Public Class StartTests

    <Fact>
    Public Sub ParameterManagerReadsTheShippedFiles()
        Dim param As Parameter = New ParameterManager().Read()

        Assert.Empty(param.Countries)
        Assert.Equal(0, param.Constant.Coefficients(0).No)
        Assert.Contains(param.Constant.Cools.ToArray(), Function(t) t.Start = 21 AndAlso t.Outside = 35 AndAlso t.Enabled)
        Assert.Contains(param.Constant.Heats.ToArray(), Function(t) t.Start = 21 AndAlso t.Outside = 0 AndAlso t.Enabled)
        Assert.NotEmpty(param.Models)
        Assert.All(param.Models, Sub(m) Assert.NotNull(m.OldHeat60Hz))
    End Sub

End Class
