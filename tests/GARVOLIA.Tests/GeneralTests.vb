''' <summary>
''' Checks AircraftGroup's band edges: 48.9 falls in group 1, the values 49, 79, 118, 171 and 214
''' already belong to groups 2 to 6, and NaN falls in group 6.
''' </summary>
Public Class GeneralTests

    <Fact>
    Public Sub AircraftGroupBandEdgesAreExclusive()
        Assert.Equal(1, General.AircraftGroup(48.9))
        Assert.Equal(2, General.AircraftGroup(49))
        Assert.Equal(3, General.AircraftGroup(79))
        Assert.Equal(4, General.AircraftGroup(118))
        Assert.Equal(5, General.AircraftGroup(171))
        Assert.Equal(6, General.AircraftGroup(214))
        Assert.Equal(6, General.AircraftGroup(Single.NaN))
    End Sub

End Class
