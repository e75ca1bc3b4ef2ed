' Turns saved text lines into program state: classifier definitions, display settings on the main
' form, and project fields in cProject. It also builds the ordered column list used for CSV
' output. LoadSettings and LoadProject each split one line through ConvertInput into a key and a
' value array, then dispatch on the key and log unknown keys through AddMsg instead of failing.
' Option Compare Text makes every string Select Case and = test here case-insensitive.
' BuildCSVcolumnList reads cClassifiers, so its output reflects only classifiers already added by
' LoadClassifier.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic

Partial Module modFile

    '''<summary>Add a new classifier with items</summary>
    Friend Sub LoadClassifier(ByVal itm() As String)
        ' Stays -1 when the line names one of the three fixed groups; the test before the
        ' All-column step relies on this to add a column only for newly created classifiers.
        Dim nClassifier As Integer = -1
        Dim curgrp As clsClassifier

        ' Field layout: itm(1) is the minimum match, itm(2) the classifier name, and itm(3) onward
        ' the item names; itm(0) is not read.
        Select Case itm(2).Trim.ToUpper
            Case "EXCLUDED", "FMLB"
                curgrp = grpFMLB
            Case "MAPSHEET"
                curgrp = grpMapsheet
            Case "OWNERSHIP"
                curgrp = grpOwnership
            Case Else
                ' Appends at the next index, so an empty array (upper bound -1) gives index 0. The
                ' column id SECTIONclassifiers + index matches the numbering used in
                ' BuildCSVcolumnList.
                nClassifier = cClassifiers.GetUpperBound(0) + 1
                ReDim Preserve cClassifiers(nClassifier)
                cClassifiers(nClassifier) = New modClassifier.clsClassifier(itm(2), eColumn.SECTIONclassifiers, nClassifier, 0, 0, 0, 0, Nothing, 0)
                curgrp = cClassifiers(nClassifier)
        End Select
        With curgrp
            ' Convert.ToInt32 throws on text that is not an integer, which stops the load of this
            ' line.
            .minmatch = Convert.ToInt32(itm(1))
            ' Example: six fields (upper bound 5) gives upper bound 2, three items from itm(3) to
            ' itm(5). With exactly three fields the bound is -1, the arrays are empty and the
            ' loops below do not run.
            ReDim .cItems(itm.GetUpperBound(0) - 3)
            ReDim .ItemNames(itm.GetUpperBound(0) - 3)
            ' A reference test, true only for the group chosen by "EXCLUDED" or "FMLB"; only those
            ' item names pass through FixFMLB.
            If curgrp Is grpFMLB Then
                For i As Integer = 0 To .cItems.GetUpperBound(0)
                    .cItems(i) = New clsClassItem
                    .cItems(i).Name = FixFMLB(itm(i + 3))
                    .ItemNames(i) = .cItems(i).Name
                Next
            Else
                For i As Integer = 0 To .cItems.GetUpperBound(0)
                    .cItems(i) = New clsClassItem
                    .cItems(i).Name = itm(i + 3)
                    .ItemNames(i) = .cItems(i).Name
                Next
            End If
            ' Sorting happens before the combo box is filled from ItemNames.
            .SortItems()

            'Add names to Item Selection dialog
            .cmb.Items.Clear()
            ' The dialog list is replaced, not appended to, so reloading a classifier does not
            ' duplicate entries.
            .cmb.Items.AddRange(.ItemNames)

            'Add column to ALL selection dialog
            If nClassifier <> -1 Then
                If .AllColumn Is Nothing Then
                    ' Only after this call is the new column taken from cAllColumns(amtAllCols),
                    ' so that slot must hold the column AddAllColumn just added.
                    AddAllColumn(CType(eColumn.SECTIONclassifiers + nClassifier, eColumn), enumAllColumnGroups.Classifiers, True, .Name)
                    .AllColumn = cAllColumns(amtAllCols)
                End If
                ' The title is reset to the classifier name even when the column already existed.
                .AllColumn.sOverrideTitle = .Name
            End If
        End With
    End Sub
    Friend Sub LoadSettings(ByVal ln As String)
        Dim itm As String = ""
        Dim dta() As String = {}
        ConvertInput(ln, itm, dta)
        Select Case itm
            ' The current filter is cleared first, so an unmatched name leaves no filter selected.
            ' Names are matched without regard to case.
            Case "ColFilter" : curColFilter = Nothing
                For j As Integer = 0 To cColFilter.GetUpperBound(0)
                    If String.Compare(dta(0), cColFilter(j).sName, True) = 0 Then
                        curColFilter = cColFilter(j)
                        Exit For
                    End If
                Next j
            Case "RowFilter" : curRowFilter = Nothing
                For j As Integer = 0 To cRowFilter.GetUpperBound(0)
                    If String.Compare(dta(0), cRowFilter(j).sName, True) = 0 Then
                        curRowFilter = cRowFilter(j)
                        Exit For
                    End If
                Next j
            ' Unparseable text gives a scale of 0 rather than an exception. The Convert.ToInt32
            ' lines below throw on non-integer text.
            Case "MapScale" : If Not Double.TryParse(dta(0), Display.Scl) Then Display.Scl = 0
            Case "MapMinX" : Display.MinMax.minX = Convert.ToInt32(dta(0))
            Case "MapMinY" : Display.MinMax.minY = Convert.ToInt32(dta(0))
            Case "MapMaxX" : Display.MinMax.maxX = Convert.ToInt32(dta(0))
            Case "MapMaxY" : Display.MinMax.maxY = Convert.ToInt32(dta(0))
            ' Convert.ToBoolean accepts "True" or "False" in any case and throws on anything else.
            Case "HideNonFMLB" : My.Forms.frmWoodlot.tsmHideNonFMLB.Checked = Convert.ToBoolean(dta(0))
            Case "SmallMap" : My.Forms.frmWoodlot.chkSmallMap.Checked = Convert.ToBoolean(dta(0))
            Case "ShowComments" : My.Forms.frmWoodlot.chkComments.Checked = Convert.ToBoolean(dta(0))
            Case "ShowVRI" : My.Forms.frmWoodlot.chkVRI.Checked = Convert.ToBoolean(dta(0))
            Case "ShowYieldGraphs" : My.Forms.frmWoodlot.chkYieldGraph.Checked = Convert.ToBoolean(dta(0))
            Case "SelectedOnly" : My.Forms.frmWoodlot.chkSelectedOnly.Checked = Convert.ToBoolean(dta(0))
            Case "FriendlyHeaders" : My.Forms.frmWoodlot.chkFriendlyColHeaders.Checked = Convert.ToBoolean(dta(0))
            Case "ExpandCodes" : My.Forms.frmWoodlot.chkDesc.Checked = Convert.ToBoolean(dta(0))
            Case "Legend" : My.Forms.frmWoodlot.tsbMapLegend.Checked = Convert.ToBoolean(dta(0))
            Case "Theme"
                ' If no theme name matches, the selection is left unchanged. The theme list is
                ' made visible only when an entry after the first is chosen.
                For i As Integer = 0 To My.Forms.frmWoodlot.tslMapTheme.Items.Count - 1
                    If String.Compare(My.Forms.frmWoodlot.tslMapTheme.Items.Item(i).ToString, dta(0), True) = 0 Then
                        My.Forms.frmWoodlot.tslMapTheme.SelectedIndex = i
                        If i > 0 Then My.Forms.frmWoodlot.tslMapTheme.Visible = True
                        Exit For
                    End If
                Next i
            Case "LabelFC"
                ' Accepts a boolean or a numeric index. Examples: "True" selects index 1, "False"
                ' index 0, and "2" index 2.
                Select Case dta(0)
                    Case "True" : My.Forms.frmWoodlot.tslMapLabel.SelectedIndex = 1
                    Case "False" : My.Forms.frmWoodlot.tslMapLabel.SelectedIndex = 0
                    Case Else : My.Forms.frmWoodlot.tslMapLabel.SelectedIndex = Convert.ToInt32(dta(0))
                End Select
            Case "UseLabelPos" : My.Forms.frmWoodlot.tsbLblPos.Checked = Convert.ToBoolean(dta(0))

            Case Else : AddMsg("Load settings item not found: " & itm, eMsgTyp.info, True)
        End Select
    End Sub
    ''' <summary>
    ''' Select Case True runs the first case whose test is true, and each test compares the key
    ''' case-insensitively.
    ''' </summary>
    Friend Sub LoadProject(ByVal ln As String)
        Dim itm As String = ""
        Dim dta() As String = {}
        ConvertInput(ln, itm, dta)
        With cProject
            Select Case True
                Case itm = "DateFormat" : .sDateFormat = dta(0)
                Case itm = "LastModified" : .dLastModified = gDate(dta(0), "")
                Case itm = "LastChanged" : .dLastChanged = gDate(dta(0), "")
                Case itm = "CreatedOn" : .dCreatedOn = gDate(dta(0), "")
                Case itm = "ProgramVersion" : .ProgramVersion = dta(0)
                Case itm = "VDYPversion" : .VDYPversion = dta(0)
                Case itm = "TIPSYversion" : .TIPSYversion = dta(0)
                Case itm = "SINDEXversion" : .SINDEXversion = dta(0)
                Case itm = "BaseYear" : .ProjectBaseYear = Convert.ToInt32(dta(0))
                Case itm = "Tenure" : .Tenure = dta(0)
                Case itm = "CompanyName" : .CompanyName = dta(0)
                Case itm = "UserName" : .UserName = dta(0)
                Case itm = "ScenarioNumber" : .ScenarioNumber = dta(0)
                ' This is the only key that uses every value. Multi-line descriptions arrive as
                ' several values and are rejoined with newlines.
                Case itm = "Description" : .Description = Join(dta, Environment.NewLine)
                Case itm = "ForestDist" : .ForestDist = dta(0)
                Case itm = "CoastInterior"
                    Select Case dta(0)
                        Case "C" : .CoastInterior = eCstInt.Coast
                        Case "I" : .CoastInterior = eCstInt.Interior
                        Case Else : .CoastInterior = eCstInt.none
                    End Select
                    ' The default utilization lookup below matches on CoastInterior, so this line
                    ' must be read before DefaultUtilizationFileCode; otherwise the earlier value
                    ' is used.
                    SetUtilization("")
                ' The code list at ColCodeIdx(eCodes.BEC) must already be loaded when this line is read.
                Case itm = "DefaultBEC" : .DefaultBEC = cCode(ColCodeIdx(eCodes.BEC)).Find(dta(0))
                Case itm = "DefaultUtilizationFileCode"
                    For i As Integer = 0 To cUtilization.GetUpperBound(0)
                        If cUtilization(i).CstInt = cProject.CoastInterior AndAlso cUtilization(i).Code = dta(0) Then
                            .DefaultUtilizationFile = cUtilization(i)
                            Exit For
                        End If
                    Next
                Case itm = "OAF1" : .OAF1 = Convert.ToInt32(dta(0))
                Case itm = "OAF2"
                    ' "DWB" or sOldDWB is stored as -2; any other value must be an integer.
                    If dta(0) = "DWB" OrElse dta(0) = sOldDWB Then .OAF2 = -2 Else .OAF2 = Convert.ToInt32(dta(0))
                Case itm = "MinCutAge" : .MinCutAge = Convert.ToInt32(dta(0))
                Case itm = "MinCutDBH" : .MinCutDBHx10 = Convert.ToInt32(dta(0))
                Case itm = "MinCutVol" : .MinCutVolx10 = Convert.ToInt32(dta(0))
                Case itm = "RegenDelay" : .RegenDelay = Convert.ToInt32(dta(0))
                Case itm = "PCperc" : .PCperc = Convert.ToInt32(dta(0))
                Case itm = "PCNext" : .PCNext = Convert.ToInt32(dta(0))
                Case itm = "PCAF" : .PCAF = Convert.ToInt32(dta(0))
                Case itm = "PCMinVolHa" : .PCMinVolHa = Convert.ToInt32(dta(0))
                Case itm = "PlanningHorizon" : .PlanningHorizon = Convert.ToInt32(dta(0))
                Case itm = "DisplayAge" : .DisplayAge = Convert.ToInt32(dta(0))
                Case itm = "AAC" : .AAC = Convert.ToInt32(dta(0))
                Case itm = "LRSY" : .LRSY = Convert.ToInt32(dta(0))
                ' The file holds a decimal that is stored as hundredths and rounded to an integer.
                ' For example, "3.7" becomes 370.
                Case itm = "AvgMAI" : .AvgMAIx100 = Convert.ToInt32(Convert.ToDouble(dta(0)) * 100.0#)
                Case itm = "YearManaged" : .YearManaged = Convert.ToInt32(dta(0))
                Case itm = "AutoAAC" : .AutoAAC = Convert.ToBoolean(dta(0))
                Case itm = "DisablePC" : .DisablePC = Convert.ToBoolean(dta(0))
                Case itm = "ConiferOnly" : .ConiferOnly = Convert.ToBoolean(dta(0))
                Case itm = "UsingSort" : .UsingSort = Convert.ToBoolean(dta(0))
                ' Either key name is accepted. "0"/"False" maps to MapPolySub, "1"/"True" to
                ' UniqueID, and "2" to RowID; any other value is shown in a message box and the
                ' field keeps its previous value.
                Case itm = "UsingUniqueID", itm = "UsingUniqueMethod"
                    Select Case dta(0)
                        Case "0", "False" : .UsingUniqueID = eUnique.MapPolySub
                        Case "1", "True" : .UsingUniqueID = eUnique.UniqueID
                        Case "2" : .UsingUniqueID = eUnique.RowID
                        Case Else : MessageBox.Show(dta(0))
                    End Select
                Case itm = "UsingName" : .bUseName = Convert.ToBoolean(dta(0))

                ' A name GetReport does not recognise gives eReport.Polygon.
                Case itm = "ReportMode" : cProject.eReportMode = GetReport(dta(0))

                Case itm = "ReportAdv" : .ReportAdv = Convert.ToBoolean(dta(0))
                Case itm = "ReportDate" : .ReportDate = gDate(dta(0), "MMMM d, yyyy - h:mm tt")
                Case itm = "ReportAreaGross" : .ReportAreaGross = dta(0)
                Case itm = "ReportAreaNet" : .ReportAreaNet = dta(0)
                Case itm = "ReportAreaInc" : .ReportAreaInc = dta(0)

                Case Else : AddMsg("Load project item not found: " & itm, eMsgTyp.info, True)
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Returns the position of the case-insensitive match in sReport, cast to eReport, so sReport
    ''' must list names in enum order. For example, a match at index 2 returns the eReport value 2;
    ''' no match returns Polygon.
    ''' </summary>
    Friend Function GetReport(ByVal mode As String) As eReport
        For i As Integer = 0 To sReport.GetUpperBound(0)
            If String.Compare(sReport(i), mode, True) = 0 Then Return CType(i, eReport)
        Next i
        Return eReport.Polygon
    End Function
    ''' <summary>
    ''' Fills CSVeCol in a fixed order: the resultant-output marker, the resultant range, one column
    ''' per classifier, the forest range, the stand-rotation range, forest2, the silviculture range,
    ''' then two stand-rotation markers. The 1001-slot buffer is trimmed at the end.
    ''' </summary>
    Friend Sub BuildCSVcolumnList()
        ReDim CSVeCol(1000)
        Dim col As Integer = -1
        col += 1 : CSVeCol(col) = eColumn.SECTIONresultantoutput
        ' Each range includes both its start and its END member.
        For c As eColumn = eColumn.SECTIONresultant To eColumn.SECTIONresultantEND Step 1
            col += 1 : CSVeCol(col) = c
        Next c

        ' Uses the same SECTIONclassifiers + index ids that LoadClassifier assigns.
        For i As Integer = 0 To cClassifiers.GetUpperBound(0)
            col += 1 : CSVeCol(col) = CType((eColumn.SECTIONclassifiers + i), eColumn)
        Next i
        For c As eColumn = eColumn.SECTIONforest To eColumn.SECTIONforestEND Step 1
            col += 1 : CSVeCol(col) = c
        Next c
        For c As eColumn = eColumn.SECTIONstandrotation To eColumn.SECTIONstandrotationEnd Step 1
            col += 1 : CSVeCol(col) = c
        Next c
        col += 1 : CSVeCol(col) = eColumn.SECTIONforest2
        For c As eColumn = eColumn.SECTIONsilviculture To eColumn.SECTIONsilvicultureEND Step 1
            col += 1 : CSVeCol(col) = c
        Next c
        col += 1 : CSVeCol(col) = eColumn.SECTIONstandrotation2
        col += 1 : CSVeCol(col) = eColumn.SECTIONstandrotationEnd2
        ' The three parallel arrays are sized to match, so index i describes the same column in
        ' all four.
        ReDim Preserve CSVeCol(col)
        ReDim CSVcolnum(col)
        ReDim CSVcolName(col)
        ReDim CSVcolDesc(col)
        For i As Integer = 0 To col
            ' Each column number starts at -1. The name comes from GetColumnName with False and
            ' the description with True, and both are trimmed.
            CSVcolnum(i) = -1
            CSVcolName(i) = GetColumnName(CSVeCol(i), False).Trim
            CSVcolDesc(i) = GetColumnName(CSVeCol(i), True).Trim
        Next i
    End Sub

End Module
