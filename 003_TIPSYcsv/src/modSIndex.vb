' Wraps the native site-index library (sindex33.dll) to build in-memory tables of species and
' growth curves, and to compute height, site index, age and years to breast height. GetSpecies
' must run first. It fills cSiteSpecies, whose slot 0 is a "none" placeholder, and through
' GetCurveInfo and GetCurve it fills cCurves and cGICurves; every clsSpecCurve lookup reads these
' tables. The all-species list comes either from a tab-separated file (LoadAllSpecies) or from the
' library (LoadAllSpeciesSIndex), and each entry holds a 2x2 grid of curve choices by regeneration
' type and coast/interior location. GetSeedlings then links seedling rows by code to both species
' lists. The calc functions turn any library error into negative infinity, and Option Compare Text
' makes the = and <> string tests here case-insensitive.
Option Compare Text
Imports TIPSYcsv.modSIndex.eEstimate
Imports TIPSYcsv.modSIndex.eAgeType
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Module modSIndex
    Friend Const tab As Char = vbTab
    Friend Const nl As String = vbCrLf

    ''' <summary>
    ''' GetSpecies sets this to the library's version number divided by 100 with two decimals, so a
    ''' raw 312 becomes "3.12".
    ''' </summary>
    Friend VersionSINDEX As String = ""

    ''' <summary>
    ''' Passed to Sindex_DefCurveEst as the establishment type, and used as the first index of
    ''' clsAllSpecies.cSpecCurve (0 natural, 1 planted).
    ''' </summary>
    Enum eRegen As Short
        Natural
        Planted
    End Enum
    ''' <summary>
    ''' The order matches the second index of cSpecCurve as LoadAllSpecies fills it (0 coast, 1
    ''' interior).
    ''' </summary>
    Enum eLocation
        Coast
        Interior
        Both
    End Enum
    ''' <summary>
    ''' Passed to the library to say whether an age is total or breast-height age.
    ''' </summary>
    Enum eAgeType As Short
        Total
        Breast
    End Enum
    ''' <summary>
    ''' Passed to Sindex_HtAgeToSI; sEstimate lists display names in the same order, so
    ''' sEstimate(eEst) gives the matching name.
    ''' </summary>
    Enum eEstimate As Short
        Iterate
        Direct
    End Enum
    Friend sEstimate() As String = New String() {"Iterate", "Direct"}

    ''' <summary>
    ''' Rows built by GetSeedlings; height holds the file value divided by 100, and age is 1 only
    ''' when that height is nonzero.
    ''' </summary>
    Class clsSeedlings
        Friend code As String
        Friend name As String
        Friend height As Double
        Friend age As Double
    End Class
    ''' <summary>
    ''' Rebuilt from scratch on every GetSeedlings call.
    ''' </summary>
    Friend cSeedling() As clsSeedlings = New clsSeedlings() {}

    ''' <summary>
    ''' One entry per library species that has at least one curve, built by GetSpecies. idx keeps
    ''' the library species index, Curves lists the library curve indexes, and GIcurve points into
    ''' cGICurves.
    ''' </summary>
    Class clsSiteSpecies
        Friend code As String
        Friend name As String
        Friend cSeedling As clsSeedlings = Nothing
        Friend Curves() As Integer = New Integer() {}
        Friend Scanned As Boolean
        Friend ConvertToSpeciesIdx() As Integer
        Friend GIcurve As clsGICurve
        ''' <summary>
        ''' Library species index, which differs from the entry's slot in cSiteSpecies because
        ''' species without curves are skipped.
        ''' </summary>
        Friend idx As Short
        Friend NatCurveID As Short
        Friend PlanCurveID As Short

        Sub New()
            Scanned = False
            ConvertToSpeciesIdx = {}
            GIcurve = Nothing
        End Sub
        Public Overrides Function ToString() As String
            Return Me.code & " - " & Me.name
        End Function
    End Class
    ''' <summary>
    ''' Slot 0 holds a placeholder with an empty code, so lookups by library index start at 1.
    ''' </summary>
    Friend cSiteSpecies() As clsSiteSpecies = New clsSiteSpecies() {}
    ''' <summary>
    ''' cSpecCurve is indexed (regen, location). Only LoadAllSpeciesSIndex sets isDesignedFor and
    ''' isDifferent; both loaders set bIntCst and bNatPla.
    ''' </summary>
    Class clsAllSpecies
        Friend code As String
        Friend name As String
        Friend cSeedling As clsSeedlings = Nothing
        Friend isDesignedFor As Boolean = False
        Friend isDifferent As Boolean = True
        Friend bNatPla As Boolean = False
        Friend bIntCst As Boolean = False
        ''' <summary>
        ''' Declared bounds of 1 give indexes 0 and 1 in each dimension, so the grid has four cells.
        ''' </summary>
        Friend cSpecCurve(1, 1) As clsSpecCurve
        Public Overrides Function ToString() As String
            Return Me.code & " - " & Me.name
        End Function
    End Class
    Friend cAllSpecies() As clsAllSpecies = New clsAllSpecies() {}

    ''' <summary>
    ''' This module sets it to True only at the end of LoadAllSpeciesSIndex and never sets it back.
    ''' </summary>
    Friend SpeciesAreSINDEX As Boolean = False
    ''' <summary>
    ''' Resolves a "species:curve:GIcurve" text into a site species, a height curve and a
    ''' growth-intercept curve. textEntered keeps what was typed, and textActual holds the resolved
    ''' triple with real curve indexes.
    ''' </summary>
    Class clsSpecCurve
        Friend textEntered As String = ""
        Friend textActual As String = ""
        Friend sSpecies As String = ""
        Friend cSpec As clsSiteSpecies = Nothing
        Friend sCurve As String = ""
        Friend cCurv As clsCurve = Nothing
        Friend sGICurve As String = ""
        Friend cGI As clsCurve = Nothing
        ''' <summary>
        ''' Looks up a library species index in cSiteSpecies, past the placeholder in slot 0, so
        ''' GetSpecies must have filled cSiteSpecies and cCurves first.
        ''' </summary>
        Sub New(ByVal idx As Integer, ByVal eRgn As eRegen)
            Dim j As Integer
            ' Starts at 1 to skip the placeholder; if no entry has this index, cSpec stays
            ' Nothing.
            For j = 1 To cSiteSpecies.GetUpperBound(0)
                If cSiteSpecies(j).idx = idx Then
                    Me.cSpec = cSiteSpecies(j)
                    Me.sSpecies = Me.cSpec.code
                    Exit For
                End If
            Next
            ' With no curve number given, the species' library default for the regeneration type
            ' is used.
            If (eRgn = eRegen.Natural) Then
                Me.cCurv = cCurves(Me.cSpec.NatCurveID)
            Else
                Me.cCurv = cCurves(Me.cSpec.PlanCurveID)
            End If
            Me.sCurve = Me.cCurv.cidx.ToString()
            If (Not Me.cSpec Is Nothing) Then
                Me.cGI = Me.cSpec.GIcurve.cCurve
                If (Not Me.cGI Is Nothing) Then
                    Me.sGICurve = Me.cGI.cidx.ToString()
                End If
            End If
            ' Records the resolved triple, for example "AB:12:40". The two curve texts are then
            ' cleared so that ToString and later comparisons treat both curves as defaults and not
            ' as explicit choices.
            Me.textActual = Me.sSpecies & ":" & Me.sCurve & ":" & Me.sGICurve
            Me.sCurve = ""
            Me.sGICurve = ""
        End Sub
        ''' <summary>
        ''' Builds from typed text; defaultcode is used when the typed text is empty. LoadAllSpecies
        ''' passes the coast-natural column as that default.
        ''' </summary>
        Sub New(ByVal code As String, ByVal defaultcode As String, ByVal eRgn As eRegen, ByVal eLoc As eLocation)
            Dim num As Integer
            Dim sCodes() As String
            Dim i As Integer

            Me.textEntered = code
            If code = "" Then
                code = defaultcode
            End If

            ' Appending "::" guarantees that Split yields at least three parts: "AB" gives
            ' {"AB","",""} and "AB:12" gives {"AB","12","",""}.
            code = code.Trim & "::"
            sCodes = code.Split(":"c)

            ' An empty species code leaves every curve field unset and textActual empty.
            If sCodes(0) = "" Then Return

            ' The case-insensitive match can never hit the placeholder, because its code is empty
            ' and sCodes(0) is not.
            For i = 0 To cSiteSpecies.GetUpperBound(0)
                If (String.Compare(sCodes(0), cSiteSpecies(i).code, True) <> 0) Then
                Else
                    Me.cSpec = cSiteSpecies(i)
                    Me.sSpecies = Me.cSpec.code
                    Exit For
                End If
            Next

            ' For an unknown species, cCurv and cGI stay Nothing and textActual stays empty.
            If (Me.cSpec Is Nothing) Then
                Exit Sub
            End If
            ' An empty or non-numeric curve part selects the regeneration default, and sCurve
            ' stays empty to mark it as a default.
            If sCodes(1) = "" OrElse Not IsNumeric(sCodes(1)) Then
                If (eRgn = eRegen.Natural) Then
                    Me.cCurv = cCurves(Me.cSpec.NatCurveID)
                Else
                    Me.cCurv = cCurves(Me.cSpec.PlanCurveID)
                End If
                Me.sCurve = ""
            Else
                ' Text passes through Double before Int32, so "12.6" becomes 13; Convert.ToInt32
                ' rounds halves to even, so "12.5" becomes 12.
                num = Convert.ToInt32(Convert.ToDouble(sCodes(1)))
                ' A number outside the loaded curve range leaves cCurv Nothing; an in-range slot
                ' never filled by GetCurve still gives Nothing.
                If (num > -1 And num <= cCurves.GetUpperBound(0)) Then
                    Me.cCurv = cCurves(num)
                    Me.sCurve = num.ToString()
                Else
                    Me.sCurve = ""
                End If
            End If
            ' The default GI curve comes from the species' GIcurve; for species without one, that
            ' is cGICurves(0), whose curve is Nothing.
            If sCodes(2) = "" OrElse Not IsNumeric(sCodes(2)) Then
                Me.cGI = Me.cSpec.GIcurve.cCurve
                Me.sGICurve = ""
            Else
                num = Convert.ToInt32(Convert.ToDouble(sCodes(2)))
                If (num > -1 And num <= cCurves.GetUpperBound(0)) Then
                    Me.cGI = cCurves(num)
                ElseIf num = -1 Then
                    Me.sGICurve = "-1"
                Else
                    Me.sGICurve = ""
                End If
            End If
            ' Whenever a GI curve was resolved, by default or explicitly, its index replaces
            ' sGICurve. Typing "AB" whose default GI curve is 40 therefore gives textActual
            ' "AB::40".
            If (Not Me.cGI Is Nothing) Then
                Me.sGICurve = Me.cGI.cidx.ToString()
            End If
            Me.textActual = Me.sSpecies & ":" & Me.sCurve & ":" & Me.sGICurve
        End Sub
        ''' <summary>
        ''' Shows the explicit curve number; after a default curve it shows only the species and a
        ''' trailing " - ".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.sSpecies & " - " & Me.sCurve
        End Function
    End Class

    ''' <summary>
    ''' Reads a tab-separated seedling file whose first line is treated as a header. It then links
    ''' each species in both lists to the first seedling row with the same code, ignoring case.
    ''' </summary>
    Sub GetSeedlings(ByVal filename As String)
        Dim i As Integer
        Dim s As String
        cSeedling = {}
        If IO.File.Exists(filename) Then
            Dim lines() As String = IO.File.ReadAllLines(filename)
            For i = 1 To lines.GetUpperBound(0)
                s = lines(i).Trim
                ' Lines beginning with an apostrophe are comments.
                If s.StartsWith("'") Then Continue For
                Dim r() As String = s.Split(tab)
                ' Rows with fewer than three columns are ignored.
                If r.GetUpperBound(0) > 1 Then
                    ReDim Preserve cSeedling(cSeedling.GetUpperBound(0) + 1)
                    cSeedling(cSeedling.GetUpperBound(0)) = New clsSeedlings
                    cSeedling(cSeedling.GetUpperBound(0)).code = r(0).Trim
                    cSeedling(cSeedling.GetUpperBound(0)).name = r(1).Trim
                    cSeedling(cSeedling.GetUpperBound(0)).height = 0
                    ' On a parse failure TryParse writes 0, so an unreadable height behaves like a
                    ' zero height.
                    Double.TryParse(r(2).Trim, cSeedling(cSeedling.GetUpperBound(0)).height)
                    ' A nonzero height is divided by 100, so 35 becomes 0.35, and the age is set
                    ' to 1; a zero height leaves the age at 0.
                    If cSeedling(UBound(cSeedling)).height <> 0 Then
                        cSeedling(UBound(cSeedling)).height /= 100
                        cSeedling(UBound(cSeedling)).age = 1
                    End If
                End If
            Next
        End If
        ' Each species' seedling link is cleared first, so species with no matching row end with
        ' Nothing rather than an older row.
        For i = 0 To cSiteSpecies.GetUpperBound(0)
            cSiteSpecies(i).cSeedling = Nothing
            For j As Integer = 0 To cSeedling.GetUpperBound(0)
                If String.Compare(cSeedling(j).code, cSiteSpecies(i).code, True) = 0 Then
                    cSiteSpecies(i).cSeedling = cSeedling(j)
                    Exit For
                End If
            Next
        Next

        For i = 0 To cAllSpecies.GetUpperBound(0)
            cAllSpecies(i).cSeedling = Nothing
            For j As Integer = 0 To cSeedling.GetUpperBound(0)
                If String.Compare(cSeedling(j).code, cAllSpecies(i).code, True) = 0 Then
                    cAllSpecies(i).cSeedling = cSeedling(j)
                    Exit For
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Builds cAllSpecies from a tab-separated file with no header skip. The columns are code,
    ''' name, then up to four curve texts: coast natural, interior natural, coast planted, interior
    ''' planted. cSiteSpecies and cCurves must already be filled, because each clsSpecCurve resolves
    ''' against them.
    ''' </summary>
    Sub LoadAllSpecies(ByVal filename As String)
        Dim s As String
        cAllSpecies = {}
        If IO.File.Exists(filename) Then
            For Each s In IO.File.ReadAllLines(filename)
                s = s.Trim
                If s.StartsWith("'") Then Continue For
                Dim r() As String = s.Split(tab)
                If r.GetUpperBound(0) > 1 Then
                    ReDim Preserve cAllSpecies(cAllSpecies.GetUpperBound(0) + 1)
                    cAllSpecies(cAllSpecies.GetUpperBound(0)) = New clsAllSpecies
                    With cAllSpecies(cAllSpecies.GetUpperBound(0))
                        .code = r(0)
                        .name = r(1)
                        ' Missing trailing columns become empty strings, so the indexes below are
                        ' always valid.
                        Dim x(3) As String
                        For i As Integer = 0 To 3
                            If r.GetUpperBound(0) >= (2 + i) Then
                                x(i) = r(2 + i)
                            Else
                                x(i) = ""
                            End If
                        Next
                        ' bIntCst is True only when an interior natural text is given, and bNatPla
                        ' only when a coast planted text is given.
                        .bIntCst = True
                        .bNatPla = True
                        If x(1) = "" Then
                            .bIntCst = False
                        End If
                        If x(2) = "" Then
                            .bNatPla = False
                        End If
                        ' Every cell falls back to the coast natural text when its own text is
                        ' blank; the regeneration argument then picks that species' natural or
                        ' planted default curve.
                        .cSpecCurve(0, 0) = New clsSpecCurve(x(0), x(0), eRegen.Natural, eLocation.Coast)
                        .cSpecCurve(0, 1) = New clsSpecCurve(x(1), x(0), eRegen.Natural, eLocation.Interior)
                        .cSpecCurve(1, 0) = New clsSpecCurve(x(2), x(0), eRegen.Planted, eLocation.Coast)
                        ' The interior planted cell falls back to the interior natural text, or to
                        ' the coast natural text when that is also blank.
                        If x(1) = "" Then
                            x(1) = x(0)
                        End If
                        .cSpecCurve(1, 1) = New clsSpecCurve(x(3), x(1), eRegen.Planted, eLocation.Interior)
                    End With
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Builds cAllSpecies from every library species, including those with no curves of their own,
    ''' by remapping those to a coast and an interior species. cSiteSpecies must already be filled,
    ''' because the index-based clsSpecCurve constructor searches it.
    ''' </summary>
    Sub LoadAllSpeciesSIndex()
        Dim si As Short
        cAllSpecies = {}

        si = Sindex_FirstSpecies()
        Do While si <> modSIndex.SI_ERR_NO_ANS
            ReDim Preserve cAllSpecies(cAllSpecies.GetUpperBound(0) + 1)
            cAllSpecies(cAllSpecies.GetUpperBound(0)) = New clsAllSpecies
            With cAllSpecies(cAllSpecies.GetUpperBound(0))
                .code = PtrToStringAnsi(Sindex_SpecCode(si)).Trim
                .name = PtrToStringAnsi(Sindex_SpecName(si)).Trim
                Dim x(1) As String, z1 As Short = si, z2 As Short = si

                ' A species with its own curves uses itself for both locations, and only its coast
                ' cell shows a code.
                If Sindex_FirstCurve(si) <> modSIndex.SI_ERR_NO_ANS Then
                    .isDesignedFor = True

                    z1 = si
                    z2 = si

                    x(0) = .code
                    x(1) = ""
                Else
                    .isDesignedFor = False

                    ' 'C' and 'I' ask the library for the coast and the interior replacement
                    ' species; the codes of those species become the displayed texts.
                    z1 = Sindex_SpecRemap(.code, "C"c)
                    z2 = Sindex_SpecRemap(.code, "I"c)

                    x(0) = PtrToStringAnsi(Sindex_SpecCode(z1)).Trim
                    x(1) = PtrToStringAnsi(Sindex_SpecCode(z2)).Trim

                    ' When both locations remap to the same species, the interior text is blanked
                    ' so only one code shows.
                    If (x(0) = x(1)) Then x(1) = ""

                End If


                .cSpecCurve(0, 0) = New clsSpecCurve(z1, eRegen.Natural)
                .cSpecCurve(0, 1) = New clsSpecCurve(z2, eRegen.Natural)
                .cSpecCurve(1, 0) = New clsSpecCurve(z1, eRegen.Planted)
                .cSpecCurve(1, 1) = New clsSpecCurve(z2, eRegen.Planted)

                ' bIntCst is True when coast and interior natural resolve to different triples,
                ' and bNatPla when either location resolves differently for natural and planted.
                .bIntCst = Not (.cSpecCurve(0, 0).textActual = .cSpecCurve(0, 1).textActual)
                .bNatPla = (.cSpecCurve(0, 0).textActual <> .cSpecCurve(1, 0).textActual) Or (.cSpecCurve(0, 1).textActual <> .cSpecCurve(1, 1).textActual)

                ' The display texts are overwritten after the flags are computed; the planted
                ' cells show nothing.
                .cSpecCurve(0, 0).textEntered = x(0)
                .cSpecCurve(0, 1).textEntered = x(1)
                .cSpecCurve(1, 0).textEntered = ""
                .cSpecCurve(1, 1).textEntered = ""
                ' isDifferent is False when the resolved coast species code begins with this
                ' species' code. "AB" resolving to "ABC" counts as the same, and "AB" resolving to
                ' "XY" counts as different.
                .isDifferent = Not (.cSpecCurve(0, 0).cSpec.code.StartsWith(.code))

            End With
            si = Sindex_NextSpecies(si)
        Loop
        SpeciesAreSINDEX = True
    End Sub

    ''' <summary>
    ''' Slot 0 is an entry with no species and no curve, shared by every species that has no GI
    ''' curve.
    ''' </summary>
    Friend cGICurves() As clsGICurve = New clsGICurve() {}
    ''' <summary>
    ''' ToString shows "- none - " for the shared empty entry and the curve name otherwise.
    ''' </summary>
    Class clsGICurve
        Friend cSpecies As clsSiteSpecies
        Friend cCurve As clsCurve
        Public Sub New(ByVal cs As clsSiteSpecies, ByVal cc As clsCurve)
            Me.cSpecies = cs
            Me.cCurve = cc
        End Sub
        Public Overrides Function ToString() As String
            If (Me.cSpecies Is Nothing) Then
                Return "- none - "
            Else
                Return Me.cCurve.CurveName
            End If
        End Function
    End Class

    ''' <summary>
    ''' One per library curve index, kept in cCurves at the slot equal to cidx. SISpecIDX is the
    ''' cSiteSpecies slot of the first species that loaded the curve. The four flags come from
    ''' Sindex_CurveUse bits, and information holds the CheckCurve result row.
    ''' </summary>
    Class clsCurve
        Friend cidx As Short
        Friend CurveName As String = ""
        Friend Notes As String = ""
        Friend Source As String = ""
        Friend information As String = ""
        Friend SISpecIDX As Integer = -1
        Friend ht As Boolean = False
        Friend si As Boolean = False
        Friend y2bh As Boolean = False
        Friend siGI As Boolean = False

        Public Overrides Function ToString() As String
            Return Me.CurveName & "(" & cidx.ToString & ")"
        End Function
    End Class
    ''' <summary>
    ''' A sparse table indexed by library curve index; slots for indexes never loaded stay Nothing.
    ''' </summary>
    Friend cCurves() As clsCurve = New clsCurve() {}

    ''' <summary>
    ''' Builds cSiteSpecies and cGICurves from the library and loads every curve of each kept
    ''' species into cCurves.
    ''' </summary>
    Sub GetSpecies()

        cGICurves = {New clsGICurve(Nothing, Nothing)}

        VersionSINDEX = (Sindex_VersionNumber() / 100).ToString("0.00")
        Dim i As Short, x As Integer
        ' x starts at -1 and is raised to 0, so the placeholder takes slot 0 and real species
        ' start at 1.
        i = Sindex_FirstSpecies()
        x = -1
        x += 1
        ReDim cSiteSpecies(x)
        cSiteSpecies(x) = New clsSiteSpecies
        cSiteSpecies(x).code = ""
        cSiteSpecies(x).name = "none -"
        Do While (i <> modSIndex.SI_ERR_NO_ANS)
            ' Only species with at least one curve are kept.
            If Sindex_FirstCurve(i) <> modSIndex.SI_ERR_NO_ANS Then
                x += 1
                ReDim Preserve cSiteSpecies(x)
                cSiteSpecies(x) = New clsSiteSpecies
                With cSiteSpecies(x)
                    .code = PtrToStringAnsi(Sindex_SpecCode(i)).Trim
                    .name = PtrToStringAnsi(Sindex_SpecName(i))
                    .idx = i

                    ' Default curves per regeneration type; clsSpecCurve uses these when no curve
                    ' number is given.
                    .PlanCurveID = Sindex_DefCurveEst(i, eRegen.Planted)
                    .NatCurveID = Sindex_DefCurveEst(i, eRegen.Natural)

                    ' Runs after .idx is set, because GetCurveInfo reads cSiteSpecies(x).idx.
                    GetCurveInfo(x)
                End With
            End If
            i = Sindex_NextSpecies(i)
        Loop
    End Sub

    ''' <summary>
    ''' Records a species' curve list, loads each curve into cCurves and attaches the species' GI
    ''' curve.
    ''' </summary>
    Sub GetCurveInfo(ByVal cnt As Integer)
        Dim c As Short
        Dim i As Short
        Dim z As Integer
        With cSiteSpecies(cnt)
            c = Sindex_DefCurve(.idx)
            z = Sindex_DefGICurve(.idx)
            i = Sindex_FirstCurve(.idx)
            ' Any negative GI result collapses to -1, meaning the species has no GI curve.
            If z < 0 Then z = -1
            Do While (i <> modSIndex.SI_ERR_NO_ANS)
                ReDim Preserve .Curves(.Curves.GetUpperBound(0) + 1)
                .Curves(.Curves.GetUpperBound(0)) = i
                ' GetCurve fills cCurves(i) here; the later cCurves(z) read depends on z being a
                ' curve loaded by this loop or by an earlier species.
                GetCurve(i, cnt)
                i = Sindex_NextCurve(.idx, i)
            Loop

            ' Each species with a GI curve gets its own new cGICurves entry, even when another
            ' species shares the same curve.
            If z <> -1 Then
                ReDim Preserve cGICurves(cGICurves.GetUpperBound(0) + 1)
                cGICurves(cGICurves.GetUpperBound(0)) = New clsGICurve(cSiteSpecies(cnt), cCurves(z))
                .GIcurve = cGICurves(cGICurves.GetUpperBound(0))
            Else
                .GIcurve = cGICurves(0)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Creates a clsCurve for a library curve index the first time that index is seen.
    ''' </summary>
    Private Sub GetCurve(ByVal cidx As Short, ByVal cnt As Integer)
        Dim i As Short
        ' Grows the table so the library index can be used directly; from upper bound 5, curve 9
        ' leaves slots 6 to 8 as Nothing.
        If cidx > cCurves.GetUpperBound(0) Then
            ReDim Preserve cCurves(cidx)
        End If
        ' A curve already loaded by an earlier species is left as is, so its SISpecIDX keeps the
        ' first species.
        If cCurves(cidx) Is Nothing Then
            cCurves(cidx) = New clsCurve
            With cCurves(cidx)
                .CurveName = PtrToStringAnsi(Sindex_CurveName(cidx))
                .Notes = PtrToStringAnsi(Sindex_CurveNotes(cidx))
                .Source = PtrToStringAnsi(Sindex_CurveSource(cidx))
                .cidx = cidx
                .SISpecIDX = cnt
                ' Bit flags: a value of 5 sets ht and y2bh True and leaves si and siGI False.
                i = Sindex_CurveUse(cidx)
                .ht = ((i And 1) = 1)
                .si = ((i And 2) = 2)
                .y2bh = ((i And 4) = 4)
                .siGI = ((i And 8) = 8)

                ' Runs the fixed diagnostic row for this curve as it is loaded.
                .information = CheckCurve(cidx)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Indexed by the absolute value of a library error code, so -4 maps to "NO_ANS" and 0 maps to
    ''' "".
    ''' </summary>
    Private ErrMsg() As String = New String() _
    {"", "LT13", "GI_MIN", "GI_MAX", "NO_ANS", "CURVE", "CLASS", "FIZ", "CODE", "GI_TOT", "SPEC", "AGE_TYPE", "ESTAB"}

    Public Const SI_ERR_LT13 As Short = -1
    Public Const SI_ERR_GI_MIN As Short = -2
    Public Const SI_ERR_GI_MAX As Short = -3
    Public Const SI_ERR_NO_ANS As Short = -4
    Public Const SI_ERR_CURVE As Short = -5
    Public Const SI_ERR_CLASS As Short = -6
    Public Const SI_ERR_FIZ As Short = -7
    Public Const SI_ERR_CODE As Short = -8
    Public Const SI_ERR_GI_TOT As Short = -9
    Public Const SI_ERR_SPEC As Short = -10
    Public Const SI_ERR_AGE_TYPE As Short = -11
    Public Const SI_ERR_ESTAB As Short = -12

    ''' <summary>
    ''' Converts a breast-height age to total age on the given curve. A negative library status
    ''' returns negative infinity, which is the error marker for all calc functions here.
    ''' </summary>
    Function calcAgeTotal(ByVal CurveIDX As Integer, ByVal BreastHeightAge As Double, ByVal YrsToBreastHeight As Double) As Double
        Dim i As Integer
        Dim age As Double
        i = Sindex_AgeToAge(CurveIDX, BreastHeightAge, eAgeType.Breast, YrsToBreastHeight, age, eAgeType.Total)
        If (i < 0) Then
            calcAgeTotal = Double.NegativeInfinity
        Else
            calcAgeTotal = age
        End If
    End Function
    ''' <summary>
    ''' Reverse of calcAgeTotal: total age to breast-height age, with negative infinity on a library
    ''' error.
    ''' </summary>
    Function calcAgeBreastHeight(ByVal CurveIDX As Integer, ByVal TotalAge As Double, ByVal YrsToBreastHeight As Double) As Double
        Dim i As Integer
        Dim bhage As Double
        i = Sindex_AgeToAge(CurveIDX, TotalAge, eAgeType.Total, YrsToBreastHeight, bhage, eAgeType.Breast)
        If (i < 0) Then
            calcAgeBreastHeight = Double.NegativeInfinity
        Else
            calcAgeBreastHeight = bhage
        End If
    End Function

    ''' <summary>
    ''' Years to breast height for a site index; negative infinity on a library error.
    ''' </summary>
    Function calcY2BH(ByVal CurveIDX As Integer, ByVal SI As Double) As Double
        Dim year As Double
        Dim x As Integer

        x = Sindex_Y2BH(CurveIDX, SI, year)
        If (x < 0) Then
            calcY2BH = Double.NegativeInfinity
        Else
            calcY2BH = year
        End If
    End Function

    ''' <summary>
    ''' UseBH tells the library whether Age is a total or a breast-height age.
    ''' </summary>
    Function calcHeight(ByVal CurveIDX As Integer, ByVal SI As Double, ByVal Age As Double, ByVal YrsToBreastHeight As Double, ByVal UseBH As eAgeType) As Double
        Dim i As Integer
        Dim h As Double = 0
        i = Sindex_AgeSIToHt(CurveIDX, Age, UseBH, SI, YrsToBreastHeight, h)
        If (i < 0) Then
            calcHeight = Double.NegativeInfinity
        Else
            calcHeight = h
        End If
    End Function

    ''' <summary>
    ''' Like calcHeight, but also passes a seedling age and height through to the library; both
    ''' default to 0.
    ''' </summary>
    Function calcHeightSmooth(ByVal CurveIDX As Integer, ByVal SI As Double, ByVal Age As Double, ByVal YrsToBreastHeight As Double, ByVal UseBH As eAgeType, _
        Optional ByVal SeedlingAge As Double = 0, Optional ByVal SeedlingHeight As Double = 0) As Double
        Dim i As Integer
        Dim h As Double = 0
        i = Sindex_AgeSIToHtSmooth(CurveIDX, Age, UseBH, SI, YrsToBreastHeight, SeedlingAge, SeedlingHeight, h)
        If (i < 0) Then
            calcHeightSmooth = Double.NegativeInfinity
        Else
            calcHeightSmooth = h
        End If
    End Function
    ''' <summary>
    ''' The library writes the target site index into siO. An error is signalled by a negative
    ''' status, or by siO equal to the NO_ANS (-4) or SPEC (-10) code, and all three give negative
    ''' infinity.
    ''' </summary>
    Function calcConvertSite(ByVal SpeciesIDX As Integer, ByVal SiteIndex As Double, ByVal TargetSpeciesIDX As Integer) As Double
        Dim i As Integer = 0
        Dim siO As Double
        i = Sindex_SIToSI(SpeciesIDX, SiteIndex, TargetSpeciesIDX, siO)
        If (siO = modSIndex.SI_ERR_NO_ANS) Then
            Return Double.NegativeInfinity
        End If
        If (siO = SI_ERR_SPEC) Then
            Return Double.NegativeInfinity
        End If
        If (i < 0) Then
            Return Double.NegativeInfinity
        End If
        Return siO
    End Function
    ''' <summary>
    ''' eEst selects the library's estimation method; the age type is given by UseBH.
    ''' </summary>
    Function calcSite(ByVal CurveIDX As Integer, ByVal Height As Double, ByVal Age As Double, ByVal UseBH As eAgeType, ByVal eEst As eEstimate) As Double
        Dim i As Integer
        Dim si As Double
        i = Sindex_HtAgeToSI(CurveIDX, Age, UseBH, Height, eEst, si)
        If (i < 0) Then
            calcSite = Double.NegativeInfinity
        Else
            calcSite = si
        End If
    End Function

    ''' <summary>
    ''' Age at which the curve reaches Height for the site index; UseBH selects the kind of age
    ''' returned.
    ''' </summary>
    Function calcAge(ByVal CurveIDX As Integer, ByVal SI As Double, ByVal Height As Double, ByVal YrsToBreastHeight As Double, ByVal UseBH As eAgeType) As Double
        Dim i As Integer
        Dim age As Double
        i = Sindex_HtSIToAge(CurveIDX, Height, UseBH, SI, YrsToBreastHeight, age)
        If (i < 0) Then
            calcAge = Double.NegativeInfinity
        Else
            calcAge = age
        End If
    End Function

    ''' <summary>
    ''' Builds a tab-separated diagnostic row for a curve at height 25 and site index 25. The fields
    ''' are years to breast height, breast-height age, total age, and total age at 1.3. Any nonzero
    ''' status, including a positive one, writes its ErrMsg name instead of a number, and the row
    ''' then ends with "error" after those four fields.
    ''' </summary>
    Private Function CheckCurve(ByVal CurveIDX As Integer) As String
        Dim x As Integer = 0
        Dim h, q, y2bh As Double
        Dim ba, ta, ta13 As Double
        Dim result As String = ""
        Dim err As Boolean = False

        h = 25
        q = 25
        y2bh = 10.5
        ' y2bh
        x = Sindex_Y2BH(CurveIDX, q, y2bh)
        If (x <> 0) Then
            result &= ErrMsg(Math.Abs(x)) & vbTab
            err = True
        Else
            result &= y2bh.ToString("0.0000") & vbTab
        End If

        ' Use y2bh to calculate ba
        x = Sindex_HtSIToAge(CurveIDX, h, eAgeType.Breast, q, y2bh, ba)
        If (x <> 0) Then
            result &= ErrMsg(Math.Abs(x)) & vbTab
            err = True
        Else
            result &= ba.ToString("0.0000") & vbTab
        End If

        ' Use y2bh to calculate ta
        x = Sindex_HtSIToAge(CurveIDX, h, eAgeType.Total, q, y2bh, ta)
        If (x <> 0) Then
            result &= ErrMsg(Math.Abs(x)) & vbTab
            err = True
        Else
            result &= ta.ToString("0.0000") & vbTab
        End If

        ' Use y2bh to calculate ta at 1.3 m
        x = Sindex_HtSIToAge(CurveIDX, 13 / 10, eAgeType.Total, q, y2bh, ta13)
        If (x <> 0) Then
            result &= ErrMsg(Math.Abs(x)) & vbTab
            err = True
        Else
            result &= ta13.ToString("0.0000") & vbTab
        End If

        If (err) Then
            result &= "error"
            Return result
        End If

        ' Difference between total and breast-height age at the same height; the next column
        ' subtracts y2bh from it.
        result &= (ta - ba).ToString("0.0000")
        result &= vbTab & (ta - ba - y2bh).ToString("0.0000")
        ' Converts ta back to breast-height age and ba back to total age, so these columns can be
        ' compared with the ba and ta columns.
        result &= vbTab & calcAgeBreastHeight(CurveIDX, ta, y2bh).ToString("0.0000")
        result &= vbTab & calcAgeTotal(CurveIDX, ba, y2bh).ToString("0.0000")

        Return result
    End Function

#Region "Sindex32_BC.DLL"

    ' Functions to browse through the available Species.

    ' Species Functions:

    ' SpecIndex Sindex_FirstSpecies()
    Declare Function Sindex_FirstSpecies Lib "sindex33.dll" () As _
            Short

    ' SpecIndex Sindex_NextSpecies(SpecIndex si)
    Declare Function Sindex_NextSpecies Lib "sindex33.dll" (ByVal SpeciesIndex As _
            Short) As Short

    ' int Sindex_SpeciesUse(SpecIndex si)
    Declare Function Sindex_SpecUse Lib "sindex33.dll" (ByVal SpeciesIndex As Short) As _
            Short

    ' CurveIndex Sindex_DefCurve(spec_index si)
    Declare Function Sindex_DefCurve Lib "sindex33.dll" (ByVal SpeciesIndex As Short) As _
            Short

    ' CurveIndex Sindex_DefCurveEst(SpecIndex si, e_RegenTypes Est)
    ' Estab: 0 = Natural, 1= Plantation
    Declare Function Sindex_DefCurveEst Lib "sindex33.dll" (ByVal SpeciesIndex As Short, ByVal EstablishmentType As eRegen) As Short

    ' CurveIndex Sindex_DefGICurve(SpecIndex si)
    Declare Function Sindex_DefGICurve Lib "sindex33.dll" (ByVal SpeciesIndex As Short) As Short

    ' Curve Functions:

    ' CurveIndex Sindex_FirstCurve(SpecIndex si)
    Declare Function Sindex_FirstCurve Lib "sindex33.dll" (ByVal SpeciesIndex As Short) _
    As Short

    ' CurveIndex Sindex_NextCurve(SpecIndex si, CurveIndex ci)
    Declare Function Sindex_NextCurve Lib "sindex33.dll" (ByVal SpeciesIndex As Short, _
     ByVal CurveIndex As Short) As Short

    ' int Sindex_CurveUse(CurveIndex ci)
    Declare Function Sindex_CurveUse Lib "sindex33.dll" (ByVal CurveIndex As _
              Short) As Short

    ' Conversion Function
    '  Function Sindex_SIToSI(SpecIndex si, float SI, SpecIndex TargetSpeciesIndex, float* SITargetOut, int* errno) ;

    Declare Function Sindex_SIToSI Lib "sindex33.dll" (ByVal SpecIndex As Short, ByVal SiteIndex As Double, ByVal TargetSpecIndex As _
        Short, ByRef Site As Double) As Integer

    ' float Sindex_HtAgeToSI(CurveIndex ci, float Age, e_AgeType AgeType, float Height, e_Estimate eEst, int*err);
    ' Calc SI given Height and Age
    Declare Function Sindex_HtAgeToSI Lib "sindex33.dll" (ByVal CurveIndex As Short, _
                                                         ByVal Age As Double, ByVal AgeType As eAgeType, ByVal Height As Double, _
                                                         ByVal EstimateType As eEstimate, ByRef Site As Double) As Integer

    ' float Sindex_AgeSIToHt(CurveIndex ci, float Age, e_AgeType AgeType, float SiteIndex, float YrsToBreastHeight, int*err);
    ' Calc Height given Age and SI
    Declare Function Sindex_AgeSIToHtSmooth Lib "sindex33.dll" (ByVal CurveIndex As Short, _
            ByVal Age As Double, ByVal AgeType As eAgeType, ByVal SiteIndex As Double, _
            ByVal YrsToBreastHeight As Double, ByVal SeedlingAge As Double, ByVal SeedlingHeight As Double, ByRef Height As Double) As Integer

    ''' <summary>
    ''' Like the other Declare calculations, it returns an integer status, where negative means
    ''' error, and writes the result through the ByRef argument.
    ''' </summary>
    Declare Function Sindex_AgeSIToHt Lib "sindex33.dll" (ByVal CurveIndex As Short, _
         ByVal Age As Double, ByVal AgeType As eAgeType, ByVal SiteIndex As Double, _
         ByVal YrsToBreastHeight As Double, ByRef Height As Double) As Integer

    ' Calc Age given Height and SI
    ' float Sindex_HtSIToAge(CurveIndex ci, float Height, e_AgeType AgeType, float SiteIndex, float YrsToBreastHeight, int* err);
    Declare Function Sindex_HtSIToAge Lib "sindex33.dll" (ByVal CurveIndex As Short, _
                                                          ByVal Height As Double, ByVal AgeType As eAgeType, ByVal SiteIndex As Double, _
                                                          ByVal YrsToBreastHeight As Double, ByRef Age As Double) As Integer

    ' float Sindex_y2bh(CurveIndex ci, float SiteIndex, int* err);
    ' Calc y2bh given SI
    Declare Function Sindex_Y2BH Lib "sindex33.dll" (ByVal CurveIndex As Short, _
    ByVal SiteIndex As Double, ByRef YrsToBreastHeight As Double) As Integer

    ' float Sindex_AgeToAge(CurveIndex ci, float Age, e_AgeType AgeType, float YrsToBreastHeight, float* Age2, e_AgeType AgeType2, int* err);
    ' Register of Age to another age (e.g. BH to Total) given the years to breast height
    Declare Function Sindex_AgeToAge Lib "sindex33.dll" (ByVal CurveIndex As Short, _
    ByVal Age As Double, ByVal AgeType As eAgeType, ByVal YrsToBreastHeight As Double, ByRef Age2 As Double, ByVal AgeType2 As _
            eAgeType) As Integer

    ' char* Sindex_SpecCode(SpecIndex si);
    ' char* Sindex_SpecName(SpecIndex si);
    ' char* Sindex_CurveName(CurveIndex ci);
    ' char* Sindex_CurveSource(CurveIndex ci);
    ' char* Sindex_CurveNotes(CurveIndex ci);
    '
    ' Additional functions
    ' Utility to map an abbreviation to a species index value
    ' returns 'SI_ERR_NO_ANS' for error
    ' SpecIndex Sindex_SpecMap(char* Code);
    ' Remap an abbreviation to a species index value.
    ' bC is 1 if the coast curve is desired, 0 if the interior curve is desired.
    ' SpecIndex Sindex_SpecRemap(char* Code, int bC);

    <DllImport("sindex33.dll", EntryPoint:="Sindex_SpecCode")> _
    Public Function Sindex_SpecCode(ByVal SpeciesIndex As Short) As IntPtr 'string
    End Function
    ''' <summary>
    ''' These entry points return a pointer to an ANSI string, which callers read with
    ''' PtrToStringAnsi.
    ''' </summary>
    <DllImport("sindex33.dll", EntryPoint:="Sindex_SpecName")> _
    Public Function Sindex_SpecName(ByVal SpeciesIndex As Short) As IntPtr 'string
    End Function

    <DllImport("sindex33.dll", EntryPoint:="Sindex_CurveName")> _
    Public Function Sindex_CurveName(ByVal CurveIndex As Short) As IntPtr 'string
    End Function
    <DllImport("sindex33.dll", EntryPoint:="Sindex_CurveSource")> _
    Public Function Sindex_CurveSource(ByVal CurveIndex As Short) As IntPtr 'string
    End Function
    <DllImport("sindex33.dll", EntryPoint:="Sindex_CurveNotes")> _
    Public Function Sindex_CurveNotes(ByVal CurveIndex As Short) As IntPtr 'string
    End Function
    <DllImport("sindex33.dll", EntryPoint:="Sindex_SpecMap")> _
    Public Function Sindex_SpecMap(ByVal Code As String) As Short
    End Function
    ''' <summary>
    ''' LoadAllSpeciesSIndex passes 'C' or 'I' as the FIZ character to pick the coast or interior
    ''' replacement species.
    ''' </summary>
    <DllImport("sindex33.dll", EntryPoint:="Sindex_SpecRemap")> _
    Public Function Sindex_SpecRemap(ByVal Code As String, ByVal FIZ As Char) As Short
    End Function
    ''' <summary>
    ''' GetSpecies formats the result as a two-decimal version text.
    ''' </summary>
    Declare Function Sindex_VersionNumber Lib "sindex33.dll" Alias "Sindex_VersionNumber" () As Short

#End Region
End Module
