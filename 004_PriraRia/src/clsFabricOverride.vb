''' <summary>
''' A fabric override of a scenario (clsScenarioOverrides: default, floor/ceiling, wall, roof).
''' It is stored in the project file with the scenario, so it must stay serializable.
''' </summary>
<Serializable()> _
Public Class clsFabricOverride

End Class
