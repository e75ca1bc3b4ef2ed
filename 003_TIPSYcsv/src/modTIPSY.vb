' Holds the program's shared settings and lookup tables, and turns delimited or fixed-width input
' lines into column-indexed rows and fixed-width output lines. The Load routines each read a
' tab-delimited reference file into a module-level array: utilization groups, species codes,
' height-to-volume codes and TIPSY species. Input goes through ProcessHeader, which builds cCols
' from the header line, then ResetWords, which gives each column fresh storage, then
' ConvertToRows, which fills that storage and measures column widths, then CreateOut, which uses
' those widths to lay the rows out. Option Compare Text makes string = and Select Case comparisons
' case-insensitive, so the loaders and header matching accept codes in any case.
Option Compare Text
Module modTIPSY
    Friend pathProg As String = ""
    Friend pathTemp As String = ""
    ''' <summary>
    ''' Taken from the pathTIPSY environment variable when it is set and not empty, otherwise the
    ''' fixed install folder.
    ''' </summary>
    Friend pathTIPSY As String = If(Environ("pathTIPSY") <> "", Environ("pathTIPSY"), "C:\Program Files (x86)\TIPSY 4.4\TIPSY\")
    ''' <summary>
    ''' SplitCSV uses only the first character of this string as the field separator.
    ''' </summary>
    Friend Delimiter As String = ","
    Friend HeaderRow As Integer = 0
    Friend DataFirstRow As Integer = 1
    Friend MaxPreviewRows As Integer = 10000

    'The open file list
    Friend cFiles() As clsFile = {}
    ''' <summary>
    ''' A path is split into folder and file name when the object is built, and the two parts are
    ''' joined again on demand.
    ''' </summary>
    Public Class clsFile
        Friend sPath As String = ""
        Friend sFilenameOnly As String = ""
        Friend bPreview As Boolean = False      'This file is determined to be too big for a normal run
        Friend bComplete As Boolean = False     'Finished processing
        Friend sLines() As String = {}
        Friend cTIP As modTIP.clsTIP = Nothing
        Public Function Filename() As String
            Return sPath & "\" & sFilenameOnly
        End Function
        ''' <summary>
        ''' The name must contain a dot. Everything before the last dot is kept, so "stands.csv"
        ''' gives "stands" and "a.b.csv" gives "a.b".
        ''' </summary>
        Public Function FileOnlyNoExt() As String
            Dim x As Integer = sFilenameOnly.LastIndexOf("."c)
            Return sFilenameOnly.Substring(0, x)
        End Function
        Public Sub New(Filename As String)
            ' Filename must contain a backslash or slash. For example, "C:\data\stands.csv" gives sPath
            ' "C:\data" and sFilenameOnly "stands.csv", and Filename() rebuilds the full path.
            Dim x As Integer = Filename.LastIndexOfAny({"\"c, "/"c})
            sPath = Filename.Substring(0, x)
            sFilenameOnly = Filename.Substring(x + 1)
        End Sub
        Public Overrides Function ToString() As String
            Return sFilenameOnly
        End Function
    End Class

    Friend PreviewFileID As Integer = 0
    ''' <summary>
    ''' ConvertToRows reads this: BTP and FIXED lines are cut at fixed positions, and every other
    ''' mode splits lines with SplitCSV.
    ''' </summary>
    Friend eMode As enumMode = enumMode.empty
    Public Enum enumMode
        empty = 0
        BTP = 1
        TIP = 2
        DELIMITED = 3
        FIXED = 4
        VRI = 5
    End Enum
    ''' <summary>
    ''' The values are distinct powers of two, so issues combine with Or into one value: SiteMax Or
    ''' StemsMin gives 9, and And with a single flag tests for it.
    ''' </summary>
    Public Enum enumIssues
        none = 0
        SiteMax = 1
        SiteMin = 2
        StemsMax = 4
        StemsMin = 8
        SpeciesMissing = 16
    End Enum
    Friend cBySpecies As clsBySpecies = Nothing
    ''' <summary>
    ''' WordIdx holds one entry per column. For a string column it is the row's slot in that
    ''' column's sWords, for a list column the index returned by cList.Add, and for a column of no
    ''' type it stays -1.
    ''' </summary>
    Public Class clsRow
        Friend WordIdx() As Integer = {}    'Words are indexed into an array
    End Class
    ''' <summary>
    ''' Option settings. Only the defaults are set here.
    ''' </summary>
    Public Class clsBySpecies
        Friend TableFrom As Single = 0
        Friend TableTo As Single = 350
        Friend TableStep As Single = 10
        Friend Delimiter As String = vbTab
        Friend bInput As Boolean = False
        Friend bHeight As Boolean = False
        Friend bDBHg As Boolean = False
        Friend bBasalArea As Boolean = False
        Friend bStemsHa As Boolean = False
        Friend bSpecies125 As Boolean = False
        Friend bSpecies175 As Boolean = False
        Friend bSpeciesUtil As Boolean = True
        'Utilization categories
        Friend cUtilizGroup As clsUtilizGroup = Nothing
        Friend iRowsPerProcess As Integer = 1000
        Friend iConcurrentProc As Integer = 4
        Friend NullID As Integer = 0
    End Class

    ''' <summary>
    ''' Rebuilds the module-level cUtilizGroup from scratch. If the file is missing, the list is
    ''' left empty. Blank lines and lines starting with ' are skipped. A line starting with * opens
    ''' a new group, and the tab-delimited lines that follow become that group's items. Lines that
    ''' come before the first group add nothing.
    ''' </summary>
    Friend Sub LoadUtiliz(filename As String)
        cUtilizGroup = {}
        Dim InputOG As Integer = DefaultOldGrowthAge
        Dim cGroup As clsUtilizGroup = Nothing
        Dim cItem As clsUtilizItem = Nothing
        If IO.File.Exists(filename) Then
            Dim lns = IO.File.ReadAllLines(filename)
            For iLn As Integer = 0 To lns.GetUpperBound(0)
                Dim ln As String = lns(iLn).Trim
                If ln = "" Then Continue For
                If ln.Chars(0) = "'"c Then Continue For
                ' The group takes the old-growth age in force at this point, so an OLDGROWTH line
                ' affects only the groups opened after it.
                If ln.Chars(0) = "*"c Then
                    '* - Group Name
                    cGroup = New clsUtilizGroup
                    cGroup.sName = ln.Substring(1).Trim
                    cGroup.OldGrowthYear = InputOG
                    cItem = Nothing
                    ReDim Preserve cUtilizGroup(cUtilizGroup.GetUpperBound(0) + 1)
                    cUtilizGroup(cUtilizGroup.GetUpperBound(0)) = cGroup
                Else
                    ' Substring(10) skips the nine letters and one separator, so "OLDGROWTH 100"
                    ' sets 100. Text that does not parse falls back to DefaultOldGrowthAge.
                    If ln.ToUpper.StartsWith("OLDGROWTH") Then
                        'OldGrowth starting at age 100
                        Dim s As String = ln.Substring(10).Trim
                        If Not Integer.TryParse(s, InputOG) Then InputOG = DefaultOldGrowthAge
                    End If

                    ' The item is appended before its fields are read, so a line with fewer than
                    ' four tab fields still adds an item that keeps the clsUtilizItem defaults.
                    If cGroup IsNot Nothing Then
                        'Tab delimited line: coast/interior, old/second growth, species, utilization, comment
                        cItem = New clsUtilizItem
                        ReDim Preserve cGroup.cUItem(cGroup.cUItem.GetUpperBound(0) + 1)
                        cGroup.cUItem(cGroup.cUItem.GetUpperBound(0)) = cItem

                        Dim sPart() As String = ln.Split(vbTab)
                        If sPart.GetUpperBound(0) >= 3 Then
                            'Coast or Interior
                            Select Case sPart(0).ToUpper.Trim
                                Case "CI", "IC", "*" : cItem.CstInt = enumCoastInt.Both
                                Case "C" : cItem.CstInt = enumCoastInt.Coast
                                Case "I" : cItem.CstInt = enumCoastInt.Interior
                                Case Else : cItem.CstInt = enumCoastInt.None
                            End Select
                            'Old Growth or Second Growth
                            Select Case sPart(1).ToUpper.Trim
                                Case "SO", "OS", "*" : cItem.OgSg = enumOgSg.Both
                                Case "O" : cItem.OgSg = enumOgSg.OldGrowth
                                Case "S" : cItem.OgSg = enumOgSg.SecondGrowth
                                Case Else : cItem.OgSg = enumOgSg.None
                            End Select
                            cItem.Species = sPart(2).Trim
                            'Utilization
                            Select Case sPart(3).ToUpper.Trim
                                Case "12.5" : cItem.Utilization = enumUtiliz.Utiliz125
                                Case "17.5" : cItem.Utilization = enumUtiliz.Utiliz175
                                Case Else : cItem.Utilization = enumUtiliz.None
                            End Select
                            If sPart.GetUpperBound(0) >= 4 Then
                                cItem.Comment = sPart(4).Trim
                            End If
                        End If
                    End If
                End If
            Next iLn
        End If
    End Sub
    ''' <summary>
    ''' Each group is appended in file order. Items keep their file order inside a group.
    ''' </summary>
    Friend cUtilizGroup() As clsUtilizGroup = {}
    Public Class clsUtilizGroup
        Friend sName As String = ""
        ''' <summary>
        ''' LoadUtiliz overwrites this with the current old-growth age, which starts at
        ''' DefaultOldGrowthAge.
        ''' </summary>
        Friend OldGrowthYear As Integer = 140
        Friend cUItem() As clsUtilizItem = {}
        Public Overrides Function ToString() As String
            Return sName
        End Function
    End Class
    Public Enum enumCoastInt
        None
        Coast
        Interior
        Both
    End Enum
    Public Enum enumOgSg
        None
        OldGrowth
        SecondGrowth
        Both
    End Enum
    Public Enum enumUtiliz
        None
        Utiliz125
        Utiliz175
    End Enum
    ''' <summary>
    ''' These defaults stand for "any" region, growth type and species with 12.5 utilization. They
    ''' remain when an item line has too few fields.
    ''' </summary>
    Public Class clsUtilizItem
        Friend CstInt As enumCoastInt = enumCoastInt.Both
        Friend OgSg As enumOgSg = enumOgSg.Both
        Friend Species As String = "*"          'VRI Code for Species
        Friend Utilization As enumUtiliz = enumUtiliz.Utiliz125
        Friend Comment As String = ""
    End Class

    'SpeciesHtVol.csv - 2 columns, tab delimited
    'NOTE: Can be changed by the user
    Friend Sub LoadSpeciesHtVol(filename As String)
        ' Entries are appended to whatever cHeightToVol already holds. A line with one field gets
        ' an empty VolumeCode. A blank line is not a comment, so it adds an entry with both codes
        ' empty.
        If IO.File.Exists(filename) Then
            Dim lns = IO.File.ReadAllLines(filename)
            For iLine As Integer = 0 To lns.GetUpperBound(0)
                ' Trim also strips leading and trailing tabs, so an empty first or last field
                ' shifts or drops out of the split.
                Dim sPart = lns(iLine).Trim.Split(vbTab)
                If Not sPart(0).StartsWith("'") Then
                    ReDim Preserve cHeightToVol(cHeightToVol.GetUpperBound(0) + 1)
                    cHeightToVol(cHeightToVol.GetUpperBound(0)) = New clsHeightToVol
                    cHeightToVol(cHeightToVol.GetUpperBound(0)).HeightCode = sPart(0).Trim
                    If sPart.GetUpperBound(0) > 0 Then
                        cHeightToVol(cHeightToVol.GetUpperBound(0)).VolumeCode = sPart(1).Trim
                    Else
                        cHeightToVol(cHeightToVol.GetUpperBound(0)).VolumeCode = ""
                    End If
                End If
            Next iLine
        End If
    End Sub
    Friend cHeightToVol() As clsHeightToVol = {}
    Public Class clsHeightToVol
        Friend HeightCode As String = ""
        Friend VolumeCode As String = ""
    End Class

    ''' <summary>
    ''' Capitalises the first letter and lowercases the rest after trimming. For example " aT "
    ''' gives "At", "x" gives "X", and "" gives "".
    ''' </summary>
    Friend Function Title(word As String) As String
        'convert this order: to "Order"
        word = word.Trim
        Select Case word.Length
            Case 0 : Return ""
            Case 1 : Return word.ToUpper
            Case Else : Return word.Substring(0, 1).ToUpper & word.Substring(1).ToLower
        End Select
    End Function
    Friend cSpeciesVRI() As clsSpeciesVRI = {}
    ''' <summary>
    ''' One species row read from the VRI species file. eTmpUtiliz starts as four Utiliz125 entries.
    ''' </summary>
    Public Class clsSpeciesVRI
        Friend Code As String = ""                      'Formatted to "Title"
        Friend Name As String = ""
        Friend Latin As String = ""
        Friend bCommon As Boolean = False               'Show in Common
        Friend eCategory As enumTreeCategory = enumTreeCategory.None
        Friend bNC As Boolean = False                   'No Check box
        Friend bDecid As Boolean = False                'Decid=T else F
        Friend eTmpUtiliz() As enumUtiliz = {enumUtiliz.Utiliz125, enumUtiliz.Utiliz125, enumUtiliz.Utiliz125, enumUtiliz.Utiliz125}

        'This is the array that is created under the clsTIP for each TIP file encountered
        Friend cSpeciesBTP() As clsSpeciesBTP = {}      'BTP file combos for Species
    End Class
    Public Enum enumTreeCategory
        None
        NativeConifer
        NativeHardwoods
        Unknown
        Other
        Exotics
    End Enum
    ''' <summary>
    ''' Fields by position: code, name, Latin name, common flag, category, deciduous flag, no-check
    ''' flag. Later fields are read only when the line has them.
    ''' </summary>
    Friend Sub LoadSpeciesVRI(filename As String)
        If IO.File.Exists(filename) Then
            Dim lns = IO.File.ReadAllLines(filename)
            For iLine As Integer = 0 To lns.GetUpperBound(0)
                Dim sPart = lns(iLine).Trim.Split(vbTab)
                ' A non-comment line needs at least the code and name fields; a shorter one, such
                ' as a blank line, is skipped. Entries are appended to any earlier load.
                If Not sPart(0).StartsWith("'") AndAlso sPart.GetUpperBound(0) > 0 Then
                    ReDim Preserve cSpeciesVRI(cSpeciesVRI.GetUpperBound(0) + 1)
                    cSpeciesVRI(cSpeciesVRI.GetUpperBound(0)) = New clsSpeciesVRI
                    ' Codes are stored Title-cased, so "fdc" and "FDC" are both stored as "Fdc".
                    cSpeciesVRI(cSpeciesVRI.GetUpperBound(0)).Code = Title(sPart(0).Trim)
                    cSpeciesVRI(cSpeciesVRI.GetUpperBound(0)).Name = sPart(1).Trim
                    If sPart.GetUpperBound(0) > 1 Then cSpeciesVRI(cSpeciesVRI.GetUpperBound(0)).Latin = sPart(2).Trim
                    If sPart.GetUpperBound(0) > 2 Then
                        ' Under Option Compare Text, "y" and "t" count as true, as "Y" and "T" do.
                        ' Any other text leaves the flag False.
                        Select Case sPart(3).Trim
                            Case "1", "Y", "T" : cSpeciesVRI(cSpeciesVRI.GetUpperBound(0)).bCommon = True
                        End Select
                    End If
                    'Variable # 5 = Category
                    If sPart.GetUpperBound(0) > 3 Then
                        ' Category text outside the five known names calls Debugger.Break and
                        ' leaves eCategory at None.
                        Select Case sPart(4).Trim.ToLower
                            Case "native conifers" : cSpeciesVRI(cSpeciesVRI.GetUpperBound(0)).eCategory = enumTreeCategory.NativeConifer
                            Case "native hardwoods" : cSpeciesVRI(cSpeciesVRI.GetUpperBound(0)).eCategory = enumTreeCategory.NativeHardwoods
                            Case "unknown" : cSpeciesVRI(cSpeciesVRI.GetUpperBound(0)).eCategory = enumTreeCategory.Unknown
                            Case "other" : cSpeciesVRI(cSpeciesVRI.GetUpperBound(0)).eCategory = enumTreeCategory.Other
                            Case "exotics" : cSpeciesVRI(cSpeciesVRI.GetUpperBound(0)).eCategory = enumTreeCategory.Exotics
                            Case Else : Debugger.Break()
                        End Select
                    End If
                    'Variable # 6 = bDecidous
                    If sPart.GetUpperBound(0) > 4 Then
                        Select Case sPart(5).Trim
                            Case "1", "Y", "T" : cSpeciesVRI(cSpeciesVRI.GetUpperBound(0)).bDecid = True
                        End Select
                    End If
                    If sPart.GetUpperBound(0) > 5 Then
                        Select Case sPart(6).Trim
                            Case "1", "Y", "T" : cSpeciesVRI(cSpeciesVRI.GetUpperBound(0)).bNC = True
                        End Select
                    End If
                End If
            Next iLine
        End If
    End Sub

    'TIPSY species file - 13 columns - The column names are missing - would be these:
    'Code	Name	Con_Dec	Coast_Int	Regist	PCTyear	SImin	SImax	StemsMin	StemsMax	StemsMax age 6+	StemsThin	Original SI curve
    Friend Sub LoadSpeciesTIPSY(filename As String)
        'This list has more species than the application - useful to query the DB for other things, but not for this program
        ReDim Preserve cSpeciesTIPSY(0)
        ' ReDim Preserve to index 0 cuts off entries from any earlier load. Slot 0 is then always
        ' this placeholder, with an empty code, whose ToString gives " - none -".
        cSpeciesTIPSY(0) = New clsSpeciesTIPSY
        cSpeciesTIPSY(0).code = ""
        cSpeciesTIPSY(0).name = "none -"

        If IO.File.Exists(filename) Then
            Dim lns = IO.File.ReadAllLines(filename)
            Dim stems = 0
            ' Lines starting with ' are skipped. Lines with fewer than 13 tab fields, including
            ' blank ones, are ignored.
            For iLn As Integer = 0 To lns.GetUpperBound(0)
                Dim ln As String = lns(iLn).Trim
                Dim prt = ln.Split(vbTab)
                If prt(0).StartsWith("'") Then Continue For
                If prt.GetUpperBound(0) >= 12 Then
                    Dim x As New clsSpeciesTIPSY
                    x.code = prt(0).Trim
                    x.name = prt(1).Trim
                    Select Case prt(2).Trim
                        Case "c", "con", "conif", "conifer" : x.eConDec = enumConDec.Conifer
                        Case "d", "dec", "decid", "deciduous" : x.eConDec = enumConDec.Deciduous
                        Case Else : x.eConDec = enumConDec.None
                    End Select
                    Select Case prt(3).Trim
                        Case "c", "coast", "cst" : x.eCoastInt = enumCoastInt.Coast
                        Case "i", "interior", "int" : x.eCoastInt = enumCoastInt.Interior
                        Case Else : x.eCoastInt = enumCoastInt.None
                    End Select
                    Select Case prt(4).Trim
                        Case "c", "clump", "clumped" : x.eRegen = enumRegen.Clumped
                        Case "n", "nat", "natural" : x.eRegen = enumRegen.Natural
                        Case "p", "plan", "planted" : x.eRegen = enumRegen.Planted
                        Case Else : x.eRegen = enumRegen.None
                    End Select
                    ' Convert.ToInt32 throws on text that is not a whole number, so one bad
                    ' numeric field stops the load partway through.
                    x.PCTyear = Convert.ToInt32(prt(5))
                    x.SImin = Convert.ToInt32(prt(6))
                    x.SImax = Convert.ToInt32(prt(7))
                    ' Column 8 fills all three StemsMin slots. Column 9 fills StemsMax slots 1 and
                    ' 2, and column 10, the age 6+ maximum, fills StemsMax slot 3. Slot 0 of both
                    ' arrays is never set.
                    stems = Convert.ToInt32(prt(8))
                    x.StemsMin(1) = stems
                    x.StemsMin(2) = stems
                    x.StemsMin(3) = stems
                    stems = Convert.ToInt32(prt(9))
                    x.StemsMax(1) = stems
                    x.StemsMax(2) = stems
                    x.StemsMax(3) = Convert.ToInt32(prt(10))
                    x.StemsThin = Convert.ToInt32(prt(11))
                    x.OriginalSIcurve = prt(12).Trim
                    ReDim Preserve cSpeciesTIPSY(cSpeciesTIPSY.GetUpperBound(0) + 1)
                    cSpeciesTIPSY(cSpeciesTIPSY.GetUpperBound(0)) = x
                End If
            Next iLn
        End If
    End Sub
    Friend cSpeciesTIPSY() As clsSpeciesTIPSY = {}
    Public Class clsSpeciesTIPSY
        Friend code As String = ""                  'Code      Code is the species acronym
        Friend name As String = ""                  'Name      Name of this species type
        Friend eCoastInt As enumCoastInt = enumCoastInt.None       'Species type location
        Friend eConDec As enumConDec = enumConDec.None          'Con_Dec   Species Type
        Friend eRegen As enumRegen = enumRegen.None            'Stand Origin

        Friend PCTyear As Integer = 4               'species information for PCTY variable
        Friend SImin As Integer = 5                 'SImin     Minimum SI
        Friend SImax As Integer = 35                'SImax     Maximum SI
        ''' <summary>
        ''' Declared with upper bound 3, so each array has four slots, 0 to 3, and the loader uses 1
        ''' to 3.
        ''' </summary>
        Friend StemsMin(3) As Integer               'StemsMin  Minimum Stems per Hectare 
        Friend StemsMax(3) As Integer               'StemsMax  Maximum Stems per Hectare
        Friend StemsThin As Integer = 69            'StemsThin Minimum Stems per Hectare to consider thinning
        Friend OriginalSIcurve As String = ""       'The SI curve assigned in the original species file
        Public Overrides Function ToString() As String
            Return code & " - " & name
        End Function
    End Class
    Public Enum enumConDec
        None
        Conifer
        Deciduous
    End Enum
    Public Enum enumRegen
        None
        Clumped
        Natural
        Planted
    End Enum

    Public Class clsSpeciesBTP
        Friend VolCurve As String = ""
        Friend cSpeciesTIPSY As clsSpeciesTIPSY = Nothing
        Friend HtCurve As String = ""
        Friend cSpeciesCurve As modSIndex.clsSpecCurve = Nothing
        Friend eCstInt As enumCoastInt = enumCoastInt.None
    End Class

    Public Enum eDelim
        Tab
        Comma
        Space
        Other
        Fixed
        none
    End Enum

    ''' <summary>
    ''' A delimiter choice shown by its name in lists, with the character used to split on.
    ''' </summary>
    Public Class clsDelim
        Friend cDelim As Char = vbTab
        Friend sName As String = ""
        Friend eDelim As eDelim = eDelim.Tab
        ''' <summary>
        ''' DelimCharacter defaults to vbNullChar, which replaces the field's vbTab default. The
        ''' Fixed Width entry therefore carries a null character.
        ''' </summary>
        Public Sub New(Name As String, delim As eDelim, Optional DelimCharacter As Char = vbNullChar)
            sName = Name
            eDelim = delim
            cDelim = DelimCharacter
        End Sub
        Public Overrides Function ToString() As String
            Return sName
        End Function
    End Class

    ''' <summary>
    ''' Five choices. The Other entry is preset to a semicolon.
    ''' </summary>
    Friend cDelim() As clsDelim = {New clsDelim("Tab Delimited", eDelim.Tab, vbTab),
                                   New clsDelim("Comma Delimited", eDelim.Comma, ","),
                                   New clsDelim("Space Delimited", eDelim.Space, " "),
                                   New clsDelim("Other Delimited", eDelim.Other, ";"),
                                   New clsDelim("Fixed Width", eDelim.Fixed)}


    ''' <summary>
    ''' Must run before ConvertToRows, which writes sWords(row) and calls cList.Add. MaxRows gives
    ''' sWords MaxRows + 1 empty slots, so it must be at least amtLines - SkipLines. iLongestWord is
    ''' not reset here, so column widths only grow across calls.
    ''' </summary>
    Friend Sub ResetWords(MaxRows As Integer)
        For iC As Integer = 0 To cCols.GetUpperBound(0)
            Select Case cCols(iC).eTy
                Case eType.none
                Case eType.str : ReDim cCols(iC).sWords(MaxRows)
                Case eType.list : cCols(iC).cList = New clsList
            End Select
        Next iC
    End Sub

    ''' <summary>
    ''' The positions line up with the enumCoastInt values None, Coast, Interior and Both, 0 to 3.
    ''' </summary>
    Friend sCoastInt As String() = {"~", "C", "I", "X"}

    Friend DefaultOldGrowthAge As Integer = 140

    ''' <summary>
    ''' No separator is added, so pathTemp must end with one: "C:\tmp\" and "p3" give
    ''' "C:\tmp\p3.btp". The .dat, .out and .err names follow the same rule.
    ''' </summary>
    Friend Function btpFileName(p As Integer) As String
        Return pathTemp & cPart(p).PartFileName & ".btp"
    End Function
    Friend Function datFileName(p As Integer) As String
        Return pathTemp & cPart(p).PartFileName & ".dat"
    End Function
    Friend Function outFileName(p As Integer) As String
        Return pathTemp & cPart(p).PartFileName & ".out"
    End Function
    Friend Function errFileName(p As Integer) As String
        Return pathTemp & cPart(p).PartFileName & ".err"
    End Function

    'Vol/Height Curve connection in BTPinput
    Friend sCstIntCode As String() = {"", "C", "I", "X"}          '0=blank is default

    ''' <summary>
    ''' Builds one fixed-width line per row from the words and widths stored by ConvertToRows. The
    ''' output array has the same size as cRows, and slots whose row is Nothing stay Nothing.
    ''' </summary>
    Friend Function CreateOut(cRows() As clsRow) As String()
        Dim LineAmt As Integer = cRows.GetUpperBound(0)
        Dim out(LineAmt) As String
        Dim iT As Integer = -1
        ' Each mapped column gets its longest word plus one blank. With widths 4 and 6, the first
        ' column runs from 0 to 4 and the second from 5 to 11. The line buffer is iT characters
        ' long (11 here), so the last column's trailing blank falls outside it.
        For iC As Integer = 0 To cCols.GetUpperBound(0)
            If cCols(iC).cField Is Nothing = False Then
                iT += 1
                cCols(iC).iFrom = iT
                iT += cCols(iC).iLongestWord
                cCols(iC).iTo = iT
            End If
        Next iC
        Dim i(-1) As Char
        ' Row index iL doubles as the sWords index, which matches because ConvertToRows packs rows
        ' with no gaps and stores WordIdx = row for string columns.
        For iL As Integer = 0 To cRows.GetUpperBound(0)
            If cRows(iL) Is Nothing = False Then
                Dim c() As Char = Space(iT).ToCharArray
                Dim a As Integer = 0
                For iC As Integer = 0 To cCols.GetUpperBound(0)
                    If cCols(iC).cField Is Nothing = False Then
                        Select Case cCols(iC).eTy
                            Case eType.str : i = cCols(iC).sWords(iL).ToCharArray
                            Case eType.list : i = cCols(iC).cList.cWords(cRows(iL).WordIdx(iC)).Word.ToCharArray
                        End Select
                        ' Characters are copied from iFrom onward. The rest of the column's span
                        ' stays as spaces, so words are left-aligned.
                        a = cCols(iC).iFrom
                        For Each Ch In i
                            c(a) = Ch
                            a += 1
                        Next Ch
                    End If
                Next iC
                out(iL) = New String(c)
            End If
        Next iL
        Return out
    End Function
    Friend Function ConvertToRows(lns() As String, amtLines As Integer, cBTP As modBTP.clsBTP, Optional SkipLines As Integer = 0, Optional InputDelim As String = "", Optional cPart As modProcess.clsPart = Nothing) As clsRow()
        Dim cRows(amtLines - SkipLines) As clsRow
        Dim iR As Integer = -1
        For iL As Integer = SkipLines To amtLines
            If lns(iL) Is Nothing = False Then
                iR += 1
                cRows(iR) = New clsRow
                Dim cWord(cCols.GetUpperBound(0)) As String
                If eMode = enumMode.BTP Or eMode = enumMode.FIXED Then
                    ' Fixed-width lines: each mapped column is cut at its batch column's 1-based
                    ' start and end in cBTP.
                    For iC As Integer = 0 To cCols.GetUpperBound(0)
                        If cCols(iC).cField IsNot Nothing Then
                            With cBTP.cBTPCols(cCols(iC).cField.eBTP)
                                cWord(iC) = Mid(lns(iL), .start_col, .end_col - .start_col + 1).Trim
                            End With
                        End If
                    Next iC
                Else
                    SplitCSV(lns(iL), cWord)
                End If
                ' The split words are joined with InputDelim and stored by input line index iL,
                ' not by row index, before cWord is padded back to full width.
                If InputDelim <> "" AndAlso cPart IsNot Nothing Then
                    cPart.xInputColums(iL) = Join(cWord, InputDelim)
                End If
                ReDim cRows(iR).WordIdx(cCols.GetUpperBound(0))
                For iC As Integer = 0 To cCols.GetUpperBound(0)
                    ' -1 stays for a column of no type.
                    cRows(iR).WordIdx(iC) = -1
                Next iC
                ' cWord has been shrunk to the fields present: a short line gets empty words for the
                ' columns it lacks.
                ReDim Preserve cWord(cCols.GetUpperBound(0))
                For iC As Integer = 0 To cWord.GetUpperBound(0)
                    Select Case cCols(iC).eTy
                        ' & "" turns a missing word (Nothing) into an empty string, so every
                        ' stored word can be measured.
                        Case eType.str
                            cRows(iR).WordIdx(iC) = iR
                            cCols(iC).sWords(iR) = cWord(iC) & ""
                        Case eType.list
                            ' The row keeps only the index of its word in the column's list.
                            cRows(iR).WordIdx(iC) = cCols(iC).cList.Add(cWord(iC) & "")
                        Case eType.none
                    End Select
                Next iC
            End If
        Next iL
        ' Widths are taken as the maximum over this batch's rows, or over every word in a list.
        ' They never shrink, so CreateOut allots enough room for all words seen so far.
        For iC As Integer = 0 To cCols.GetUpperBound(0)
            Select Case cCols(iC).eTy
                Case eType.str
                    For iRw As Integer = 0 To iR
                        If cCols(iC).iLongestWord < cCols(iC).sWords(iRw).Length Then cCols(iC).iLongestWord = cCols(iC).sWords(iRw).Length
                    Next iRw
                Case eType.list
                    For iCl As Integer = 0 To cCols(iC).cList.cWords.GetUpperBound(0)
                        If cCols(iC).iLongestWord < cCols(iC).cList.cWords(iCl).Word.Length Then cCols(iC).iLongestWord = cCols(iC).cList.cWords(iCl).Word.Length
                    Next iCl
                Case eType.none
            End Select
        Next iC
        Return cRows
    End Function

    ''' <summary>
    ''' Splits one line at the chosen Delimiter into wrd, which must already be sized to the most
    ''' fields wanted. A doubled quote inside a quoted field yields one quote. Spaces right after
    ''' a delimiter are skipped, but spaces before one are kept.
    ''' </summary>
    Friend Sub SplitCSV(lin As String, ByRef wrd() As String)
        '"Zone","Slope","Aspect","VRIKey",
        Dim i() As Char = lin.ToCharArray
        ' Quoting can open only at the start of the line or right after a delimiter and any spaces
        ' that follow it.
        Dim Quoted As Boolean = False
        Dim w As Integer = 0
        ' Example with Delimiter ",": the line "a,b", c,d gives a,b, then c, then d. The space
        ' before c is skipped, and the doubled-quote rule does not apply because the quote after b
        ' is followed by a comma.
        For iC As Integer = 0 To i.GetUpperBound(0)
            Select Case i(iC)
                Case """"c
                    ' Inside quotes, a doubled quote adds one quote and skips the second. A single
                    ' quote, or a quote at the end of the line, closes the field, and any text
                    ' after it up to the next delimiter is still appended.
                    If Quoted Then
                        If iC < i.GetUpperBound(0) Then
                            If i(iC + 1) = """"c Then
                                wrd(w) &= """"
                                iC += 1
                            Else
                                Quoted = False
                            End If
                        Else
                            Quoted = False
                        End If
                    ElseIf iC = 0 Then
                        Quoted = True
                    Else
                        wrd(w) &= """"
                    End If
                ' An unquoted delimiter starts the next field. A trailing delimiter therefore
                ' yields a final empty field, so "x,y," gives three words.
                Case CChar(Delimiter)
                    If Quoted Then
                        wrd(w) &= i(iC)
                    Else
                        w += 1
                        ' When the line has more fields than wrd can hold, the sub returns at
                        ' once, leaving wrd at its full size. A wrd sized 0 to 2 and the line
                        ' a,b,c,d give a, b and c.
                        If w > wrd.GetUpperBound(0) Then Exit Sub
                        wrd(w) = ""
                        While iC < i.GetUpperBound(0)
                            Select Case i(iC + 1)
                                Case " "c : iC += 1
                                ' A quote opens a quoted field when it follows a delimiter, after
                                ' any skipped spaces, or starts the line. Elsewhere outside quotes
                                ' it is kept as a literal character (see above).
                                Case """"c : iC += 1 : Quoted = True : Exit While
                                Case Else : Exit While
                            End Select
                        End While
                    End If
                Case Else : wrd(w) &= i(iC)
            End Select
        Next iC

        ' The first word is appended to, not cleared, so callers pass fresh arrays. An empty line
        ' leaves one word, still Nothing.
        ReDim Preserve wrd(w)
    End Sub
    ''' <summary>
    ''' Splits the header into at most 301 names, builds one column per name, and maps known names
    ''' to batch input fields. Unknown names keep the column as constructed. Returns the header
    ''' words.
    ''' </summary>
    Friend Function ProcessHeader(HeaderRow As String) As String()
        Dim word(300) As String
        SplitCSV(HeaderRow, word)
        ReDim cCols(word.GetUpperBound(0))

        For iC As Integer = 0 To word.GetUpperBound(0)
            cCols(iC) = New clsColumn(word(iC))
        Next iC
        Dim RowIDx As Integer = 0       'This will count the number of row commands in the input line
        For iW As Integer = 0 To cCols.GetUpperBound(0)
            Dim field As eBTPinput = eBTPinput.none
            Dim eType As eType = eType.none
            Dim iSpec As Integer = 0
            ' Matching ignores case under Option Compare Text, so "FIZ" and "Fiz" both map to FIZ.
            Select Case cCols(iW).sName.Trim
                Case "fiz", "ci", "cstint" : field = eBTPinput.FIZ : eType = eType.list
                ' The single-line If governs both assignments, so only the first row-type column
                ' maps to TableNum. RowIDx still counts every such column, and the later ones stay
                ' unmapped.
                Case "row", "opening_id", "feature_id" : If RowIDx = 0 Then field = eBTPinput.TableNum : eType = eType.str
                    RowIDx += 1
                Case "area" : field = eBTPinput.Area : eType = eType.str
                Case "bec_zone" : field = eBTPinput.BEC : eType = eType.list
                Case "density" : field = eBTPinput.InitDensity : eType = eType.str
                Case "thinto" : field = eBTPinput.TrtDensity : eType = eType.str
                Case "regen_delay", "plant_delay", "delay" : field = eBTPinput.RegenDelay : eType = eType.str
                Case "lead_sp_si" : field = eBTPinput.SIndex_1 : eType = eType.str
                Case "oaf1" : field = eBTPinput.OAF1 : eType = eType.str
                Case "oaf2" : field = eBTPinput.OAF2 : eType = eType.str
                Case "regeneration_method" : field = eBTPinput.PN : eType = eType.list
                Case "s1", "s2", "s3", "s4", "s5", "s6", "s7", "s8"
                    ' The digit picks the offset from the first field of the group, so "s3" gives
                    ' 2 and maps to species_1 + 2. The eight fields of each group must follow one
                    ' another in order.
                    iSpec = (CInt(cCols(iW).sName.Substring(1, 1)) - 1)
                    field = eBTPinput.species_1 + iSpec
                    eType = eType.list
                Case "p1", "p2", "p3", "p4", "p5", "p6", "p7", "p8"
                    iSpec = (CInt(cCols(iW).sName.Substring(1, 1)) - 1)
                    field = eBTPinput.species_R1 + iSpec
                    eType = eType.str
                Case "gw1", "gw2", "gw3", "gw4", "gw5", "gw6", "gw7", "gw8"
                    iSpec = (CInt(cCols(iW).sName.Substring(2, 1)) - 1)
                    field = eBTPinput.sp_gw_1 + iSpec
                    eType = eType.str
                Case "sh1", "sh2", "sh3", "sh4", "sh5", "sh6", "sh7", "sh8"
                    iSpec = (CInt(cCols(iW).sName.Substring(2, 1)) - 1)
                    field = eBTPinput.sp_sh_1 + iSpec
                    eType = eType.str
                Case "i1", "i2", "i3", "i4", "i5", "i6", "i7", "i8"
                    iSpec = (CInt(cCols(iW).sName.Substring(1, 1)) - 1)
                    field = eBTPinput.sp_i_1 + iSpec
                    eType = eType.str
                Case "h1", "h2", "h3", "h4", "h5", "h6", "h7", "h8"
                    iSpec = (CInt(cCols(iW).sName.Substring(1, 1)) - 1)
                    field = eBTPinput.sp_h_1 + iSpec
                    eType = eType.str
                ' All four pass-through names map to the same field value, so each of these
                ' columns links to the same first matching cBTPinField entry.
                Case "filename" : field = eBTPinput.passThrough : eType = eType.str
                Case "region" : field = eBTPinput.passThrough : eType = eType.list
                Case "district" : field = eBTPinput.passThrough : eType = eType.list
                Case "slope" : field = eBTPinput.passThrough : eType = eType.list
            End Select
            ' The first cBTPinField entry with this field value is marked as present in the table
            ' and linked to the column, together with the column's storage type.
            If field <> eBTPinput.none Then
                For [iF] As Integer = 0 To cBTPinField.GetUpperBound(0)
                    If field = cBTPinField([iF]).eBTP Then
                        cBTPinField([iF]).InTable = 1
                        cCols(iW).cField = cBTPinField([iF])
                        cCols(iW).eTy = eType
                        Exit For
                    End If
                Next [iF]
            End If
        Next iW

        Return word
    End Function

End Module
