''' <summary>
''' Adds no fields or behaviour to ForecastModelBase beyond a parameterless constructor.
''' </summary>
<Serializable()> Public Class fmBoxJenkins
    Inherits ForecastModelBase

    Sub New()
      MyBase.new()
    End Sub


End Class
