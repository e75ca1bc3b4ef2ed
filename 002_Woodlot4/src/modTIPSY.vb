' Builds the fixed-width TIPSY input for forest yields and reads the model's results back into the
' global yield groups. OAF values take three forms here: text the user types (read by ImportOAF),
' stored whole-number percentages where -1 means "use the project default" and -2 marks a DWB OAF2
' (shown by DefaultsOAF), and fractional factors written to the input row (made by FixOAF).
' createTIPSYrow lays out one stand's columns. CreateInputDat gathers every unfinished TIPSY yield
' into one .dat file and names each yield by a seven-digit group-and-yield id; LoadTIPSYerr splits
' that id back to attach messages to the right yield, and LoadWGMFile parses one output table into
' a yield. Option Compare Text makes string = and Select Case comparisons case-insensitive, so
' "*eof" ends a file just as "*EOF" does.
Option Compare Text
Module modTIPSY
    Friend Const iTRUE As Short = 1
    Friend Const iFALSE As Short = 0
    ''' <summary>
    ''' Section markers for data files, numbered in blocks of ten per file family; within this
    ''' module LoadWGMFile only ever sets None, datAppType, datHeader and wgmData.
    ''' </summary>
    Enum eFileTopic
        None
        datAppType
        datHeader
        datInfo
        datColID
        datData
        datViewInfo
        datXAxisColID
        colHeader = 10
        colColumn
        colGroup
        styColor = 20
        styFont
        styLineType
        layBorder = 30
        layHeader
        layFooter
        layGraph
        layLegend
        layTable
        grpGraph = 40
        grpSeries
        grpHeadFoot
        grpAxis
        grpNotes
        regProduct = 50
        regData
        regVars
        regActivities
        regShortHeader
        regJobs
        Plotsy = 60
        ecoFileInfo = 70
        ecoUserFields
        ecoProductOverrides
        ecoProductAdjustments
        ecoRegimeOverrides
        prjDiscountAssumptions = 80
        prjCompare
        prjProject
        wgmData = 90
    End Enum
    ''' <summary>
    ''' Tags rows of a yield table around a thinning: LoadWGMFile marks the two rows sharing an age
    ''' as PreCT/PostCT, or as PrePCT/PostPCT when total volume did not change between them.
    ''' </summary>
    Enum eCTType
        none
        PreCT
        PostCT
        CT
        PrePCT
        PostPCT
    End Enum
    ''' <summary>
    ''' The values are ordered so that a numeric comparison works: CreateInputDat only sends yields
    ''' whose status is below Complete, and then sets them to waiting.
    ''' </summary>
    Enum eStatus
        none
        waiting
        importing
        imported
        Complete
        ' A yield below this status is sent to VDYP again; completed ones and DoNotUpdate are not.
        exporting = Complete
        ''' <summary>
        ''' Follows exporting, which shares Complete's value of 4, so this member is 5 and also
        ''' fails the below-Complete test.
        ''' </summary>
        DoNotUpdate
    End Enum

    Friend bTIPSYsd As Process
    ''' <summary>
    ''' Its length (104) sets the size of the character buffer in createTIPSYrow; the row's own
    ''' fields fill 90 of those positions.
    ''' </summary>
    Private TIPSYHeader As String = "POLYGONBECzSTIDXFRUTILOAF1OAF2DWBInDensTrDensSP1PC1SP2PC2SP3PC3SP4PC4SP5PC5SP6PC6FRTCHCTdensG1G2G3G4G5G6"
    ''' <summary>
    ''' Text for a DWB OAF2, which is stored as -2; ImportOAF accepts it as well as "DWB", and
    ''' DefaultsOAF displays it.
    ''' </summary>
    Friend sOldDWB As String = "?DWB?"

    ''' <summary>
    ''' Formats a stored OAF percentage for display. A value of 0 or more is shown as a factor, e.g.
    ''' 85 gives "0.85". A negative value falls back to the project's OAF1 or OAF2 and is shown in
    ''' brackets, e.g. -1 with a project OAF1 of 90 gives "[0.90]". With dwb set, -2 shows sOldDWB,
    ''' and a project OAF2 of -2 shows it in brackets.
    ''' </summary>
    Friend Function DefaultsOAF(ByVal oaf As Integer, ByVal dwb As Boolean) As String
        If dwb Then
            If oaf = -2 Then
                Return sOldDWB
            ElseIf oaf >= 0 Then
                Return (oaf / 100).ToString("0.00")
            Else
                oaf = cProject.OAF2
                If oaf = -2 Then
                    Return "[" & sOldDWB & "]"
                End If
            End If
        Else
            If oaf >= 0 Then
                Return (oaf / 100).ToString("0.00")
            Else
                oaf = cProject.OAF1
            End If
        End If
        Return "[" & (oaf / 100).ToString("0.00") & "]"
    End Function

    ''' <summary>
    ''' Turns typed OAF text into the stored whole-number percentage. Values under 30 are read as a
    ''' reduction and become 100 minus the value, values above 150 are capped, and negatives become
    ''' -1 (the project default). For example, "0.85" and "15" both give 85, and "200" gives 150.
    ''' For OAF2 (dwb), the inputs -2, "DWB" and sOldDWB give -2; any other non-numeric text gives
    ''' -1.
    ''' </summary>
    Friend Function ImportOAF(ByVal oaf As String, ByVal dwb As Boolean) As Integer
        oaf = oaf.Trim
        If gIsNumeric(oaf) Then
            Dim loaf As Double
            loaf = gVal(oaf)
            ' Numbers strictly between 0.01 and 2 are taken as factors and scaled to percent;
            ' exactly 2 is not scaled and then becomes 98 under the under-30 rule.
            If loaf < 2 And loaf > 0.01 Then
                loaf *= 100
            End If
            If dwb AndAlso loaf = -2 Then
                Return -2
            Else
                If loaf < 0 Then
                    loaf = -1
                ElseIf loaf < 30 Then
                    loaf = 100 - loaf
                ElseIf loaf > 150 Then
                    loaf = 150
                End If
                Return loaf
            End If
        Else
            If dwb Then
                If (String.Compare(oaf, "DWB", True) = 0) OrElse (String.Compare(oaf, sOldDWB, True) = 0) Then
                    Return -2
                End If
            End If
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Converts a stored OAF percentage into the factor written to the TIPSY row, using the
    ''' project's OAF1 or OAF2 when the value is -1. Values under 30 become 100 minus the value and
    ''' values over 150 are capped before dividing by 100, e.g. 20 gives 0.80 and 180 gives 1.50. An
    ''' OAF2 of -2 is returned as is, so the caller can write its DWB value.
    ''' </summary>
    Friend Function FixOAF(ByVal curOAF As Integer, ByVal OAFnum As Integer) As Double
        If curOAF = -1 Then
            If OAFnum = 2 Then
                curOAF = cProject.OAF2
            Else
                curOAF = cProject.OAF1
            End If
        End If
        If OAFnum = 2 AndAlso curOAF = -2 Then
            'set in caller
            Return -2
        End If
        ' A negative value left after the default lookup is only reported; it still passes through
        ' the rules below.
        If curOAF < 0 Then AddMsg("Invalid OAF" & OAFnum.ToString & " of " & curOAF.ToString, eMsgTyp.warn, True)
        If curOAF < 30 Then curOAF = 100 - curOAF
        If curOAF > 150 Then curOAF = 150
        Return curOAF / 100
    End Function

    ''' <summary>
    ''' Builds one stand's TIPSY input line as fixed-width fields in a buffer filled with spaces.
    ''' Every PutInCharArray call gets pos by reference, writes the next field and advances pos by
    ''' that field's width. Fields with nothing to write skip forward by the same width, so later
    ''' columns stay aligned.
    ''' </summary>
    Friend Function createTIPSYrow(ByVal curForest As clsForest) As String
        Dim chr(TIPSYHeader.Length - 1) As Char
        Dim pos As Integer = 0
        With curForest
            Dim i As Integer
            For i = 0 To chr.GetUpperBound(0)
                chr(i) = " "c
            Next

            pos = 0
            If cProject.CoastInterior = eCstInt.Coast Then
                PutInCharArray(chr, pos, 1, "C")
            Else
                PutInCharArray(chr, pos, 1, "I")
            End If
            PutInCharArray(chr, pos, 1, sRegenLtr(.Regen))

            ' The next four-character field always holds 12.5, formatted to one decimal.
            PutInCharArray(chr, pos, 4, 12.5, "0.0")
            Dim oaf1num As Integer = .OAF1
            Dim oaf2num As Integer = .OAF2
            ' -1 means the stand uses the project OAF; FixOAF would also do this lookup.
            If oaf1num = -1 Then oaf1num = cProject.OAF1
            If oaf2num = -1 Then oaf2num = cProject.OAF2

            PutInCharArray(chr, pos, 4, FixOAF(oaf1num, 1), "0.00")
            Dim OAF2 As Double = FixOAF(oaf2num, 2)
            ' A DWB OAF2 (-2 from FixOAF) is written as 0.95. In both branches the following
            ' three-character field is left blank.
            If OAF2 = -2 Then
                PutInCharArray(chr, pos, 4, "0.95")
                PutInCharArray(chr, pos, 3, "")
            Else
                PutInCharArray(chr, pos, 4, OAF2, "0.00")
                PutInCharArray(chr, pos, 3, "")
            End If

            'DensPostTHIN, Thin Heights

            PutInCharArray(chr, pos, 6, .Density)
            ' Thinned density is written only when the stand is thinned; otherwise those six
            ' columns stay blank.
            If .Thin Then
                PutInCharArray(chr, pos, 6, .Thinned)
            Else
                pos += 6
            End If

            ' This two-character field always holds 0.
            PutInCharArray(chr, pos, 2, 0)

            'TIPSY Code but only 3 chars and Perc
            For i = 0 To 5
                ' Six species slots are always laid out. A slot is left as six blanks (three for
                ' code, three for percent) when it lies past the stand's species array or its
                ' species has no TIPSY entry. A code longer than three characters is cut by
                ' PutInCharArray, with a warning.
                If i <= .Species.GetUpperBound(0) _
                        AndAlso curForest.Species(i) IsNot Nothing _
                        AndAlso curForest.Species(i).SpecVRI IsNot Nothing _
                        AndAlso curForest.Species(i).SpecVRI.cSpecTIPSY IsNot Nothing Then
                    PutInCharArray(chr, pos, 3, curForest.Species(i).SpecVRI.cSpecTIPSY.Code)
                    PutInCharArray(chr, pos, 3, curForest.Species(i).Percent)
                Else
                    pos += 3
                    pos += 3
                End If
            Next

            'Fert
            If .Fert Then
                ' The three-character fertilization age is written only when the stand is
                ' fertilized.
                PutInCharArray(chr, pos, 3, .FertAge)
            Else
                pos += 3
            End If

            ' Commercial thinning takes two fields, height (2 characters) and stems per hectare
            ' (6); without it the eight columns stay blank.
            If .ComThin Then
                PutInCharArray(chr, pos, 2, .CTHeight)
                PutInCharArray(chr, pos, 6, .CTStemha)
            Else
                pos += 2
                pos += 6
            End If


            'GW's
            If .GW Then
                'TIPSY Code but only 3 chars and Perc
                For i = 0 To 5
                    ' Genetic worth is written only when the stand uses it, in six two-character
                    ' slots that follow the same species checks as above.
                    If i <= .Species.GetUpperBound(0) _
                            AndAlso curForest.Species(i) IsNot Nothing _
                            AndAlso curForest.Species(i).SpecVRI IsNot Nothing _
                            AndAlso curForest.Species(i).SpecVRI.cSpecTIPSY IsNot Nothing Then

                        ' A stand value of -1 takes the species' TIPSY default genetic worth
                        ' instead.
                        If .Species(i).GeneticWorth = -1 Then
                            PutInCharArray(chr, pos, 2, curForest.Species(i).SpecVRI.cSpecTIPSY.GW)
                        Else
                            PutInCharArray(chr, pos, 2, .Species(i).GeneticWorth)
                        End If
                    Else
                        pos += 2
                    End If
                Next
            End If
        End With

        ' Trailing blanks are dropped, including the unused tail of the 104-character buffer.
        Return New String(chr).TrimEnd
    End Function

    ''' <summary>
    ''' Writes one line per TIPSY yield whose status is below Complete to path &amp; filename &amp;
    ''' ".dat" and returns how many lines it wrote; path is joined directly, so it must end with a
    ''' separator. Each line holds a seven-digit id, the first nine characters of BECSIAGE and the
    ''' group's Row. The id is the group index in four digits plus the yield index in three, e.g.
    ''' group 12, yield 5 gives 0012005. Each written yield is set to waiting and named
    ''' filename-0012005.wgm.
    ''' </summary>
    Friend Function CreateInputDat(ByVal path As String, ByVal filename As String) As Integer
        Dim sB As New System.Text.StringBuilder
        Dim icnt As Integer = 0
        For yg As Integer = 0 To cYldGrp.GetUpperBound(0)
            With cYldGrp(yg)
                For y As Integer = 0 To .cYield.GetUpperBound(0)
                    Dim yName As String = yg.ToString("0000") & y.ToString("000")
                    ' And evaluates both sides, so every yield entry must exist, even in non-TIPSY
                    ' groups. BECSIAGE must be at least nine characters, or Substring throws.
                    If .YieldType = eYieldType.TIPSY And .cYield(y).eStatus < eStatus.Complete Then
                        icnt += 1
                        sB.Append(yName)
                        sB.Append(.cYield(y).BECSIAGE.Substring(0, 9))
                        sB.AppendLine(.Row)
                        .cYield(y).Filename = filename & "-" & yName & ".wgm"
                        .cYield(y).eStatus = eStatus.waiting
                    End If
                Next
            End With
        Next yg
        ' The file is overwritten even when no yield qualifies, which leaves it empty.
        IO.File.WriteAllText(path & filename & ".dat", sB.ToString)

        Return icnt
    End Function

    ''' <summary>
    ''' Writes a number right-aligned in a field of sz characters at pos, then advances pos by sz. A
    ''' value of -1 is first replaced by DefaultValue, which is itself -1 unless given. For example,
    ''' 1.5 with "0.00" in width 6 gives "  1.50". A result wider than sz is logged and written from
    ''' pos with no padding, and pos still advances by sz only.
    ''' </summary>
    Friend Sub PutInCharArray(ByRef c() As Char, ByRef pos As Integer, ByVal sz As Integer, _
            ByVal num As Double, ByVal fmt As String, Optional ByVal DefaultValue As Integer = -1)
        If num = -1 Then num = DefaultValue

        Dim scnt As String = num.ToString(fmt)
        Dim cnt As Char() = scnt.ToCharArray
        Dim offset As Integer = sz - cnt.GetLength(0)
        If offset < 0 Then
            AddMsg("Double: " & scnt & " is longer than " & sz.ToString & " characters", eMsgTyp.warn, True)
            offset = 0
        End If
        Dim cPos As Integer
        'pad with spaces
        For cPos = 0 To offset - 1
            c(pos + cPos) = " "c
        Next
        For cPos = 0 To cnt.GetUpperBound(0)
            c(pos + cPos + offset) = cnt(cPos)
        Next
        pos += sz
    End Sub
    ''' <summary>
    ''' Uses the same right-aligned layout for whole numbers, e.g. 1200 in width 6 gives "  1200";
    ''' this overload does no -1 substitution.
    ''' </summary>
    Friend Sub PutInCharArray(ByRef c() As Char, ByRef pos As Integer, ByVal sz As Integer, ByVal num As Integer)
        Dim scnt As String = num.ToString("0")
        Dim cnt As Char() = scnt.ToCharArray
        Dim offset As Integer = sz - cnt.GetLength(0)
        If offset < 0 Then
            AddMsg("Integer: " & scnt & " is longer than " & sz.ToString & " characters", eMsgTyp.warn, True)
            offset = 0
        End If
        Dim cPos As Integer
        'pad with spaces
        For cPos = 0 To offset - 1
            c(pos + cPos) = " "c
        Next
        For cPos = 0 To cnt.GetUpperBound(0)
            c(pos + cPos + offset) = cnt(cPos)
        Next
        pos += sz
    End Sub
    ''' <summary>
    ''' Writes text left-aligned and padded with spaces to sz characters, e.g. "FD" in width 3 gives
    ''' "FD ". Longer text is logged and cut to sz, and an empty string just blanks the field.
    ''' </summary>
    Friend Sub PutInCharArray(ByRef c() As Char, ByRef pos As Integer, ByVal sz As Integer, ByVal txt As String)
        Dim cnt As Char() = txt.ToCharArray
        If sz < cnt.GetLength(0) Then
            AddMsg("String: " & txt & " is longer than " & sz.ToString & " characters", eMsgTyp.warn, True)
            ReDim Preserve cnt(sz - 1)
        End If
        Dim cPos As Integer
        For cPos = 0 To cnt.GetUpperBound(0)
            c(pos + cPos) = cnt(cPos)
        Next
        For cPos = cnt.GetLength(0) To sz - 1
            c(pos + cPos) = " "c
        Next
        pos += sz
    End Sub

    ''' <summary>
    ''' Reads a TIPSY message file and attaches each message to the yield it names; returns False if
    ''' the file is missing or cannot be read. Only lines starting with "Line" are used, split on
    ''' hyphens. The second piece must split on single spaces into exactly three tokens with a
    ''' numeric third token, whose first four digits give the group index and the next three the
    ''' yield index, matching the ids from CreateInputDat.
    ''' </summary>
    Friend Function LoadTIPSYerr(ByVal Filename As String) As Boolean
        If IO.File.Exists(Filename) Then
            Dim Lnes As String() = New String() {}

            Try
                Lnes = IO.File.ReadAllLines(Filename)
            Catch ex As Exception
                Return False
            End Try
            For i As Integer = 0 To Lnes.GetUpperBound(0)
                If Lnes(i).StartsWith("Line") Then
                    Dim halves() As String = Lnes(i).Split("-"c)
                    'Line 0000000  5 - EPLGM 003,0,0,0,0,0      0.5    7.000
                    Dim halfs() As String = halves(1).Trim.Split(" "c)
                    If halfs.GetUpperBound(0) = 2 AndAlso gIsNumeric(halfs(2)) Then
                        Dim y As String = halfs(2)
                        Dim yg As Integer = Convert.ToInt32(y.Substring(0, 4))
                        Dim ly As Integer = Convert.ToInt32(y.Substring(4, 3))
                        ' The third hyphen piece is the message, so any text after a further
                        ' hyphen is not kept. Messages starting with "Warning:" go to the yield's
                        ' Warnings and all others to Errors. Each array grows by one per message
                        ' and must already exist, possibly empty, for GetUpperBound to work.
                        If halves(2).Trim.StartsWith("Warning:") Then
                            ReDim Preserve cYldGrp(yg).cYield(ly).Warnings(cYldGrp(yg).cYield(ly).Warnings.GetUpperBound(0) + 1)
                            cYldGrp(yg).cYield(ly).Warnings(cYldGrp(yg).cYield(ly).Warnings.GetUpperBound(0)) = halves(2).Trim
                        Else
                            ReDim Preserve cYldGrp(yg).cYield(ly).Errors(cYldGrp(yg).cYield(ly).Errors.GetUpperBound(0) + 1)
                            cYldGrp(yg).cYield(ly).Errors(cYldGrp(yg).cYield(ly).Errors.GetUpperBound(0)) = halves(2).Trim
                        End If
                    End If
                End If
            Next
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Parses the lines of one TIPSY output file into TYield, first resetting its header, file
    ''' name, version and run date. Lines are trimmed, and blank lines and lines starting with ' are
    ''' skipped. A line starting with * switches the section: unknown markers switch to None and
    ''' *EOF stops. All other lines are handled by the current section.
    ''' </summary>
    Friend Sub LoadWGMFile(ByRef TYield As clsYield, ByRef Lnes() As String)
        Dim eSection As eFileTopic
        ' Starting capacity of cSpecData (indices 0 to 350); it grows by 50 whenever a row would
        ' pass it.
        Dim curCnt As Integer = 350
        Dim cnt As Integer = 0
        Dim prevAge As Double = -1

        With TYield
            .Header = ""
            .Filename = ""
            .ModelVersion = VersionTIPSY
            .RunDate = Now()
            For lcnt As Integer = 0 To Lnes.GetUpperBound(0)
                Dim curLine As String = Lnes(lcnt).Trim
                ' Inside the header, blank lines are kept as line breaks and text keeps its
                ' leading spaces.
                If eSection = eFileTopic.datHeader Then
                    If curLine = "" Then
                        .Header += vbCrLf
                        Continue For
                    Else
                        curLine = Lnes(lcnt).TrimEnd
                    End If
                End If

                If curLine <> "" Then
                    Select Case curLine.Substring(0, 1)
                        Case "'" 'comments
                            'ignore the line
                        Case "*"
                            Select Case curLine
                                Case "*EOF" : Exit For
                                Case "*AppType" : eSection = eFileTopic.datAppType
                                Case "*Header" : eSection = eFileTopic.datHeader
                                Case "*WoodlotData" : eSection = eFileTopic.wgmData
                                Case Else : eSection = eFileTopic.None
                            End Select
                        Case Else
                            Select Case eSection
                                Case eFileTopic.None
                                    'do nothing
                                Case eFileTopic.datHeader
                                    .Header += curLine & vbCrLf
                                Case eFileTopic.wgmData
                                    Dim colns() As String = curLine.Split(vbTab)
                                    ' A line whose first column starts with # heads a table. It
                                    ' reallocates cSpecData and clears the row count, previous age
                                    ' and thinning list, so data rows rely on such a line coming
                                    ' first, and only the last table in the file is kept.
                                    If colns(0).StartsWith("#") Then
                                        ReDim .cSpecData(curCnt)
                                        cnt = -1
                                        prevAge = -1
                                        ReDim .CTid(-1)
                                    Else
                                        Dim CurAge As Double = Convert.ToDouble(colns(0))
                                        ' Rows must not go back in age: an older row is skipped,
                                        ' but its age still becomes prevAge below.
                                        If CurAge >= prevAge Then
                                            cnt += 1
                                            If cnt > curCnt Then
                                                curCnt += 50
                                                ReDim Preserve .cSpecData(curCnt)
                                            End If
                                            .cSpecData(cnt) = New clsSpecData
                                            With .cSpecData(cnt)
                                                .eCT = eCTType.none
                                                .Age = Convert.ToInt32(CurAge)
                                                ' Columns 1 to 4 are stored as scaled integers, e.g.
                                                ' a height of 12.34 becomes 1234 and a DBH of 18.7
                                                ' becomes 187.
                                                .Heightx100 = Convert.ToInt32(Convert.ToDouble(colns(1)) * 100)
                                                .DBHx10 = Convert.ToInt32(Convert.ToDouble(colns(2)) * 10)
                                                .BasalAreax100 = Convert.ToInt32(Convert.ToDouble(colns(3)) * 100)
                                                .TPHx10 = Convert.ToInt32(Convert.ToDouble(colns(4)) * 10)
                                            End With
                                            .cSpecData(cnt).VolumeTotx10 = 0
                                            .cSpecData(cnt).VolumeDecx10 = 0

                                            ' Each species owns two volume columns starting at 7,
                                            ' so species k uses 7+2k and 8+2k. The first is read
                                            ' when the species' utilization for the project's
                                            ' coast/interior setting is 0, otherwise the second,
                                            ' e.g. species 1 uses column 9 or 10. A missing column
                                            ' counts as 0.
                                            For spcCode As Integer = 0 To .cSpecies.GetUpperBound(0)
                                                If .cSpecies(spcCode) IsNot Nothing AndAlso _
                                                      .cSpecies(spcCode).SpecVRI IsNot Nothing AndAlso _
                                                      .cSpecies(spcCode).SpecVRI.cSpecTIPSY IsNot Nothing Then
                                                    Dim iTot As Integer = 0
                                                    If .cSpecies(spcCode).SpecVRI.cSpecTIPSY.Utilization(cProject.CoastInterior) = 0 Then
                                                        If colns.GetUpperBound(0) >= 7 + spcCode * 2 Then
                                                            iTot = Convert.ToInt32(Convert.ToDouble(colns(7 + spcCode * 2)) * 10)
                                                        End If
                                                    Else
                                                        If colns.GetUpperBound(0) >= 8 + spcCode * 2 Then
                                                            iTot = Convert.ToInt32(Convert.ToDouble(colns(8 + spcCode * 2)) * 10)
                                                        End If
                                                    End If
                                                    .cSpecData(cnt).SpecVolx10(spcCode) = iTot
                                                    'CommercialVol used to calculate Utilization, so don't want to include non-com species
                                                    If .cSpecies(spcCode).Included AndAlso Not (.cSpecies(spcCode).SpecVRI.NonCommercial) Then
                                                        .cSpecData(cnt).VolumeTotx10 += iTot
                                                        If .cSpecies(spcCode).SpecVRI.Deciduous Then
                                                            .cSpecData(cnt).VolumeDecx10 += iTot
                                                        End If
                                                    End If
                                                End If
                                            Next
                                            ' Two rows with the same age mark a thinning: the
                                            ' second row's index goes into CTid, and an unchanged
                                            ' total volume tags the pair as pre-commercial,
                                            ' otherwise commercial. Because prevAge starts at -1,
                                            ' a table's first row cannot match when its age is
                                            ' non-negative, so cnt-1 is valid here.
                                            If CurAge - prevAge < 0.0001 Then
                                                ReDim Preserve .CTid(.CTid.GetUpperBound(0) + 1)
                                                .CTid(.CTid.GetUpperBound(0)) = cnt
                                                If .cSpecData(cnt).VolumeTotx10 = .cSpecData(cnt - 1).VolumeTotx10 Then
                                                    .cSpecData(cnt).eCT = eCTType.PostPCT
                                                    .cSpecData(cnt - 1).eCT = eCTType.PrePCT
                                                Else
                                                    .cSpecData(cnt).eCT = eCTType.PostCT
                                                    .cSpecData(cnt - 1).eCT = eCTType.PreCT
                                                End If
                                            End If

                                        End If

                                        prevAge = CurAge
                                    End If
                            End Select
                    End Select
                End If
            Next
            ' When any thinning was found, the last parsed row is dropped from the final size;
            ' with none, the array is trimmed to exactly the rows read.
            If .CTid.GetUpperBound(0) <> -1 Then
                System.Diagnostics.Debug.WriteLine(.cSpecData(.CTid(0)).Age.ToString)
                cnt -= 1
            End If
            ReDim Preserve .cSpecData(cnt)
        End With
    End Sub

    ''' <summary>
    ''' Makes sure each classifier column (eColType at or above Clsfr0) has an entry in cAllColumns.
    ''' A missing entry is created for classifier c with type Clsfr0 + c and read back from index
    ''' amtAllCols. The entry's displayed title is then set to the classifier's current name. The
    ''' final ReDim Preserve sizes cAllColumns to amtAllCols.
    ''' </summary>
    Friend Sub UpdateAllColumns()
        For c As Integer = 0 To cClassifiers.GetUpperBound(0)
            With cClassifiers(c)
                If .eColType >= eColumn.Clsfr0 Then
                    If .AllColumn Is Nothing Then
                        AddAllColumn(CType(c + eColumn.Clsfr0, eColumn), enumAllColumnGroups.Classifiers, True, .Name)
                        .AllColumn = cAllColumns(amtAllCols)
                        .eColType = .AllColumn.eColType
                    End If
                    .AllColumn.sOverrideTitle = .Name
                End If
            End With
        Next

        ReDim Preserve cAllColumns(amtAllCols)
    End Sub

End Module
