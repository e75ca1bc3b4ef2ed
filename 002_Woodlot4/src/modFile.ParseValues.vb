' Turns text cells from project files into typed values and builds column headings.
' PutColumnForest sends one trimmed cell to a clsForest property through the gInt, gBool, gDbl and
' gDate parsers, which turn blank or unparseable text into fixed fallback values and warnings.
' gArea, gAreaPerc, gInt and gDbl reach CDbl only for strings that gIsNumeric accepts.
' GetColumnName finds the section a column ID falls in and returns its short or descriptive
' heading, loading the VRI detail records through LoadVRIdetails on first need.
' GetColumnStandRotation formats a stand's site-index values for the original or a later rotation.
' Option Compare Text makes the = and Select Case string tests here case-insensitive.
Option Compare Text
Option Strict On

Imports System.Math
Imports System.IO
Imports System.Globalization

Partial Module modFile
    'DateTime Options
    'Project
    'Enums to Strings -- MUST CORRESPOND TO ENUM MODPLOT.eYIELDTYPE
    'Enums to Strings
    'Species Apperarance (Combo) Boxes include Ungrown
    'Constant size arrays -- Utizilation
    'Entire Project Combined Columns
    'Stand Rotation
    'Non Yields - Revegtation 
    'Forest Original
    'ReForestation (Rotation #2)
    'Stand Rotation
    'Non Yields - Revegtation 
    'Forest Original
    'ReForestation (Rotation #2)

    Friend Sub PutColumnForest(ByVal ColumnID As eColumn, ByVal cForest As clsForest, ByVal value As String)
        ' Writes one cell into the forest record chosen by ColumnID. The yield-method and
        ' regeneration cases read the current enum into oldvalue, pass it to Changed with the new
        ' index, and then write whatever oldvalue holds back to the property.
        Dim oldvalue As Integer
        ' Trimming here means every branch, free-text names and codes included, sees the cell
        ' without surrounding blanks.
        value = value.Trim
        With cForest
            Select Case CInt(ColumnID)
                Case eColumn.SECTIONforest
                    .YieldName = value
                Case eColumn.YieldMeth
                    oldvalue = CInt(.YieldType)
                    ' Accepts the display name, its numeric index or the matching sYieldTypeCode
                    ' entry. Under Option Compare Text, mixed-case labels such as "Custom" still
                    ' match the upper-cased value. Text that matches none of them leaves oldvalue
                    ' as it was read, so the existing yield type is written back. TASS and Custom
                    ' have no digit alias.
                    Select Case value.ToUpper
                        Case "VDYP", "0", sYieldTypeCode(0)
                            Changed(oldvalue, 0)
                        Case "TIPSY", "1", sYieldTypeCode(1)
                            Changed(oldvalue, 1)
                        Case "NC", "Non Commercial", "2", sYieldTypeCode(2)
                            Changed(oldvalue, 2)
                        Case "NSR", "3", sYieldTypeCode(3)
                            Changed(oldvalue, 3)
                        Case "TASS", sYieldTypeCode(4)
                            Changed(oldvalue, 4)
                        Case "Custom", sYieldTypeCode(5)
                            Changed(oldvalue, 5)
                    End Select
                    .YieldType = CType(oldvalue, eYieldType)
                ' There are six species slots per stand, and column SpCd1 maps to slot 0; the other
                ' per-species groups use the same offset scheme.
                Case eColumn.SpCd1 To eColumn.SpCd6 'Species Appearance
                    Dim cnt As Integer = ColumnID - eColumn.SpCd1
                    ' A blank or "0" code for a slot past the end of Species ends the call before
                    ' CheckSpecies runs, so empty trailing species columns add nothing. A real
                    ' code there goes on to CheckSpecies before Species(cnt) is indexed.
                    If (value = "" Or value = "0") And cnt > .Species.GetUpperBound(0) Then Exit Sub
                    CheckSpecies(cnt, cForest)
                    Dim oldcode As String = ""
                    ' A slot with no species record starts from an empty code. The species is then
                    ' set from whatever code Changed leaves in oldcode.
                    If .Species(cnt).SpecVRI IsNot Nothing Then oldcode = .Species(cnt).SpecVRI.Code
                    Changed(oldcode, value)
                    .Species(cnt).SetSpeciesByCode(oldcode)
                Case eColumn.SpPt1 To eColumn.SpPt6 'Percent Stocking
                    Dim cnt As Integer = ColumnID - eColumn.SpPt1
                    If (value = "" Or value = "0") And cnt > .Species.GetUpperBound(0) Then Exit Sub
                    CheckSpecies(cnt, cForest)
                    ' Percent is clamped to 0..100 with no default. "120" gives 100, blank or
                    ' non-numeric text gives 0, and text starting with a DWB marker gives -2.
                    Changed(.Species(cnt).Percent, gInt(value, False, 1, 0, 100))
                Case eColumn.SpIn1 To eColumn.SpIn6 'All Inclusive
                    Dim cnt As Integer = ColumnID - eColumn.SpIn1
                    ' Unlike the code and percent columns, any value for a slot past the array
                    ' bound is dropped, so these columns never extend Species.
                    If cnt > .Species.GetUpperBound(0) Then Exit Sub
                    CheckSpecies(cnt, cForest)
                    Changed(.Species(cnt).Included, gBool(value))
                Case eColumn.SpWG1 To eColumn.SpWG6 'Genetic Worth
                    Dim cnt As Integer = ColumnID - eColumn.SpWG1
                    If cnt > .Species.GetUpperBound(0) Then Exit Sub
                    CheckSpecies(cnt, cForest)
                    ' Genetic worth allows -1..30 with a default. "12" gives 12, "45" or "abc"
                    ' gives -1, and text starting with DWB gives -2.
                    Changed(.Species(cnt).GeneticWorth, gInt(value, True, 1, -1, 30))
                Case eColumn.GenWorth
                    Changed(.GW, gBool(value))
                Case eColumn.MinCutAge
                    Changed(.MinCutAge, gInt(value, True))
                Case eColumn.MinCutDBH
                    ' Stored in tenths: "17.5" times 10 is 175. A result below -1, or blank text,
                    ' becomes -1.
                    Changed(.MinCutDBHx10, gInt(value, True, 10.0, -1))
                Case eColumn.MinCutVol
                    Changed(.MinCutVolx10, gInt(value, True, 10.0, -1))
                Case eColumn.VAF
                    Changed(.VAF, gDbl(value))
                Case eColumn.RefStemsHa
                    Changed(.RefStemsHa, gInt(value, False))
                Case eColumn.RefBasalArea
                    ' Basal area is kept in tenths with no default. "12.34" becomes 123.4, which
                    ' CInt rounds to 123, and a negative entry is clamped to 0.
                    Changed(.RefBasalAreax10, gInt(value, False, 10.0))
                Case eColumn.RefAge
                    Changed(.RefAge, gInt(value, False))
                Case eColumn.RefHeight
                    Changed(.RefHeightx10, gInt(value, True, 10.0, -1))
                Case eColumn.RefDate '0.9.5
                    ' gDate tries the project date format first and d/M/yyyy second, then falls
                    ' back to its own free-form parsing.
                    Changed(.dRefDate, gDate(value, "d/M/yyyy"))
                Case eColumn.UtilizationFile
                    ' A bracketed value passes the inner text to SetUtilization, but UtilizCode
                    ' keeps the brackets because value itself is not changed.
                    If value.Contains("[") Then SetUtilization(value.Replace("[", "").Replace("]", "").Trim)
                    Changed(.UtilizCode, value)
                Case eColumn.Closure
                    ' Crown closure must be 1..100, so "0", "101" and blank all give -1.
                    Changed(.CrownClosure, gInt(value, True, 1, 1, 100))
                Case eColumn.StockClass
                    Changed(.StockClass, value)
                Case eColumn.OAF1
                    ' A fraction is scaled by 100, so "0.15" becomes 15. "2" gives 200, which is
                    ' over 150, so the result is -1.
                    Changed(.OAF1, gInt(value, True, 100.0, -1, 150))
                Case eColumn.OAF2
                    ' Same scaling as OAF1, but the lower bound is -2, so a computed -2 is kept
                    ' rather than replaced by -1.
                    Changed(.OAF2, gInt(value, True, 100, -2, 150))
                Case eColumn.Regen
                    ' Blank leaves Regen untouched. The guard also keeps value.Chars(0) from
                    ' failing on an empty string.
                    If value = "" Then Exit Sub
                    value = value.ToUpper
                    oldvalue = CInt(.Regen)
                    ' Only the first character counts, so "1 anything" selects index 1. A
                    ' character that matches neither the sRegenLtr letters nor 0..2 writes the old
                    ' value back.
                    Select Case value.Chars(0)
                        Case sRegenLtr(0), "0"c
                            Changed(oldvalue, 0)
                        Case sRegenLtr(1), "1"c
                            Changed(oldvalue, 1)
                        Case sRegenLtr(2), "2"c
                            Changed(oldvalue, 2)
                    End Select
                    .Regen = CType(oldvalue, eRegen)
                Case eColumn.Density
                    Changed(.Density, gInt(value, False))
                Case eColumn.Thin
                    Changed(.Thin, gBool(value))
                Case eColumn.Thinned
                    Changed(.Thinned, gInt(value, False))
                Case eColumn.ComThin
                    Changed(.ComThin, gBool(value))
                Case eColumn.CTStemha
                    Changed(.CTStemha, gInt(value, False))
                Case eColumn.CTHeight
                    Changed(.CTHeight, gInt(value, False))
                Case eColumn.Fert
                    Changed(.Fert, gBool(value))
                Case eColumn.FertAge
                    Changed(.FertAge, gInt(value, False))
                Case eColumn.NSRRestockin
                    Changed(.NSRRestockin, gInt(value, False))
                Case eColumn.NCHarvIn
                    Changed(.NCHarvIn, gInt(value, False))
                Case eColumn.NCVolHa
                    ' Scaled to tenths like the other x10 fields. With no default, non-numeric
                    ' text other than a DWB marker gives 0.
                    Changed(.NCVolHaX10, gInt(value, False, 10.0))
                Case eColumn.NCDecid
                    Changed(.NCDeciduous, gInt(value, False))
                Case eColumn.NCHeight
                    ' NCHeight is also stored times 10, so "4.5" gives 45.
                    Changed(.NCHeight, gInt(value, False, 10.0))
                Case eColumn.NCDesc
                    Changed(.NCDesc, value.Trim)
                Case eColumn.FIPstart  'kludge 0.9.7
                    Changed(.FIPstart, gBool(value))
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Returns the number times 10000 when it is below 100000 and unchanged otherwise, so "2.5"
    ''' gives 25000 and "250000" gives 250000. Non-numeric text gives -1. CInt rounds any fraction
    ''' left after scaling.
    ''' </summary>
    Friend Function gArea(ByVal Value As String) As Integer
        If gIsNumeric(Value) Then
            Dim dbl As Double = CDbl(Value)
            If dbl < 100000 Then
                Return CInt(dbl * 10000)
            Else
                Return CInt(dbl)
            End If
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' A percent sign anywhere marks a percentage, which is returned negative and in tenths: "25%"
    ''' gives -250. A plain number is scaled by 10000, so "1.5" gives 15000. Non-numeric text gives
    ''' 0.
    ''' </summary>
    Friend Function gAreaPerc(ByVal Value As String) As Integer
        'return negative if percent
        Dim perc As Boolean = False
        If Value.Contains("%") Then perc = True
        Value = Value.Replace("%", "").Trim
        If gIsNumeric(Value) Then
            If perc Then
                'return negative if percent
                Return CInt(CDbl(Value) * -10)
            Else
                Return CInt(CDbl(Value) * 10000)
            End If
        Else
            Return 0
        End If
    End Function


    ''' <summary>
    ''' Parses in two stages: exact formats first, then a tokenizer. The tokenizer splits on spaces,
    ''' commas, dashes, slashes and colons and assigns numbers to month, day, year, hour, minute and
    ''' second in that order. Each guess or rejection is reported through AddMsg as a warning. The
    ''' function reads the CanadianDates setting and counts strings it reinterprets in
    ''' numCanadianDates.
    ''' </summary>
    Friend Function gDate(ByVal sDate As String, Optional ByVal OldFmt As String = "") As Date
        'ACCEPTS "April 1, 2000", "March 1" "Mar 1", "1 May 2000" "48290", "1/2/1999"
        If sDate = "" Then
            ' Empty input warns and returns the same New Date(1900, 1, 1) placeholder used for a
            ' bad month, day or year below.
            AddMsg("Date not recognized: '" & sDate & "'", eMsgTyp.warn, True)
            Return New Date(1900, 1, 1)
        End If
        'Try ExactFormat (if given; special settings can override), then the format given by the
        'caller (if any)
        For Each fmt As String In {cProject.sDateFormat, OldFmt}
            ' An empty project format or an omitted OldFmt is skipped. A ParseExact failure falls
            ' through to the next format and then to the custom parser.
            If fmt = "" Then Continue For
            Try
                Return Date.ParseExact(sDate, fmt, CultureInfo.InvariantCulture)
            Catch ex As Exception
                'not in that format -- use custom parsing
            End Try
        Next


        'Custom
        Dim sPart As String = ""
        ' DIGIT and LETTER record what the current token holds. A token with both, such as "1st",
        ' is discarded when it ends.
        Dim DIGIT As Boolean = False
        Dim LETTER As Boolean = False

        ' A component still at 0 counts as unset, so the next number fills it. A literal 0 in the
        ' text therefore never occupies a slot.
        Dim month As Integer = 0
        Dim day As Integer = 0
        Dim year As Integer = 0
        ' Set when the month came from a name. This stops the day/month swap below.
        Dim NAMEDMONTH As Boolean = False

        Dim hr As Integer = 0
        Dim min As Integer = 0
        Dim sec As Integer = 0
        ' Only a PM token sets this. AM and a missing marker both leave the hour as written.
        Dim AMPM As Boolean = False

        Dim aMonthLongName() As String = {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"}
        Dim aMonthShortName() As String = {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}
        Dim aDayLongName() As String = {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"}
        Dim aDayShortName() As String = {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"}

        Dim aAMPM() As String = {"AM", "PM"}

        For Each c As Char In sDate.ToCharArray
            Select Case c
                ' A separator closes the current token. Runs of separators such as ", " produce
                ' empty tokens, which are skipped.
                Case " "c, ","c, "-"c, "/"c, ":"c
                    If sPart = "" Then
                        Continue For
                    End If
                    ' Letter tokens are matched by length: two letters can only be PM, three are
                    ' tried against short month names, and five or more against long month names.
                    ' Tokens that match nothing, such as weekday names, are ignored.
                    If LETTER And Not DIGIT Then
                        Select Case sPart.Length
                            Case 2
                                If String.Compare(sPart, "PM", True) = 0 Then AMPM = True
                            Case Is > 4
                                'Long: October
                                For i As Integer = 0 To aMonthLongName.GetUpperBound(0)
                                    If String.Compare(sPart, aMonthLongName(i), True) = 0 Then
                                        month = i + 1
                                        NAMEDMONTH = True
                                        Exit For
                                    End If
                                Next
                            Case 3
                                For i As Integer = 0 To aMonthShortName.GetUpperBound(0)
                                    If String.Compare(sPart, aMonthShortName(i), True) = 0 Then
                                        month = i + 1
                                        NAMEDMONTH = True
                                        Exit For
                                    End If
                                Next
                        End Select
                    End If
                    ' For "April 1, 2000", April sets month 4, so 1 goes to day and 2000 to year.
                    ' For "1/2/1999", the numbers fill month 1, day 2 and year 1999.
                    If DIGIT And Not LETTER Then
                        Dim num As Integer = CInt(sPart)
                        If month = 0 Then
                            month = num
                        ElseIf day = 0 Then
                            day = num
                        ElseIf year = 0 Then
                            year = num
                        ElseIf hr = 0 Then
                            hr = num
                        ElseIf min = 0 Then
                            min = num
                        ElseIf sec = 0 Then
                            sec = num
                        End If
                    End If
                    'Done with that
                    DIGIT = False
                    LETTER = False
                    sPart = ""
                Case "0"c To "9"c
                    sPart &= c
                    DIGIT = True
                Case Else
                    sPart &= c
                    LETTER = True
            End Select
        Next
        'Last one (suffix time has not been updated)
        If sPart <> "" Then
            If LETTER And Not DIGIT Then
                Select Case sPart.Length
                    Case 2
                        If String.Compare(sPart, "PM", True) = 0 Then AMPM = True
                    Case Is > 4
                        'Long: October
                        For i As Integer = 0 To aMonthLongName.GetUpperBound(0)
                            If String.Compare(sPart, aMonthLongName(i), True) = 0 Then
                                month = i + 1
                                NAMEDMONTH = True
                                Exit For
                            End If
                        Next
                    Case 3
                        For i As Integer = 0 To aMonthShortName.GetUpperBound(0)
                            If String.Compare(sPart, aMonthShortName(i), True) = 0 Then
                                month = i + 1
                                NAMEDMONTH = True
                                Exit For
                            End If
                        Next
                End Select
            End If
            If DIGIT And Not LETTER Then
                Dim num As Integer = CInt(sPart)
                If month = 0 Then
                    month = num
                ElseIf day = 0 Then
                    day = num
                ElseIf year = 0 Then
                    year = num
                ElseIf hr = 0 Then
                    hr = num
                ElseIf min = 0 Then
                    min = num
                ElseIf sec = 0 Then
                    sec = num
                End If
            End If
        End If
        'sort it
        Dim IsCanadian As Boolean = False

        ' A single number above 9999 with nothing else is read as an OLE Automation date serial
        ' through Date.FromOADate, as for "48290".
        If month > 9999 And day = 0 And year = 0 Then 'lone number: date serial
            Return Date.FromOADate(month)
        End If
        ' A first number over 31 can only be a year, so the order is taken as year, month, day.
        ' "2000/3/15" fills month 2000, day 3 and year 15, and is rearranged to year 2000, month
        ' 3, day 15.
        If month > 31 Then 'assume year:day:month
            Dim num As Integer = year
            year = month
            month = day
            day = num
        End If

        ' Under the month-first setting, a first number over 12 followed by a second of 12 or less
        ' is read as day-first for this string only. It is also counted and warned about, so
        ' "25/12" followed by a year becomes month 12, day 25.
        If Not CanadianDates Then
            If month > 12 And day <= 12 Then
                'Canadiandate and US setting.-- but day and month are different
                numCanadianDates += 1
                IsCanadian = True
                AddMsg("Canadian Date: '" & sDate & "'", eMsgTyp.warn, True)
            End If
        End If
        ' With the day-first setting, every numeric month/day pair is swapped. "12/25" followed by
        ' a year then gives month 25 and fails the month check. A named month stays where it was
        ' found.
        If CanadianDates Or IsCanadian Then
            If Not NAMEDMONTH Then 'Month Long or short
                'Canadian dates now Month/Day
                Dim num As Integer = day
                day = month
                month = num
            End If
        End If
        If month > 12 Then
            AddMsg("Invalid Month: '" & sDate & "'", eMsgTyp.warn, True)
            Return New Date(1900, 1, 1) 'null date
        End If
        If day > 31 Then
            AddMsg("Invalid Day: '" & sDate & "'", eMsgTyp.warn, True)
            Return New Date(1900, 1, 1) 'null date
        End If
        ' Two-digit years are widened in two steps. Years 1..29 get 2000 added, so 15 gives 2015.
        ' Years 30..99 fail that test and get 1900 added, so 45 gives 1945. A year of 0 means none
        ' was found.
        If year > 0 Then
            If year < 30 Then
                year += 2000
                AddMsg("Two digit Year + 2000: '" & sDate & "'", eMsgTyp.warn, True)
            End If
            If year < 100 Then
                year += 1900
                AddMsg("Two digit Year + 1900: '" & sDate & "'", eMsgTyp.warn, True)
            End If
        Else
            'no year
            AddMsg("Invalid Year: '" & sDate & "'", eMsgTyp.warn, True)
            Return New Date(1900, 1, 1)
        End If

        Dim retVal As Date = DateSerial(year, month, day)
        ' Time is applied only when an hour above 0 was found. PM adds 12 to hours below 12, so a
        ' trailing "3:30 PM" adds 15 hours and 30 minutes.
        If hr > 0 Then
            If hr < 12 And AMPM Then
                hr += 12
            End If
            ' An out-of-range time part ends the build early with a warning. The date is returned
            ' with only the parts already added.
            If hr > 23 Then
                AddMsg("Invalid Hour: '" & sDate & "'", eMsgTyp.warn, True)
                Return retVal
            End If
            retVal = retVal.AddHours(hr)
            If min > 60 Then
                AddMsg("Invalid Minute: '" & sDate & "'", eMsgTyp.warn, True)
                Return retVal
            End If
            retVal = retVal.AddMinutes(min)
            If sec >= 0 And sec < 60 Then
                retVal = retVal.AddSeconds(sec)
            Else
                AddMsg("Invalid Second: '" & sDate & "'", eMsgTyp.warn, True)
                Return retVal
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Only the first character is examined, so "Yes", "True" and "1" are true. Blank and anything
    ''' else are false.
    ''' </summary>
    Friend Function gBool(ByVal value As String) As Boolean
        If value = "" Then Return False
        Select Case value.Chars(0)
            Case "1"c, "T"c, "Y"c
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Checks characters instead of parsing. It allows one optional sign before any digit, digits,
    ''' at most one period, and commas anywhere, and returns true only if it saw at least one digit.
    ''' "1,234.5" passes, while "1.2.3", "5-" and "+" fail.
    ''' </summary>
    Friend Function gIsNumeric(ByVal value As String) As Boolean
        'Function doesn't handle thousands and decimals based on locale.
        Dim PlusMinus As Boolean = False
        Dim isDigit As Boolean = False
        Dim Decimal_ As Boolean = False
        For Each c As Char In value.Trim.ToCharArray
            Select Case c
                Case "+"c, "-"c
                    If isDigit Then Return False
                    If PlusMinus Then Return False
                    PlusMinus = True
                Case "0"c To "9"c
                    isDigit = True
                Case "."c
                    'only one Decimal
                    If Decimal_ Then Return False
                    Decimal_ = True
                ' Commas are accepted in any position and are not counted as digits.
                Case ","c
                ' After Trim, a space can only be interior. It is allowed between a sign and the
                ' digits, as in "- 5", but not after a digit has been seen.
                Case " "c
                    If isDigit Then Return False
                Case Else
                    Return False
            End Select
        Next
        Return isDigit
    End Function

    ''' <summary>
    ''' Scales the number, then applies the range. With HasDefault, an out-of-range result becomes
    ''' -1; without it, the result is clamped to Min or Max. CInt then rounds the scaled value, so
    ''' "12.34" with scl 10 gives 123.
    ''' </summary>
    Friend Function gInt(ByVal value As String, ByVal HasDefault As Boolean, Optional ByVal scl As Double = 1, _
                         Optional ByVal Min As Integer = 0, Optional ByVal Max As Integer = Int32.MaxValue) As Integer
        If gIsNumeric(value) Then
            Dim dbl As Double = CDbl(value) * scl
            If dbl > Max Then
                If HasDefault Then Return -1
                Return Max
            ElseIf dbl < Min Then
                If HasDefault Then Return -1
                dbl = Min
            End If
            Return CInt(dbl)
        Else
            ' The DWB markers are checked before HasDefault, so they yield -2 even for columns
            ' with no default. Other non-numeric text gives -1 with a default, or Min without one.
            If value.ToUpper.StartsWith("DWB") Then Return -2
            If value.ToUpper.StartsWith(sOldDWB) Then Return -2
            'label, defaultwithcode or delta
            If HasDefault Then Return -1
            Return Min
        End If
    End Function

    ''' <summary>
    ''' Blank or non-numeric text gives 0 instead of raising a conversion error.
    ''' </summary>
    Friend Function gDbl(ByVal value As String) As Double
        If gIsNumeric(value) Then
            Return CDbl(value)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Rebuilds cVRIVar with one slot per sVRIVar entry and fills each slot from the matching
    ''' record in VRIdetails.txt under pathProg. Slots whose short name has no record stay Nothing.
    ''' A missing file is reported as an error and leaves every slot Nothing.
    ''' </summary>
    Friend Sub LoadVRIdetails()
        'Loads the Detail file, even though metadata is already loading
        'and Detailed  values are static!
        Dim path As String = pathProg & "VRIdetails.txt"
        ' The ReDim clears entries from any earlier load. Once sVRIVar has entries, it also gives
        ' cVRIVar an upper bound above -1, which GetColumnName checks so that it loads only once.
        ReDim cVRIVar(sVRIVar.GetUpperBound(0))
        'Load File
        If Not File.Exists(path) Then
            AddMsg("VRIdeatils not found!: " & path, eMsgTyp.err, True)
            Exit Sub
        End If
        Dim s() As String = File.ReadAllLines(path)
        Dim i As Integer = 0
        While i <= s.GetUpperBound(0)
            ' A line starting with * opens a seven-line record. The lines are the attribute name
            ' after the star, then short name, converted name, forestry term, alias, description
            ' and permitted values; any | in the last two becomes a line break.
            If s(i).StartsWith("*") Then
                Dim c As New modVRI.clsVRIcolumn
                With c
                    .AttributeName = s(i).Substring(1).Trim
                    .ShortName = s(i + 1).Trim
                    ' A short name over 10 characters is shown in a message box but still loaded.
                    If .ShortName.Length > 10 Then
                        MessageBox.Show(.ShortName)
                    End If
                    .ConvertedName = s(i + 2).Trim
                    .ForestryTerm = s(i + 3).Trim
                    .sAlias = s(i + 4).Trim
                    .Description = s(i + 5).Replace("|", vbCrLf)
                    .PermittedValues = s(i + 6).Replace("|", vbCrLf)
                    ' i now points just past the record, and the i += 1 below moves one line
                    ' further. The line after each record is therefore passed over unread.
                    i += 7
                End With
                'Save the Column
                For c1 As Integer = 0 To sVRIVar.GetUpperBound(0)
                    If String.Compare(sVRIVar(c1), c.ShortName, True) = 0 Then
                        cVRIVar(c1) = c
                        Exit For
                    End If
                Next
            End If
            i += 1
        End While

    End Sub

    ''' <summary>
    ''' Returns the code-style heading when desc is False and the descriptive heading when True. It
    ''' finds the section the ID falls in and indexes that section's name array with the ID minus
    ''' the section start.
    ''' </summary>
    Friend Function GetColumnName(ByVal ColumnID As eColumn, ByVal desc As Boolean) As String
        'Check for classifiers
        Select Case CInt(ColumnID)
            ' Each Case Is >= sees only the IDs that the cases before it did not take. It covers
            ' IDs from its own section start up to the start handled by the previous case, so
            ' reordering these cases changes which section an ID lands in.
            Case Is >= eColumn.SECTIONclassifiers 'Classifiers
                If desc Then
                    ' Descriptive names come from cClassifiers by offset, with blank for an offset
                    ' past the loaded classifiers. Code names come from ColNameClassifier, which
                    ' receives the raw ID.
                    Dim i As Integer = ColumnID - eColumn.SECTIONclassifiers
                    If i <= cClassifiers.GetUpperBound(0) Then
                        Return cClassifiers(i).Name
                    Else
                        Return ""
                    End If
                Else
                    Return ColNameClassifier(ColumnID)
                End If
            Case Is >= eColumn.SECTIONvriIntAppDead 'SpeciesTally Dead
                If desc Then
                    ' An ID three past SECTIONvriIntAppDead gives cSpeciesIntApp(3).code followed
                    ' by " DEAD (m³/ha)".
                    Return cSpeciesIntApp(ColumnID - eColumn.SECTIONvriIntAppDead).desc & " DEAD (m³/ha)"
                Else
                    Return cSpeciesIntApp(ColumnID - eColumn.SECTIONvriIntAppDead).code & " DEAD (m³/ha)"
                End If
            Case Is >= eColumn.SECTIONvriCstAppDead
                If desc Then
                    Return cSpeciesCstApp(ColumnID - eColumn.SECTIONvriCstAppDead).desc & " DEAD (m³/ha)"
                Else
                    Return cSpeciesCstApp(ColumnID - eColumn.SECTIONvriCstAppDead).code & " DEAD (m³/ha)"
                End If
            Case Is >= eColumn.SECTIONvriIntAppLive 'SpeciesTally Live
                If desc Then
                    Return cSpeciesIntApp(ColumnID - eColumn.SECTIONvriIntAppLive).desc & " LIVE (m³/ha)"
                Else
                    Return cSpeciesIntApp(ColumnID - eColumn.SECTIONvriIntAppLive).code & " LIVE (m³/ha)"
                End If
            Case Is >= eColumn.SECTIONvriCstAppLive
                If desc Then
                    Return cSpeciesCstApp(ColumnID - eColumn.SECTIONvriCstAppLive).desc & " LIVE (m³/ha)"
                Else
                    Return cSpeciesCstApp(ColumnID - eColumn.SECTIONvriCstAppLive).code & " LIVE (m³/ha)"
                End If
            Case Is >= eColumn.SECTIONvriIntApp 'SpeciesTally 
                If desc Then
                    Return cSpeciesIntApp(ColumnID - eColumn.SECTIONvriIntApp).desc & " (m³/ha)"
                Else
                    Return cSpeciesIntApp(ColumnID - eColumn.SECTIONvriIntApp).code & " (m³/ha)"
                End If
            Case Is >= eColumn.SECTIONvriCstApp
                If desc Then
                    Return cSpeciesCstApp(ColumnID - eColumn.SECTIONvriCstApp).desc & " (m³/ha)"
                Else
                    Return cSpeciesCstApp(ColumnID - eColumn.SECTIONvriCstApp).code & " (m³/ha)"
                End If
            Case Is >= eColumn.SECTIONvri 'Variables
                ' cVRIVar is loaded on the first VRI column request. If the file was missing, its
                ' slots stay Nothing and the plain sVRIVar name is returned instead.
                If cVRIVar.GetUpperBound(0) = -1 Then LoadVRIdetails()
                'some are missing, ie, vri
                If cVRIVar.GetUpperBound(0) > -1 AndAlso cVRIVar(ColumnID - eColumn.SECTIONvri) IsNot Nothing Then
                    If desc Then
                        Return cVRIVar(ColumnID - eColumn.SECTIONvri).ForestryTerm
                    Else
                        Return cVRIVar(ColumnID - eColumn.SECTIONvri).AttributeName
                    End If
                Else
                    Return sVRIVar(ColumnID - eColumn.SECTIONvri)
                End If


            ' Silviculture columns for rotation #2 have no heading.
            Case eColumn.SECTIONsilviculture2 To eColumn.SECTIONsilvicultureEND2 'Stand Output Totals (ending with 5 not 4)
                Return ""
            ' Second-rotation headings reuse the first-rotation arrays. Descriptions get " -
            ' Rotation #2" appended and codes get a trailing 2.
            Case eColumn.SECTIONresults2 To eColumn.SECTIONresultsEND2
                If desc Then
                    Return ColResultsDesc(ColumnID - eColumn.SECTIONresults2) & " - Rotation #2"
                Else
                    Return ColResults(ColumnID - eColumn.SECTIONresults2) & "2"
                End If
            Case eColumn.SECTIONstandrotation2 To eColumn.SECTIONstandrotationEnd2 'Stand Rotation #2
                If desc Then
                    Return ColNameStandRotationDesc(ColumnID - eColumn.SECTIONstandrotation2) & " - Rotation #2"
                Else
                    ' Codes are cut to nine characters before the 2 is added, so a second-rotation
                    ' code is at most ten characters long.
                    If ColNameStandRotation(ColumnID - eColumn.SECTIONstandrotation2).Length > 9 Then
                        Return ColNameStandRotation(ColumnID - eColumn.SECTIONstandrotation2).Substring(0, 9) & "2"
                    Else
                        Return ColNameStandRotation(ColumnID - eColumn.SECTIONstandrotation2) & "2"
                    End If
                End If
            Case eColumn.SECTIONforest2 To eColumn.SECTIONforestEND2 'Forest #2 (all but ReForestation: 260=190)
                If desc Then
                    Return ColNameForestDesc(ColumnID - eColumn.SECTIONforest2) & " - Rotation #2"
                Else
                    Return ColNameForest(ColumnID - eColumn.SECTIONforest2) & "2"
                End If
            Case eColumn.SECTIONsilviculture To eColumn.SECTIONsilvicultureEND 'ReForestation
                If desc Then
                    Return ColNameReForestDesc(ColumnID - eColumn.SECTIONsilviculture)
                Else
                    Return ColNameReForest(ColumnID - eColumn.SECTIONsilviculture)
                End If
            Case eColumn.SECTIONresults To eColumn.SECTIONresultsEND 'Results 
                If desc Then
                    Return ColResultsDesc(ColumnID - eColumn.SECTIONresults)
                Else
                    Return ColResults(ColumnID - eColumn.SECTIONresults)
                End If
            Case eColumn.SECTIONstandrotation To eColumn.SECTIONstandrotationEnd 'Stand Rotation
                If desc Then
                    Return ColNameStandRotationDesc(ColumnID - eColumn.SECTIONstandrotation)
                Else
                    Return ColNameStandRotation(ColumnID - eColumn.SECTIONstandrotation)
                End If
            Case eColumn.SECTIONforest To eColumn.SECTIONforestEND 'Forest
                If desc Then
                    Return ColNameForestDesc(ColumnID - eColumn.SECTIONforest)
                Else
                    Return ColNameForest(ColumnID - eColumn.SECTIONforest)
                End If
            Case eColumn.Icon 'Special Icon Column
                Return "Icon"
            Case eColumn.SECTIONresultantoutput To eColumn.SECTIONresultantoutputEND 'Non Yields
                If desc Then
                    Return ColNameStandOutputDesc(ColumnID - eColumn.SECTIONresultantoutput)
                Else
                    Return ColNameStandOutput(ColumnID - eColumn.SECTIONresultantoutput)
                End If
            Case eColumn.SECTIONresultant To eColumn.SECTIONresultantEND 'TotalResultant
                If desc Then
                    Return ColNameResultantDesc(ColumnID - eColumn.SECTIONresultant)
                Else
                    Return ColNameResultant(ColumnID - eColumn.SECTIONresultant)
                End If
            Case Else
                ' An unknown ID is logged as an error with its numeric value and gets an empty
                ' heading.
                AddMsg("GetColumnName: " & CInt(ColumnID).ToString("0"), eMsgTyp.err, True)
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Rotation 0 reads the stand's own site-index fields. A later rotation reads
    ''' cReForest(Rotation - 1), so rotation 1 uses element 0. Values held in tenths are divided by
    ''' 10 and shown with one decimal, so 235 gives "23.5".
    ''' </summary>
    Friend Function GetColumnStandRotation(ByVal ColumnID As eColumn, ByVal Rotation As Integer, ByVal cstand As clsStand) As String
        If Rotation = 0 Then
            Select Case ColumnID
                Case eColumn.HarvAge
                    Return CalcHarvAge(cstand, Rotation)
                Case eColumn.SISpecies
                    Return cstand.SiteIndexSpeciesCode
                Case eColumn.SIAgeBH
                    ' A stored -1 in the age and height fields is shown as blank.
                    If cstand.SiteIndexAgeBHX10 = -1 Then Return "" Else Return (cstand.SiteIndexAgeBHX10 / 10).ToString("0.0")
                Case eColumn.SIAgeT
                    If cstand.SiteIndexAgeTX10 = -1 Then Return "" Else Return (cstand.SiteIndexAgeTX10 / 10).ToString("0.0")
                Case eColumn.SIHeight
                    If cstand.SiteIndexHeightX10 = -1 Then Return "" Else Return (cstand.SiteIndexHeightX10 / 10).ToString("0.0")
                Case eColumn.SECTIONstandrotation
                    ' The stand-rotation section column carries the site index itself and has no
                    ' -1 check.
                    Return (cstand.SiteIndexX10 / 10).ToString("0.0")
                Case Else
                    Return ""
            End Select
        End If
        'Only Some columns save for the ReForestation Rotation
        Select Case cstand.cReForest(Rotation - 1).Silvi
            Case eSilv.ClearcutNew
                Select Case ColumnID
                    Case eColumn.SECTIONstandrotation  'blank :new site index im #2
                        ' Without an override, the original stand's site index is shown in square
                        ' brackets, as in "[23.5]". This keeps it visibly apart from an entered
                        ' override such as "24.0".
                        If cstand.cReForest(Rotation - 1).SiteIndexOverrideX10 = -1 Then
                            Return "[" & (cstand.SiteIndexX10 / 10).ToString("0.0") & "]"
                        Else
                            Return (cstand.cReForest(Rotation - 1).SiteIndexOverrideX10 / 10).ToString("0.0")
                        End If
                    Case eColumn.HarvAge 'harvest age
                        Return CalcHarvAge(cstand, Rotation)
                    Case Else
                        Return ""
                End Select
            Case Else
                Return ""
        End Select
    End Function
End Module
