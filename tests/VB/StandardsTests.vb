Imports Talratra.Standards

Public Class StandardsTests

    ''' <summary>
    ''' Both limits are compared in mm to 6 decimal places. The helper fails if there is no table
    ''' entry for the size and code.
    ''' </summary>
    Private Shared Sub AssertFit(nominal As Double, code As String, lower As Double, upper As Double)
        Dim fit As ISOFitTolerance = Calculator.GetTolerance(nominal, code)
        Assert.NotNull(fit)
        Assert.Equal(lower, fit.LowerTolerance, 6)
        Assert.Equal(upper, fit.UpperTolerance, 6)
    End Sub

    <Fact>
    Public Sub GetToleranceGivesTheIsoLimitsOfHolesAndShafts()
        ' Upper-case codes are holes and lower-case codes are shafts: H7 at 25 mm gives 0 to
        ' +0.021, h7 mirrors it to -0.021 to 0, and g6 lies wholly below zero.
        AssertFit(25, "H7", 0, 0.021)
        AssertFit(25, "h7", -0.021, 0)
        AssertFit(25, "g6", -0.02, -0.007)
        ' 30 still lies in the range over 18 up to 30, 30.5 in the next.
        AssertFit(30, "H7", 0, 0.021)
        ' 30 mm gets the same H7 limits as 25 mm, while 30.5 mm moves to the next range and gets
        ' +0.025.
        AssertFit(30.5, "H7", 0, 0.025)
    End Sub

    <Fact>
    Public Sub GetToleranceAddsDeltaToHolesUpToTheirGrade()
        ' K and P up to IT7 take the delta of the grade (4 for IT6, 8 for IT7 at 25 mm), P8 takes none.
        AssertFit(25, "K6", -0.011, 0.002)
        ' P7 spans 0.021 (IT7 at 25 mm) and P8 spans 0.033; only the upper limit of P7 carries the
        ' delta.
        AssertFit(25, "P7", -0.035, -0.014)
        AssertFit(25, "P8", -0.055, -0.022)
    End Sub

    <Fact>
    Public Sub GetToleranceOfJsIsSymmetric()
        ' Js limits are plus and minus half the grade width: IT6, 13 µm, gives ±0.0065 and IT7, 21
        ' µm, gives ±0.0105, in either letter case.
        AssertFit(25, "js6", -0.0065, 0.0065)
        AssertFit(25, "JS7", -0.0105, 0.0105)
    End Sub

    <Fact>
    Public Sub GetToleranceOfACodeWithoutTableEntryIsNothing()
        ' An unknown letter, a grade with no entry, a missing grade and an out-of-table size (600
        ' mm) all return Nothing rather than throwing.
        Assert.Null(Calculator.GetTolerance(25, "Q7"))
        Assert.Null(Calculator.GetTolerance(25, "j9"))
        Assert.Null(Calculator.GetTolerance(25, "H"))
        Assert.Null(Calculator.GetTolerance(600, "H7"))
    End Sub

    <Fact>
    Public Sub GetThreadsHoldsM10WithItsPitchAndRunout()
        ' Single fails if there is no ISO_M entry for M10, or more than one.
        Dim m10 As Thread = Calculator.GetThreads().Single(Function(t) t.ClassId = "ISO_M" AndAlso t.Size = "M10")
        Assert.Equal(1.5, m10.TPIPitch)
        Assert.Equal(7.3, m10.Runout)
        Assert.Equal("6H", m10.ThreadClass)
        ' ClassName is localised; ToString("de") gives the German name.
        Assert.Equal("Metrisches ISO-Regelgewinde", m10.ClassName.ToString("de"))

        Dim metric As MetricThread = Calculator.GetMetricThreads()("M10")
        Assert.Equal(1.5, metric.Pitch)
        Assert.Equal(8.5, metric.CenterholeDiameter)
        Assert.Equal(7.3, metric.ThreadExpireStandard)
        ' The same list also holds inch threads, looked up here by name.
        Assert.Contains(Calculator.GetThreads(), Function(t) t.Name = "1/4-20 UNC")
    End Sub

    <Fact>
    Public Sub FastenersAndCenterHolesLoadWithTheirNames()
        Dim m10 As Fastener = Calculator.GetFasteners().Single(Function(f) f.Size = "M10")
        Assert.Equal("ISO 4762 Hexagon socket head cap screw", m10.TypeName.ToString())
        Assert.Equal("ISO", m10.ClassName.ToString("de"))
        Assert.Equal(11, m10.ShaftNormal)
        Assert.Equal("ISO_ISO4762_M10", m10.Id)

        ' Centre holes are keyed by designations such as "B 2.5x8" and "D M10"; a missing key
        ' throws.
        Assert.Equal(5.3, Calculator.GetCenterHolesShapeB()("B 2.5x8").CountersinkDiameter)
        Assert.Equal(8.5, Calculator.GetCenterHolesShapeD()("D M10").CoreDrillDiameter)
    End Sub

End Class
