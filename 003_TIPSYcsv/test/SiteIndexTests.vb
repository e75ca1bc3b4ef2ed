Imports TIPSYcsv
Imports TIPSYcsv.modSIndex
Imports Xunit

''' <summary>
''' 003's site-index wrapper over the site-index stand-in, in this process (the runner does not
''' shadow-copy, so the library's dllmap and libsindex33.so beside TIPSYcsv.exe are found).
''' </summary>
Public Class SiteIndexTests
    ''' <summary>
    ''' GetSpecies lists the library's species with their curves and CheckCurve's line for each
    ''' (25 m at site index 25 is breast-height age 50, and total age less breast-height age is the
    ''' years to breast height); LoadAllSpeciesSIndex lists every species; a height from an age and
    ''' site index gives that site index back. The library's version is the About box's Sindex line.
    ''' </summary>
    <Fact>
    Public Sub SpeciesAndCurvesComeFromTheLibraryAndHeightGivesTheSiteIndexBack()
        GetSpecies()
        LoadAllSpeciesSIndex()
        Assert.True(SpeciesAreSINDEX)
        Assert.Equal("1.00", VersionSINDEX)
        Assert.Contains(cAllSpecies, Function(s) s.code = "FDC")
        Dim fdc As clsSiteSpecies = cSiteSpecies.First(Function(s) s.code = "FDC")
        Dim inf() As String = cCurves(fdc.NatCurveID).information.Split(vbTab(0))
        Assert.Equal("50.0000", inf(1))
        Assert.Equal("0.0000", inf(5))
        Dim y2bh As Double = calcY2BH(fdc.NatCurveID, 21.5)
        Dim ht As Double = calcHeight(fdc.NatCurveID, 21.5, 60, y2bh, eAgeType.Total)
        Assert.Equal(21.5, calcSite(fdc.NatCurveID, ht, 60, eAgeType.Total, eEstimate.Iterate), 6)
        Assert.Equal(Double.NegativeInfinity, calcSite(fdc.NatCurveID, 1.0, 60, eAgeType.Total, eEstimate.Iterate))
    End Sub
End Class
