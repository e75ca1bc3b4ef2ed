Public Class frmBySpecies
#Region " Form Code "

    ''' <summary>
    ''' Items must be loaded before the settings so the saved group can be selected. That selection
    ''' raises SelectedValueChanged, which applies the group before CheckSpecies reports.
    ''' </summary>
    Private Sub frmBySpecies_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbUtiliz.Items.AddRange(cUtilizGroup)
        LoadBySpeciesSettings()
        CheckSpecies()
    End Sub

    Private Sub LoadBySpeciesSettings()
        If cBySpecies Is Nothing Then cBySpecies = New clsBySpecies
        txtFrom.Text = cBySpecies.TableFrom
        txtTo.Text = cBySpecies.TableTo
        txtStep.Text = cBySpecies.TableStep
        chkInput.Checked = cBySpecies.bInput
        chkHeight.Checked = cBySpecies.bHeight
        chkDBH.Checked = cBySpecies.bDBHg
        chkBasalArea.Checked = cBySpecies.bBasalArea
        chkTPH.Checked = cBySpecies.bStemsHa
        chkVol125.Checked = cBySpecies.bSpecies125
        chkVol175.Checked = cBySpecies.bSpecies175
        chkVolByUG.Checked = cBySpecies.bSpeciesUtil
        ' Any delimiter other than a comma is shown as tab.
        If cBySpecies.Delimiter = "," Then
            optDelimComma.Checked = True
        Else
            optDelimTab.Checked = True
        End If
        cmbUtiliz.SelectedItem = cBySpecies.cUtilizGroup
        txtRows.Text = cBySpecies.iRowsPerProcess.ToString("0")
        txtProcess.Text = cBySpecies.iConcurrentProc.ToString("0")
        txtbTIPSYpath.Text = pathTIPSY
        ' NullID must be -1 or an index into the six cmbNULL items, or this assignment throws.
        cmbNULL.SelectedIndex = cBySpecies.NullID
    End Sub

    Private Sub SaveBySpeciesSettings()
        ' A failed TryParse stores 0 in the setting, not the old value. The rows per process
        ' keep the old value unless a whole number above 0 is given, as a part needs rows.
        Single.TryParse(txtFrom.Text, cBySpecies.TableFrom)
        Single.TryParse(txtTo.Text, cBySpecies.TableTo)
        Single.TryParse(txtStep.Text, cBySpecies.TableStep)
        cBySpecies.bInput = chkInput.Checked
        cBySpecies.bHeight = chkHeight.Checked
        cBySpecies.bDBHg = chkDBH.Checked
        cBySpecies.bBasalArea = chkBasalArea.Checked
        cBySpecies.bStemsHa = chkTPH.Checked
        cBySpecies.bSpecies125 = chkVol125.Checked
        cBySpecies.bSpecies175 = chkVol175.Checked
        cBySpecies.bSpeciesUtil = chkVolByUG.Checked
        If optDelimComma.Checked = True Then
            cBySpecies.Delimiter = ","
        Else
            cBySpecies.Delimiter = Microsoft.VisualBasic.vbTab
        End If
        ' Nothing is stored when no group is selected.
        cBySpecies.cUtilizGroup = cmbUtiliz.SelectedItem
        Dim iRows As Int32
        If Int32.TryParse(txtRows.Text, iRows) AndAlso iRows > 0 Then cBySpecies.iRowsPerProcess = iRows
        Int32.TryParse(txtProcess.Text, cBySpecies.iConcurrentProc)
        pathTIPSY = txtbTIPSYpath.Text
        cBySpecies.NullID = cmbNULL.SelectedIndex
    End Sub

    ''' <summary>
    ''' Sums the Amount of each code in the Sp1 to Sp8 columns against cSpeciesVRI, matching without
    ''' case, and lists each unmatched code once.
    ''' </summary>
    Friend Sub CheckSpecies()
        'check that all input species are listed
        Dim iSpec(cSpeciesVRI.GetUpperBound(0)) As Int32
        For x = 0 To cSpeciesVRI.GetUpperBound(0)
            iSpec(x) = 0
        Next
        Dim SpecNotFound() As String = {}
        'look at each BTP column 
        For c = 0 To cCols.GetUpperBound(0) Step 1
            If cCols(c).cField IsNot Nothing Then 'check that column has a field specified
                Select Case cCols(c).cField.eBTP
                    Case modBTPinput.eBTPinput.Sp1_Pct To modBTPinput.eBTPinput.Sp8_Pct 'Species%
                        'look at each word
                        For w As Int32 = 0 To cCols(c).cList.cWords.GetUpperBound(0) Step 1
                            'species word is not empty
                            If cCols(c).cList.cWords(w).Word <> "" Then
                                Dim F As Int32 = -1
                                'look for it in the accepted SPECIES list
                                For idx = 0 To cSpeciesVRI.GetUpperBound(0)
                                    If String.Compare(cCols(c).cList.cWords(w).Word, cSpeciesVRI(idx).Code, True) = 0 Then
                                        'add species count
                                        iSpec(idx) += cCols(c).cList.cWords(w).Amount
                                        F = idx
                                        Exit For
                                    End If
                                Next
                                'could not find species name so add it to notfound list if necessary
                                If F = -1 Then
                                    Dim sF As Int32 = -1
                                    For s = 0 To SpecNotFound.GetUpperBound(0)
                                        If String.Compare(cCols(c).cList.cWords(w).Word, SpecNotFound(s), True) = 0 Then
                                            sF = s
                                            Exit For
                                        End If
                                    Next
                                    If sF = -1 Then 'add word to Species Not Found List()
                                        ' An empty array has upper bound -1, so the first unknown
                                        ' code goes in at index 0.
                                        sF = SpecNotFound.GetUpperBound(0) + 1
                                        ReDim Preserve SpecNotFound(sF)
                                        SpecNotFound(sF) = cCols(c).cList.cWords(w).Word
                                    End If
                                End If
                            End If
                        Next w
                    Case modBTPinput.eBTPinput.InitDensity
                    Case Else
                End Select
            End If
        Next c

        Dim sX As String = "" 'report string for text box

        'does cmbUtiliz have valid choice?
        If cmbUtiliz.SelectedIndex = -1 Then
            'you need to select a utilization group before procede
            sX &= "Please select a Utilization Group from the list above!" & vbCrLf
        End If

        'add to string the species not found 
        For i = 0 To SpecNotFound.GetUpperBound(0)
            sX &= SpecNotFound(i) & " <= Code not found in species list." & vbCrLf
        Next
        'print the accepted speices and the amount from the imported data
        If cmbUtiliz.SelectedIndex <> -1 Then
            Dim cUG As clsUtilizGroup = cmbUtiliz.SelectedItem
            sX &= ("Utilization Group: " & cUG.sName & vbCrLf)
            For i = 0 To cSpeciesVRI.GetUpperBound(0)
                If iSpec(i) > 0 Then 'species is in the list
                    ' "#,#0" groups thousands: 12345 shows as 12,345.
                    sX &= (cSpeciesVRI(i).Code & " - " & iSpec(i).ToString("#,#0") & vbCrLf)
                End If
            Next
        End If
        txtResults.Text = sX
    End Sub

    ''' <summary>
    ''' Fills each species' four temporary utilization slots from the group. CheckRules reads these
    ''' slots, so this must run first.
    ''' </summary>
    Private Sub ApplyUtilization(ByVal cUG As clsUtilizGroup)
        ' Slots are 0 coast second growth, 1 interior second growth, 2 coast old growth, 3
        ' interior old growth.
        For sx = 0 To cSpeciesVRI.GetUpperBound(0)
            cSpeciesVRI(sx).eTmpUtiliz(0) = enumUtiliz.Utiliz125 'coast young
            cSpeciesVRI(sx).eTmpUtiliz(1) = enumUtiliz.Utiliz125 'interi young
            cSpeciesVRI(sx).eTmpUtiliz(2) = enumUtiliz.Utiliz125 'coast old
            cSpeciesVRI(sx).eTmpUtiliz(3) = enumUtiliz.Utiliz125 'interi old
            ' Items apply in list order, so a later match overrides an earlier one, and "*"
            ' reaches every species. A slot no item covers stays at 12.5.
            For i = 0 To cUG.cUItem.GetUpperBound(0)
                ' all species .OR. SPECIES code equals then process
                If cUG.cUItem(i).Species = "*" OrElse String.Compare(cSpeciesVRI(sx).Code, cUG.cUItem(i).Species, True) = 0 Then
                    'applies to:
                    If cUG.cUItem(i).OgSg = enumOgSg.SecondGrowth Or cUG.cUItem(i).OgSg = enumOgSg.Both Then
                        If cUG.cUItem(i).CstInt = enumCoastInt.Coast Or cUG.cUItem(i).CstInt = enumCoastInt.Both Then
                            cSpeciesVRI(sx).eTmpUtiliz(0) = cUG.cUItem(i).Utilization
                        End If
                        If cUG.cUItem(i).CstInt = enumCoastInt.Interior Or cUG.cUItem(i).CstInt = enumCoastInt.Both Then
                            cSpeciesVRI(sx).eTmpUtiliz(1) = cUG.cUItem(i).Utilization
                        End If
                    End If
                    If cUG.cUItem(i).OgSg = enumOgSg.OldGrowth Or cUG.cUItem(i).OgSg = enumOgSg.Both Then
                        If cUG.cUItem(i).CstInt = enumCoastInt.Coast Or cUG.cUItem(i).CstInt = enumCoastInt.Both Then
                            cSpeciesVRI(sx).eTmpUtiliz(2) = cUG.cUItem(i).Utilization
                        End If
                        If cUG.cUItem(i).CstInt = enumCoastInt.Interior Or cUG.cUItem(i).CstInt = enumCoastInt.Both Then
                            cSpeciesVRI(sx).eTmpUtiliz(3) = cUG.cUItem(i).Utilization
                        End If
                    End If
                End If
            Next i
        Next sx
    End Sub

    ''' <summary>
    ''' Also raised by the selection made in LoadBySpeciesSettings. The Nothing test skips a cleared
    ''' selection.
    ''' </summary>
    Private Sub cmbUtiliz_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUtiliz.SelectedValueChanged
        If cmbUtiliz.SelectedItem IsNot Nothing Then
            ApplyUtilization(cmbUtiliz.SelectedItem)
            CheckSpecies()
        End If
    End Sub

    ''' <summary>
    ''' Copies the table range into tmpBTP, repairs the step and fills ageList with at most 1000
    ''' ages. Returns False only when the user cancels the adjustment message. Example: From 0, To
    ''' 100, Step 10 gives 11 ages, 0 to 100.
    ''' </summary>
    Private Function BuildAgeList(ByVal tmpBTP As clsBTP) As Boolean
        BuildAgeList = False
        Dim sRes As String = ""
        Dim idx As Int32 = -1
        'check table length support
        Dim maxSteps As Int32 = 1000
        tmpBTP.TableFrom = cBySpecies.TableFrom
        tmpBTP.TableTo = cBySpecies.TableTo
        tmpBTP.TableStep = cBySpecies.TableStep

        ' A step of 0 or less, which is also what a failed parse leaves, becomes 10. A positive
        ' step under 0.01 becomes 0.01.
        If tmpBTP.TableStep <= 0 Then
            tmpBTP.TableStep = 10
            sRes &= "Table step was set to '" & cBySpecies.TableStep.ToString & "' it has been defaulted to: " & tmpBTP.TableStep.ToString("0.00") & vbCrLf
        ElseIf tmpBTP.TableStep < 0.01 Then
            tmpBTP.TableStep = 0.01
            sRes &= "Table step was set to '" & cBySpecies.TableStep.ToString & "' it has been defaulted to: " & tmpBTP.TableStep.ToString("0.00") & vbCrLf
        End If

        ReDim Preserve ageList(maxSteps - 1)
        For i As Single = tmpBTP.TableFrom To tmpBTP.TableTo Step tmpBTP.TableStep
            idx += 1
            ' Example: From 0, Step 1, To 5000 keeps ages 0 to 999 and sets TableTo to 1000.
            If idx > ageList.GetUpperBound(0) Then
                'exceeded allowed rows
                tmpBTP.TableTo = i
                sRes &= "Max steps reached at age: " & i.ToString("0.00") & vbCrLf
                Exit For
            End If
            '-----BTP Table List......
            ageList(idx) = i 'add years to include in table
        Next
        ' If From is above To, no age is added, idx stays -1 and ageList ends up empty.
        ReDim Preserve ageList(idx) 'remove extra not needed

        If sRes <> "" Then
            If MessageBox.Show(sRes & vbCrLf & vbCrLf & "Press OK to continue with adjusted table specifications", "Invalid table specifications fixed", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                Return True
            Else
                Return False
            End If
        Else
            Return True 'everything is ok continue
        End If
    End Function

    ''' <summary>
    ''' Settings are saved first because BuildAgeList and MakePart read cBySpecies, not the
    ''' controls.
    ''' </summary>
    Private Sub cmdMake_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMake.Click

        SaveBySpeciesSettings()
        '---determine max rows per process
        Dim maxRowsInProc As Int32 = cBySpecies.iRowsPerProcess
        'a batch set-up for the part files, with the species mapping the user edited; the
        'project's own set-up keeps its input columns, by which MakePart cuts the input lines
        Dim tmpBTP As clsBTP = Nothing
        CreateBTP(tmpBTP, frmTIPSY.tmpBTP) 'creates BTP Utility Object
        If BuildAgeList(tmpBTP) = False Then
            Exit Sub
        End If

        ' cPart restarts empty on each run, so part indexes, and the file names taken from them,
        ' begin again at 0.
        ReDim cPart(-1)
        'write each data file with batch header rows and number of species used
        Dim sHeaderLine As String = ""
        Dim HeaderWords() As String = {}
        ' TIP files are binary: TIPtoCSV has put the table of them all in the first file's lines.
        For iFile As Int32 = 0 To If(eMode = enumMode.TIP, 0, cFiles.GetUpperBound(0))
            Dim FilePartID As Int32 = 0 'keep track of file part #
            Dim iLineCount As Int32 = 0 'keep track of the current record# starting at 0 after header
            Dim iLineFromDataStart As Int32 = 0
            Dim tempFilename As String = cFiles(iFile).FileOnlyNoExt  'file only no path no ext
            Dim rootFilename As String = cFiles(iFile).sPath & "\" & cFiles(iFile).FileOnlyNoExt  'path and file, no ext
            Dim oLoadIn As IO.TextReader = If(eMode = enumMode.TIP, New IO.StringReader(String.Join(vbCrLf, cFiles(iFile).sLines)), CType(IO.File.OpenText(cFiles(iFile).Filename()), IO.TextReader))

            Dim cLine As String = ""
            ' The header is only captured when HeaderRow is below DataFirstRow. Otherwise
            ' sHeaderLine keeps the previous file's value.
            While iLineCount < DataFirstRow
                cLine = oLoadIn.ReadLine
                If iLineCount = HeaderRow Then
                    sHeaderLine = cLine
                    HeaderWords = ProcessHeader(sHeaderLine)
                    ResetWords(maxRowsInProc)
                End If
                iLineCount += 1
            End While

            Dim xLns(maxRowsInProc - 1) As String
            Dim idx As Int32 = 0

            ' The first block starts at the 0-based line index DataFirstRow, and each later block
            ' starts where the previous one ended.
            iLineFromDataStart = iLineCount 'line index current - first data row

            While cLine IsNot Nothing
                cLine = oLoadIn.ReadLine
                xLns(idx) = cLine
                idx += 1 'increment line recount
                iLineCount += 1 'increate index counter
                If idx >= maxRowsInProc Then
                    MakePart(sHeaderLine, tmpBTP, tempFilename, rootFilename, FilePartID, xLns, iLineFromDataStart, HeaderWords)
                    FilePartID += 1
                    idx = 0
                    iLineFromDataStart = iLineCount
                End If
            End While
            ' idx also counts the Nothing stored when ReadLine reaches the end of the file, so idx
            ' - 1 real lines remain, and idx = 1 means only that end marker was left. Example: 3
            ' trailing lines give idx = 4 and keep xLns(0) to xLns(2).
            If idx > 1 Then 'last batch of lines not done
                ReDim Preserve xLns(idx - 2)
                MakePart(sHeaderLine, tmpBTP, tempFilename, rootFilename, FilePartID, xLns, iLineFromDataStart, HeaderWords)
            End If
            oLoadIn.Close()
            oLoadIn.Dispose()
        Next

        ' Start is enabled only after every part of every file has been built.
        cmdStart.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds one clsPart for a block of lines, sizes its per-row arrays to the block, builds rows,
    ''' flags rule issues and writes the part's data and batch files.
    ''' </summary>
    Private Sub MakePart(ByVal sHeaderRow As String, ByVal tmpBTP As clsBTP, ByVal tempFilename As String, ByVal rootFilename As String, ByVal FilePartID As Int32, ByVal lns() As String, ByVal lineFrom As Int32, ByVal sHeaderWords() As String)
        Dim idx As Int32 = cPart.GetUpperBound(0) + 1
        ReDim Preserve cPart(idx)
        cPart(idx) = New clsPart
        ' Example: file "stands", part 3 becomes "stands-0003".
        cPart(idx).PartFileName = tempFilename & "-" & FilePartID.ToString("0000")
        If cBySpecies.Delimiter = "," Then
            ' Out and error names come from the source file, not the part, so all parts of one
            ' file share them. Old copies are deleted only while building part 0.
            cPart(idx).OutFilename = rootFilename & "_out.csv"
            cPart(idx).ErrFilename = rootFilename & "_err.csv"
        Else
            cPart(idx).OutFilename = rootFilename & "_out.txt"
            cPart(idx).ErrFilename = rootFilename & "_err.txt"
        End If
        If FilePartID = 0 Then 'first file
            If IO.File.Exists(cPart(idx).OutFilename) Then IO.File.Delete(cPart(idx).OutFilename)
            If IO.File.Exists(cPart(idx).ErrFilename) Then IO.File.Delete(cPart(idx).ErrFilename)
        End If
        cPart(idx).FilePartID = FilePartID
        cPart(idx).InputHeaderWords = sHeaderWords

        cPart(idx).LineFrom = lineFrom
        ' LineTo is one past the last line: lineFrom 2 with 500 lines gives 502.
        cPart(idx).LineTo = lineFrom + lns.GetLength(0)
        cPart(idx).eStatus = enumStatus.created
        cPart(idx).cProcess = Nothing
        ReDim cPart(idx).Ident(lns.GetUpperBound(0))
        ReDim cPart(idx).Results(lns.GetUpperBound(0))
        ReDim cPart(idx).SpeciesUtilizationOG(lns.GetUpperBound(0))
        ReDim cPart(idx).SpeciesUtilizationSG(lns.GetUpperBound(0))
        ReDim cPart(idx).Issues(lns.GetUpperBound(0))
        'create preserved input columns if needed
        Dim sDL As String = ""
        ' With input columns off, xInputColums is empty and sDL stays "", so no delimiter is
        ' passed to ConvertToRows.
        If cBySpecies.bInput = True Then
            ReDim cPart(idx).xInputColums(lns.GetUpperBound(0))
            sDL = cBySpecies.Delimiter
        Else
            ReDim cPart(idx).xInputColums(-1)
        End If

        ' tmpBTP is reused for every part, and only its file names change with idx.
        tmpBTP.batchFileName = btpFileName(idx)
        tmpBTP.inputFileName = datFileName(idx)
        tmpBTP.outputFileName = outFileName(idx)
        tmpBTP.errorFileName = errFileName(idx)

        '----Create rows from data
        ResetWords(lns.GetUpperBound(0))
        ' CheckRules needs the rows built here because it reads each row's WordIdx.
        Dim cR() As clsRow = ConvertToRows(lns, lns.GetUpperBound(0), If(frmTIPSY.tmpBTP, tmpBTP), 0, sDL, cPart(idx))
        'process rules
        CheckRules(cR, cPart(idx))

        '-----Create output lines
        Dim sF() As String = CreateOut(cR)

        '-----Save out files ----
        System.IO.File.WriteAllLines(tmpBTP.inputFileName, sF)
        'create updated batch file
        btpUpdateInputColumns(tmpBTP)
        'save batch file
        SaveBTP(tmpBTP)
    End Sub

    ''' <summary>
    ''' Flags each row's site index and density against the limits of every species in it and builds
    ''' the 17.5 utilization masks. FIZ, SIndex_1, InitDensity, PN and ID must all be mapped to
    ''' columns, or their index stays -1 for the lookups below.
    ''' </summary>
    Private Sub CheckRules(ByVal cRows() As clsRow, ByVal cPt As modProcess.clsPart)
        Dim sbX As New System.Text.StringBuilder
        sbX.AppendLine("===============NEXT PART=====================")
        Dim sNOTFOUND() As String = {}
        Dim SpecIdx() As Int32 = {-1, -1, -1, -1, -1, -1, -1, -1}
        Dim InitDensityIdx As Int32 = -1
        Dim SIndexIdx As Int32 = -1
        Dim FIZColID As Int32 = -1
        Dim PNColID As Int32 = -1
        Dim IDcolID As Int32 = -1
        For c As Int32 = 0 To cCols.GetUpperBound(0) Step 1
            'we have something linked to this column
            If cCols(c).cField IsNot Nothing Then
                Select Case cCols(c).cField.eBTP
                    Case modBTPinput.eBTPinput.Sp1_Pct To modBTPinput.eBTPinput.Sp8_Pct 'Species %
                        ' SpecIdx has eight slots, so this relies on Sp1_Pct to Sp8_Pct having the
                        ' values 1 to 8. Slot s is later bit s of the utilization masks.
                        SpecIdx(cCols(c).cField.eBTP - 1) = c
                        'look at each word per column
                        For w As Int32 = 0 To cCols(c).cList.cWords.GetUpperBound(0) Step 1
                            'species word is not empty
                            If cCols(c).cList.cWords(w).Word <> "" Then
                                Dim F As Int32 = -1
                                'look for it in the accepted SPECIES list
                                For idx = 0 To cSpeciesVRI.GetUpperBound(0)
                                    'check species and Amount if it is not 0 add to count
                                    If String.Compare(cCols(c).cList.cWords(w).Word, cSpeciesVRI(idx).Code, True) = 0 Then
                                        cCols(c).cList.cWords(w).tmpIDX = idx
                                        F = idx
                                        Exit For
                                    End If
                                Next
                                'could not find species name so add it to notfound list if necessary
                                If F = -1 Then
                                    Dim sF As Int32 = -1
                                    For s = 0 To sNOTFOUND.GetUpperBound(0)
                                        If String.Compare(cCols(c).cList.cWords(w).Word, sNOTFOUND(s), True) = 0 Then
                                            sF = s
                                            Exit For
                                        End If
                                    Next
                                    If sF = -1 Then 'add word to Species Not Found List()
                                        sF = sNOTFOUND.GetUpperBound(0) + 1
                                        ReDim Preserve sNOTFOUND(sF)
                                        sNOTFOUND(sF) = cCols(c).cList.cWords(w).Word
                                        sbX.AppendLine("MISSING SPECIES: " & sNOTFOUND(sF))
                                    End If
                                End If
                            End If
                        Next
                    Case modBTPinput.eBTPinput.InitDensity 'trees per hectare
                        InitDensityIdx = c
                    Case modBTPinput.eBTPinput.SIndex_1
                        SIndexIdx = c
                    Case modBTPinput.eBTPinput.FIZ
                        FIZColID = c
                    Case modBTPinput.eBTPinput.PN
                        PNColID = c
                    Case modBTPinput.eBTPinput.ID
                        IDcolID = c
                End Select
            End If
        Next
        'loop through each row and see what issues there are after the UTILIZATION GROUP has been processed

        For xx = 0 To cRows.GetUpperBound(0)
            If cRows(xx) IsNot Nothing Then
                cPt.Issues(xx) = enumIssues.none
                ' CO_IDX is 0 for coast and 1 for interior, matching the eTmpUtiliz slots set in
                ' ApplyUtilization. Old growth is read at CO_IDX + 2.
                Dim CO_IDX As Int32 = 0
                Select Case cCols(FIZColID).cList.cWords(cRows(xx).WordIdx(FIZColID)).Word().Trim.ToUpper
                    Case "I" 'interior
                        CO_IDX = 1
                    Case "C", "A", "B" 'coastal
                        CO_IDX = 0
                    Case Else 'blank/ZERO is INTERIOR
                        CO_IDX = 1
                End Select
                Dim SiteIndex As Double = 0
                Double.TryParse(cCols(SIndexIdx).sWords(xx), SiteIndex)
                Dim Density As Int32 = 0
                Int32.TryParse(cCols(InitDensityIdx).sWords(xx), Density)

                Dim Regen_IDX As enumRegen = enumRegen.None
                ' Regen_IDX stays None for any code other than P, N or C, and it still indexes
                ' StemsMax and StemsMin.
                Select Case cCols(PNColID).cList.cWords(cRows(xx).WordIdx(PNColID)).Word().Trim.ToUpper
                    Case "P"
                        Regen_IDX = enumRegen.Planted
                    Case "N"
                        Regen_IDX = enumRegen.Natural
                    Case "C"
                        Regen_IDX = enumRegen.Clumped
                End Select
                'loop through the species and make sure the density is set to 0 so the sum will be correct
                For s = 0 To 7
                    If SpecIdx(s) <> -1 Then
                        Dim spI As Int32 = cCols(SpecIdx(s)).cList.cWords(cRows(xx).WordIdx(SpecIdx(s))).tmpIDX
                        ' tmpIDX is only set when a code matches above, so this test depends on
                        ' unmatched words already holding -1.
                        If spI <> -1 Then 'valid SPECIES CODE
                            Dim cSppBTPlimits As clsSpeciesTIPSY = Nothing
                            If cSpeciesVRI(spI).cSpeciesBTP.GetUpperBound(0) > 0 Then
                                'cross check against input with correct CO value...only if there are more then one
                                cSppBTPlimits = cSpeciesVRI(spI).cSpeciesBTP(CO_IDX).cSpeciesTIPSY
                            Else
                                'cross check against input with correct CO value... if there is only one speices match 
                                '(could be CO so just use first one)
                                cSppBTPlimits = cSpeciesVRI(spI).cSpeciesBTP(0).cSpeciesTIPSY
                            End If
                            ' A species whose height curve has no TIPSY species has no limits to check.

                            'check for siteMax
                            If cSppBTPlimits IsNot Nothing AndAlso SiteIndex > cSppBTPlimits.SImax Then
                                ' The And test keeps a flag from being added twice when several
                                ' species break the same limit, so += works like Or here.
                                If (cPt.Issues(xx) And enumIssues.SiteMax) = 0 Then cPt.Issues(xx) += enumIssues.SiteMax
                            End If
                            'check for siteMin
                            If cSppBTPlimits IsNot Nothing AndAlso SiteIndex < cSppBTPlimits.SImin Then
                                If (cPt.Issues(xx) And enumIssues.SiteMin) = 0 Then cPt.Issues(xx) += enumIssues.SiteMin
                            End If
                            'check for stemsmax
                            If cSppBTPlimits IsNot Nothing AndAlso Density > cSppBTPlimits.StemsMax(Regen_IDX) Then
                                If (cPt.Issues(xx) And enumIssues.StemsMax) = 0 Then cPt.Issues(xx) += enumIssues.StemsMax
                            End If
                            'check for stemsmin
                            If cSppBTPlimits IsNot Nothing AndAlso Density < cSppBTPlimits.StemsMin(Regen_IDX) Then
                                If (cPt.Issues(xx) And enumIssues.StemsMin) = 0 Then cPt.Issues(xx) += enumIssues.StemsMin
                            End If
                            'check utilization
                            If cSpeciesVRI(spI).eTmpUtiliz(CO_IDX) = enumUtiliz.Utiliz175 Then cPt.SpeciesUtilizationSG(xx) += (1 << s)
                            If cSpeciesVRI(spI).eTmpUtiliz(CO_IDX + 2) = enumUtiliz.Utiliz175 Then cPt.SpeciesUtilizationOG(xx) += (1 << s)
                        End If
                    End If
                Next
                If cPt.Issues(xx) <> 0 Then 'got an issue then record
                    sbX.AppendLine(cCols(IDcolID).sWords(xx) & " " & cPt.Issues(xx).ToString)
                End If
                cPt.Ident(xx) = cCols(IDcolID).sWords(xx)
            End If
        Next
        ' Appended, so each part's report follows the species summary already in the box.
        txtResults.Text &= sbX.ToString

    End Sub

    Private Sub chkVolByUG_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVolByUG.CheckedChanged
        lblUtilizGroup.Enabled = chkVolByUG.Checked
        cmbUtiliz.Enabled = chkVolByUG.Checked
    End Sub

    ''' <summary>
    ''' The trailing backslash lets Exists append "btipsy.exe" directly to the folder.
    ''' </summary>
    Private Sub GetFolder(ByRef txtbx As Windows.Forms.TextBox)

        diaFolder.SelectedPath = txtbx.Text
        If diaFolder.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtbx.Text = diaFolder.SelectedPath
            If txtbx.Text.EndsWith("\") = False Then txtbx.Text &= "\"
        End If
    End Sub

    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbTIPSYpath.TextChanged
        Dim txtbx As Windows.Forms.TextBox = sender
        Exists(txtbx)
    End Sub
    ''' <summary>
    ''' Pink means no such folder, yellow a folder without btipsy.exe, and green both present. Blank
    ''' text restores the default colour. A path typed without a trailing backslash is checked as
    ''' one joined name.
    ''' </summary>
    Private Sub Exists(ByRef txtbx As Windows.Forms.TextBox)
        If txtbx.Text.Trim = "" Then
            txtbx.BackColor = Nothing
        Else
            If System.IO.Directory.Exists(txtbx.Text) = False Then
                txtbx.BackColor = Color.LightPink
            ElseIf System.IO.File.Exists(txtbx.Text & "btipsy.exe") = False Then
                txtbx.BackColor = Color.LightYellow
            Else
                txtbx.BackColor = Color.PaleGreen
            End If
        End If
    End Sub

    Private Sub cmdbTIPSYpath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbTIPSYpath.Click
        GetFolder(txtbTIPSYpath)
    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        'Start Batch....
    End Sub
#End Region
End Class
