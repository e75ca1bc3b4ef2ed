' Binds functions of a native site-index library and wraps them for the program. The wrapped calls
' cover listing species and curves, looking up default curves, and converting between height, age
' and site index. GetSpecies walks the library's species list and keeps only species that have at
' least one curve. For each kept species it fills one clsSiteSpecies and calls GetCurveInfo to
' attach that species' first curve's name and notes. calcHeight and calcSite take curve indices,
' such as those stored in NatCurveID and PlanCurveID, and return a height or a site index.
' SI_ERR_NO_ANS ends the species walk and also marks a species without curves.
Imports System.Runtime.InteropServices

Friend Module modSIndex

    ''' <summary>
    ''' Declare binds these by entry name with Short and Double arguments passed by value. The ByRef
    ''' Double parameters are outputs the library writes, and the Short or Integer result carries an
    ''' index or a status.
    ''' </summary>
    Declare Function Sindex_VersionNumber Lib "SINDEX33.DLL" () As Short
    Declare Function Sindex_FirstSpecies Lib "SINDEX33.DLL" () As Short
    Declare Function Sindex_NextSpecies Lib "SINDEX33.DLL" (ByVal SpeciesIndex As Short) As Short
    Declare Function Sindex_SpecUse Lib "SINDEX33.DLL" (ByVal SpeciesIndex As Short) As Short
    Declare Function Sindex_DefCurve Lib "SINDEX33.DLL" (ByVal SpeciesIndex As Short) As Short
    Declare Function Sindex_DefCurveEst Lib "SINDEX33.DLL" (ByVal SpeciesIndex As Short, ByVal EstablishmentType As Short) As Short
    Declare Function Sindex_DefGICurve Lib "SINDEX33.DLL" (ByVal SpeciesIndex As Short) As Short
    Declare Function Sindex_FirstCurve Lib "SINDEX33.DLL" (ByVal SpeciesIndex As Short) As Short
    Declare Function Sindex_NextCurve Lib "SINDEX33.DLL" (ByVal SpeciesIndex As Short, ByVal CurveIndex As Short) As Short
    Declare Function Sindex_CurveUse Lib "SINDEX33.DLL" (ByVal CurveIndex As Short) As Short
    Declare Function Sindex_HtAgeToSI Lib "SINDEX33.DLL" (ByVal CurveIndex As Short, ByVal Age As Double, ByVal AgeType As eAgeType, ByVal Height As Double, ByVal EstimateType As eEstimate, ByRef Site As Double) As Integer
    Declare Function Sindex_AgeSIToHt Lib "SINDEX33.DLL" (ByVal CurveIndex As Short, ByVal Age As Double, ByVal AgeType As eAgeType, ByVal SiteIndex As Double, ByVal BreastHeightAge As Double, ByRef Height As Double) As Integer
    Declare Function Sindex_Y2BH Lib "SINDEX33.DLL" (ByVal CurveIndex As Short, ByVal SiteIndex As Double, ByRef YrsToBreastHeight As Double) As Integer

    ''' <summary>
    ''' The string-returning entries are declared as IntPtr so the marshaller takes the native
    ''' buffer as-is instead of converting and releasing it; callers copy the text with
    ''' Marshal.PtrToStringAnsi.
    ''' </summary>
    <DllImport("SINDEX33.DLL", EntryPoint:="Sindex_SpecCode")>
    Public Function Sindex_SpecCode(ByVal SpeciesIndex As Short) As IntPtr
    End Function

    <DllImport("SINDEX33.DLL", EntryPoint:="Sindex_SpecName")>
    Public Function Sindex_SpecName(ByVal SpeciesIndex As Short) As IntPtr
    End Function

    <DllImport("SINDEX33.DLL", EntryPoint:="Sindex_CurveName")>
    Public Function Sindex_CurveName(ByVal CurveIndex As Short) As IntPtr
    End Function

    <DllImport("SINDEX33.DLL", EntryPoint:="Sindex_CurveSource")>
    Public Function Sindex_CurveSource(ByVal CurveIndex As Short) As IntPtr
    End Function

    <DllImport("SINDEX33.DLL", EntryPoint:="Sindex_CurveNotes")>
    Public Function Sindex_CurveNotes(ByVal CurveIndex As Short) As IntPtr
    End Function

    ''' <summary>
    ''' Establishment types passed to Sindex_DefCurveEst to choose the natural or the plantation
    ''' default curve of a species.
    ''' </summary>
    Public Const SI_ESTAB_NAT As Short = 0   '/* Natural, advanced establishment */
    Public Const SI_ESTAB_PLA As Short = 1   '   /* Plantation */

    ''' <summary>
    ''' Same values as eEstimate, which is the typed form Sindex_HtAgeToSI takes.
    ''' </summary>
    Public Const SI_EST_ITERATE As Short = 0   '/* Estimate site index by finding it through interactions */
    Public Const SI_EST_DIRECT As Short = 1   '/* Estimate Site Index direct from BC curve, if available */

    Enum eEstimate As Short
        Iterate = 0
        Direct = 1
    End Enum

    '/* DLL return value for error conditions */

    Public Const SI_ERR_LT13 As Short = (-1) ' /* No height in first 13 years */
    Public Const SI_ERR_GI_MIN As Short = (-2)  ' /* Individual GI less than minimum */
    Public Const SI_ERR_GI_MAX As Short = (-3)   '/* Individual GI greater than maximum */
    ''' <summary>
    ''' Besides reporting failure, this value ends the species walk in GetSpecies and marks a
    ''' species with no curve.
    ''' </summary>
    Public Const SI_ERR_NO_ANS As Short = (-4) ' /* No answer */
    Public Const SI_ERR_CURVE As Short = (-5) '/* Curve index error */
    Public Const SI_ERR_CLASS As Short = (-6) ' /* Site index class error */
    Public Const SI_ERR_FIZ As Short = (-7) '/* Field Inventory Zone error */
    Public Const SI_ERR_CODE As Short = (-8) ' /* Code error */
    Public Const SI_ERR_GI_TOT As Short = (-9)  '/* Total of all growth index values < 1.0 */
    Public Const SI_ERR_SPEC As Short = (-10) '/* Could not derive a default curve */
    Public Const SI_ERR_AGE_TYPE As Short = (-11)  '/* Age type error */
    Public Const SI_ERR_ESTAB As Short = (-12)  '/* Error in current estimation type value */

    Enum eAgeType As Short
        Total = 0
        Breast = 1
    End Enum ' /* Total age, Breast height Age */

    Friend cSiteSpecies() As clsSiteSpecies = {}
    ''' <summary>
    ''' Rebuilds SiteSpecies from scratch: ReDim to upper bound -1 gives an empty array, and each
    ''' species with a curve is appended with ReDim Preserve. Array position is not the library
    ''' index, which idx keeps; if library species 0 has no curve, species 1 lands at position 0
    ''' with idx 1.
    ''' </summary>
    Friend Sub GetSpecies(ByRef SiteSpecies() As clsSiteSpecies)
        Dim i As Short, isp As Integer
        i = Sindex_FirstSpecies()
        isp = -1
        ReDim SiteSpecies(isp)
        Do While i <> SI_ERR_NO_ANS
            If Sindex_FirstCurve(i) <> SI_ERR_NO_ANS Then
                isp += 1
                ReDim Preserve SiteSpecies(isp)
                SiteSpecies(isp) = New clsSiteSpecies
                ' Only the code is trimmed; the name keeps the library's spacing.
                SiteSpecies(isp).code = Marshal.PtrToStringAnsi(Sindex_SpecCode(i)).Trim
                SiteSpecies(isp).name = Marshal.PtrToStringAnsi(Sindex_SpecName(i))
                SiteSpecies(isp).idx = i
                ' Default curves for plantation and natural establishment, stored as returned,
                ' which may be a negative error code.
                SiteSpecies(isp).PlanCurveID = Sindex_DefCurveEst(i, SI_ESTAB_PLA)
                SiteSpecies(isp).NatCurveID = Sindex_DefCurveEst(i, SI_ESTAB_NAT)
                SiteSpecies(isp).CurveName = ""
                SiteSpecies(isp).notes = ""
                GetCurveInfo(SiteSpecies(isp))
            End If
            ' The walk also advances past skipped species, so it ends only when the library
            ' answers SI_ERR_NO_ANS.
            i = Sindex_NextSpecies(i)
        Loop

    End Sub
    ''' <summary>
    ''' Describes a species by its first listed curve, not by either default curve; a species
    ''' without curves gets the placeholder texts.
    ''' </summary>
    Friend Sub GetCurveInfo(ByRef SiteSpec As clsSiteSpecies)
        Dim i As Short
        i = Sindex_FirstCurve(SiteSpec.idx)
        If i <> SI_ERR_NO_ANS Then
            SiteSpec.CurveName = Marshal.PtrToStringAnsi(Sindex_CurveName(i))
            SiteSpec.notes = Marshal.PtrToStringAnsi(Sindex_CurveNotes(i))
        Else
            SiteSpec.CurveName = "none"
            SiteSpec.notes = "not found"
        End If
    End Sub
    ''' <summary>
    ''' SIx10 is the site index times ten, so 185 becomes 18.5. Years to breast height are computed
    ''' for that site index first and passed as the breast-height age argument, while Age is given
    ''' as total age.
    ''' </summary>
    Friend Function calcHeight(ByVal CurveIDX As Short, ByVal SIx10 As Integer, ByVal Age As Double) As Double
        Dim CalcSI As Double, CalcBA As Double, ht As Double
        CalcSI = SIx10 / 10.0
        Sindex_Y2BH(CurveIDX, CalcSI, CalcBA)
        ht = 0.0
        Sindex_AgeSIToHt(CurveIDX, Age, eAgeType.Total, CalcSI, CalcBA, ht)
        Return ht
    End Function
    ''' <summary>
    ''' Computes site index from height and age by iteration, reading Age as eAge says. A negative
    ''' status becomes Double.NegativeInfinity, which callers can test in place of a status code.
    ''' CShort throws OverflowException for curve indices outside the Short range.
    ''' </summary>
    Friend Function calcSite(ByVal CurveIDX As Integer, ByVal Height As Double, ByVal Age As Double, ByVal eAge As eAgeType) As Double
        Dim ans As Integer, calcSI As Double
        ans = Sindex_HtAgeToSI(CShort(CurveIDX), Age, eAge, Height, eEstimate.Iterate, calcSI)
        If ans < 0 Then
            Return Double.NegativeInfinity
        Else
            Return calcSI
        End If
    End Function
    ''' <summary>
    ''' One species row built by GetSpecies, holding the code and name text, library index idx, the
    ''' two default curve ids, and the first curve's name and notes.
    ''' </summary>
    Public Class clsSiteSpecies
        Friend code As String, name As String, idx As Short, CurveName As String, notes As String, NatCurveID As Short, PlanCurveID As Short
        Public Sub New()
            notes = ""
        End Sub
    End Class
End Module
