Imports VisualPVTCore

Public Class CoreTests
    <Fact>
    Public Sub ConvertsWithOffsets()
        UnitsConverter.RestoreDefaultUnits()
        Assert.Equal(212.0, unitsTemp_.Convert("°C", "°F", 100), 6)
    End Sub
End Class
