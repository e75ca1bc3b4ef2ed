' Runs the main window that gathers input files, maps their columns to batch input fields, writes
' a BatchTIPSY project and then follows its parts as they run. On load it reads the field and
' species tables from the program folder and links each VRI species to its curves. The project
' type chosen in New Project (eMode) then decides which files can be added, how the preview is
' read and how columns are found. The preview file's first lines feed ParseCSV, which fills cCols
' and shows the converted fixed-width rows. The column editor changes cCols and tmpBTP, the shared
' batch set-up that Save BTP copies into the written .btp and .dat files. The transposed report
' starts processes for the parts, and a timer imports each finished part's error and output files
' in order until all are done.
Option Compare Text
Option Strict On
Option Explicit On

Public Class frmTIPSY

    ''' <summary>
    ''' The project's batch set-up, shared by the species mapping dialog, the column editor,
    ''' ParseCSV and Save BTP; it stays Nothing until a .btp project is loaded or a handler creates
    ''' it with CreateBTP on first use.
    ''' </summary>
    Friend tmpBTP As clsBTP = Nothing
    ''' <summary>
    ''' Rebuilds the input columns from the preview lines, then refreshes the converted view; cCols
    ''' must be filled by ColumnsFromBTP or ProcessHeader before lstInput copies it.
    ''' </summary>
    Private Sub ParseCSV(ByVal lns() As String, ByVal cBTP As clsBTP)
        ' Fixed-width lines have no header: their columns are the batch set-up's active ones.
        ' Without a header row the first data row names the columns.
        If eMode = enumMode.BTP Or eMode = enumMode.FIXED Then
            ColumnsFromBTP(cBTP)
        Else
            Call ProcessHeader(lns(If(HeaderRow < 0, DataFirstRow, HeaderRow)))
        End If

        ' Clearing first keeps columns of an earlier parse out of the list; the items added are
        ' the clsColumn objects of cCols, which the column editor later assigns back in place.
        lstInput.Items.Clear()
        lstInput.Items.AddRange(cCols)

        ShowDataConvert(lns, cBTP)
    End Sub

    ''' <summary>
    ''' Shows the rows from DataFirstRow on in the fixed-width layout of the mapped columns, of
    ''' which CreateOut needs one at least.
    ''' </summary>
    Private Sub ShowDataConvert(ByVal lns() As String, ByVal cBTP As clsBTP)
        Dim NumRows As Integer

        ' Counts the rows from DataFirstRow to the end: 10 lines with DataFirstRow 2 gives 8.
        NumRows = lns.GetUpperBound(0) + 1 - DataFirstRow

        txtDataConvert.Text = ""
        ' Array.Exists checks each column, so a single mapped column is enough to go on; otherwise
        ' the box is left blank.
        If Not Array.Exists(cCols, Function(c) c.cField IsNot Nothing) Then Exit Sub

        'create/resize all arrays
        Call ResetWords(NumRows) 'resize and clear all arrays

        ' The last index is passed, not the count, with DataFirstRow as the first row converted;
        ' the given set-up decides how fields are cut.
        Dim cols As clsRow() = ConvertToRows(lns, lns.GetUpperBound(0), cBTP, DataFirstRow, "", Nothing)

        Dim strings As String() = CreateOut(cols)

        txtDataConvert.Lines = strings

    End Sub

    ''' <summary>
    ''' Sets up working folders, checks the TIPSY install and loads the lookup tables before any
    ''' project is opened; the TIPSY checks return early, so when btipsy.exe is not found the field
    ''' and species tables stay unloaded.
    ''' </summary>
    Private Sub frmTIPSY_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblBTP.Text = ""

        'get users temp path and ensure it exists
        pathTemp = My.Computer.FileSystem.SpecialDirectories.Temp
        ' A trailing separator lets later code append file names directly, giving a folder such as
        ' ...\Temp\TIPSYcsv\.
        If pathTemp.EndsWith("\") = False Then pathTemp &= "\"
        pathTemp &= "TIPSYcsv\"
        If System.IO.Directory.Exists(pathTemp) = False Then
            My.Computer.FileSystem.CreateDirectory(pathTemp)
        End If
        ' The second check reports a folder still missing after the create attempt; loading
        ' carries on regardless.
        If System.IO.Directory.Exists(pathTemp) = False Then
            System.Windows.Forms.MessageBox.Show("Temp path wasn't created: " & pathTemp)
        End If

        pathProg = Application.StartupPath
        If pathProg.EndsWith("\") = False Then pathProg &= "\"

        ' btipsy.exe is appended to pathTIPSY with no separator, so pathTIPSY has to end with one.
        If System.IO.Directory.Exists(pathTIPSY) Then
            If System.IO.File.Exists(pathTIPSY & "btipsy.exe") = False Then
                System.Windows.Forms.MessageBox.Show("TIPSY path not found: '" & pathTIPSY & "btipsy.exe'")
                Exit Sub
            End If
        Else
            System.Windows.Forms.MessageBox.Show("TIPSY path not found: '" & pathTIPSY & "'")
            Exit Sub
        End If


        ' Fields must be loaded before the column editor fills its type list from cBTPinField.
        Call LoadGroup(pathProg & "btpfields.txt")

        'load all species files
        Call LoadSpeciesTIPSY(pathProg & "speciesTIPSY.txt")
        Call LoadSpeciesVRI(pathProg & "speciesVRI.txt")
        Call LoadSpeciesHtVol(pathProg & "speciesHtVol.txt")
        Call LoadUtiliz(pathProg & "utiliz.txt")

        'make sure the user selected species match the VRI ones
        Call GetSpecies()
        ' The matching below needs cAllSpecies from LoadAllSpeciesSIndex, and cSpeciesVRI,
        ' cHeightToVol and cSpeciesTIPSY from the loads above, so this order must hold.
        Call LoadAllSpeciesSIndex()
        Dim sRes As String = ""
        ' Each VRI species gets one BTP entry per coast or interior variant of its curve, then a
        ' height curve, volume curve and TIPSY species; codes with no curve are gathered in sRes
        ' for a single message.
        For i = 0 To cSpeciesVRI.GetUpperBound(0)
            Dim idx As Integer = -1
            For j = 0 To cAllSpecies.GetUpperBound(0)
                ' Codes compare case-insensitively, and Exit For keeps the first match.
                If String.Compare(cAllSpecies(j).code, cSpeciesVRI(i).Code, True) = 0 Then
                    idx = j
                    ' Species with separate coast and interior curves get two entries from columns
                    ' 0 and 1 of curve row 0; the others get a single Both entry from column 0.
                    If cAllSpecies(j).bIntCst Then
                        ReDim cSpeciesVRI(i).cSpeciesBTP(1)

                        cSpeciesVRI(i).cSpeciesBTP(0) = New clsSpeciesBTP
                        cSpeciesVRI(i).cSpeciesBTP(0).eCstInt = enumCoastInt.Coast
                        cSpeciesVRI(i).cSpeciesBTP(0).cSpeciesCurve = cAllSpecies(j).cSpecCurve(0, 0)

                        cSpeciesVRI(i).cSpeciesBTP(1) = New clsSpeciesBTP
                        cSpeciesVRI(i).cSpeciesBTP(1).eCstInt = enumCoastInt.Interior
                        cSpeciesVRI(i).cSpeciesBTP(1).cSpeciesCurve = cAllSpecies(j).cSpecCurve(0, 1)
                    Else
                        ReDim cSpeciesVRI(i).cSpeciesBTP(0)

                        cSpeciesVRI(i).cSpeciesBTP(0) = New clsSpeciesBTP
                        cSpeciesVRI(i).cSpeciesBTP(0).eCstInt = enumCoastInt.Both
                        cSpeciesVRI(i).cSpeciesBTP(0).cSpeciesCurve = cAllSpecies(j).cSpecCurve(0, 0)
                    End If
                    Exit For
                End If
            Next

            ' idx stays -1 only when no curve code matched, so the code is listed in the warning.
            If idx = -1 Then
                sRes &= cSpeciesVRI(i).Code & vbCrLf
            End If

            'make sure the species height curves are available
            For j = 0 To cSpeciesVRI(i).cSpeciesBTP.GetUpperBound(0)
                ' Each entry takes its height code from the first cHeightToVol row whose
                ' HeightCode equals the curve's species, case-insensitively.
                For k = 0 To cHeightToVol.GetUpperBound(0)
                    If String.Compare(cHeightToVol(k).HeightCode, cSpeciesVRI(i).cSpeciesBTP(j).cSpeciesCurve.sSpecies, True) = 0 Then
                        cSpeciesVRI(i).cSpeciesBTP(j).HtCurve = cHeightToVol(k).HeightCode

                        'set the default to the assumed tipsy as opposed to the utilization
                        cSpeciesVRI(i).cSpeciesBTP(j).cSpeciesTIPSY = cSpeciesTIPSY(8)

                        ' Species flagged bNC get volume curve NC and keep the default TIPSY
                        ' species, skipping the code lookup below.
                        If cSpeciesVRI(i).bNC Then
                            cSpeciesVRI(i).cSpeciesBTP(j).VolCurve = "NC"
                            Exit For
                        End If
                        cSpeciesVRI(i).cSpeciesBTP(j).VolCurve = cHeightToVol(k).VolumeCode

                        'try and match with tipsy and utilization codes
                        For l = 0 To cSpeciesTIPSY.GetUpperBound(0)
                            ' There is no Exit For here, so when several TIPSY codes match the
                            ' last one is kept; with none, the default set above stays.
                            If String.Compare(cSpeciesTIPSY(l).code, cHeightToVol(k).VolumeCode, True) = 0 Then
                                cSpeciesVRI(i).cSpeciesBTP(j).cSpeciesTIPSY = cSpeciesTIPSY(l)
                            End If
                        Next
                        Exit For
                    End If
                Next
            Next
        Next

        ' All unmatched codes are shown together, one per line.
        If sRes <> "" Then
            System.Windows.Forms.MessageBox.Show(sRes)
        End If
    End Sub
    ''' <summary>
    ''' Reads the tab-separated field table into cBTPinField, indexed by field ID, and into
    ''' cBTPinGroup, one group per line; lines starting with # and lines with fewer than six fields
    ''' are skipped, and a missing file leaves no groups and every field slot Nothing.
    ''' </summary>
    Friend Sub LoadGroup(ByVal filename As String)


        ReDim cBTPinGroup(-1)
        ' Slots 0 to 135 hold the fields by ID, so each StartID plus count in the file must stay
        ' within that range; IDs no line covers stay Nothing.
        ReDim cBTPinField(135)

        If System.IO.File.Exists(filename) Then
            Dim fields() As String
            For Each line In System.IO.File.ReadAllLines(filename)
                If line.StartsWith("#") = False Then
                    fields = line.Split(ControlChars.Tab)
                    If fields.GetUpperBound(0) >= 5 Then

                        ReDim Preserve cBTPinGroup(cBTPinGroup.GetUpperBound(0) + 1)
                        cBTPinGroup(cBTPinGroup.GetUpperBound(0)) = New clsBTPinputGroup
                        With cBTPinGroup(cBTPinGroup.GetUpperBound(0))
                            ' Columns: 0 first field ID, 1 section, 2 name, 3 non-empty to hide, 4
                            ' count of fields, 5 width; a blank count means one field and a blank
                            ' width means 3.
                            Dim StartID As Integer = CInt(fields(0))
                            .Section = fields(1)

                            Dim max As Integer = 3
                            If fields(5) <> "" Then max = CInt(fields(5))

                            Dim bHidden As Boolean = False
                            If fields(3) <> "" Then bHidden = True
                            Dim num As Integer = 0
                            ' A line with ID 20 and count 4 gives num 3 and fills slots 20 to 23,
                            ' all with the same name, width and hidden flag, each with eBTP set to
                            ' its own slot number.
                            If fields(4) <> "" Then num = CInt(fields(4)) - 1

                            ReDim .cBTPinField(num)
                            For j = 0 To num

                                cBTPinField(StartID + j) = New clsBTPinputField
                                cBTPinField(StartID + j).Name = fields(2)
                                cBTPinField(StartID + j).InitialWidth = max
                                cBTPinField(StartID + j).Hidden = bHidden
                                cBTPinField(StartID + j).eBTP = CType(StartID + j, eBTPinput)

                                ' The group holds the same objects as cBTPinField, so a change
                                ' made through either is seen by both.
                                .cBTPinField(j) = cBTPinField(StartID + j)

                            Next

                        End With

                    End If
                End If
            Next

        End If


    End Sub

    ''' <summary>
    ''' Creates the shared set-up on first use so the mapping dialog edits tmpBTP itself, which Save
    ''' BTP later copies into the written project.
    ''' </summary>
    Private Sub tsmSpeciesMapping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSpeciesMapping.Click
        Dim dlgSpec As frmSpecMap = New frmSpecMap
        If tmpBTP Is Nothing Then
            CreateBTP(tmpBTP)
        End If

        dlgSpec.smBTP = tmpBTP

        dlgSpec.ShowMapping()

        dlgSpec.ShowDialog()

        dlgSpec.Dispose()

    End Sub

    Private Sub tsmAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAbout.Click
        Dim dlgAbout As frmAbout = New frmAbout
        dlgAbout.ShowDialog()
        dlgAbout.Dispose()
    End Sub

    Private Sub tsmBTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmBTP.Click
        Dim dlg As frmBTP = New frmBTP
        dlg.ShowDialog()
        dlg.Dispose()
    End Sub

    Private Sub tsmTransposed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Records a part's status; the timer shows it on its next tick through refreshParts.
    ''' </summary>
    Friend Sub UpdateStatus(ByVal partID As Integer, ByVal eStatus As enumStatus)

        cPart(partID).eStatus = eStatus

    End Sub
    ''' <summary>
    ''' Each tick redraws the part list and, unless an import loop is already running, imports
    ''' whichever finished parts come next in order.
    ''' </summary>
    Private Sub timRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timRefresh.Tick

        refreshParts()

        If Not Importing Then
            StartImporting()
        End If

        Application.DoEvents()

    End Sub

    Private Sub ShowComplete()
        Dim err As Integer = 0
        Dim warn As Integer = 0
        For i = 0 To cPart.GetUpperBound(0)
            err += cPart(i).NumError
            warn += cPart(i).NumWarning
        Next

        System.Windows.Forms.MessageBox.Show("Run complete with " & err.ToString("0") & " errors and " & warn.ToString("0") & " warnings!")

    End Sub
    ''' <summary>
    ''' Assigning each item back makes the list redraw its text; the selection moves to the
    ''' highest-numbered complete part, or to the first part when none is complete. lstParts must
    ''' hold at least as many items as cPart.
    ''' </summary>
    Private Sub refreshParts()
        Dim CompleteID As Integer = 0 'start with default of first part
        For i = 0 To cPart.GetUpperBound(0)
            lstParts.Items(i) = cPart(i)

            If cPart(i).eStatus = enumStatus.complete Then
                CompleteID = i
            End If
        Next
        lstParts.SelectedIndex = CompleteID
    End Sub
    ''' <summary>
    ''' True while StartImporting's loop runs, so a second call returns at once.
    ''' </summary>
    Dim Importing As Boolean = False
    ''' <summary>
    ''' Index of the next part to import; parts are imported strictly in this order.
    ''' </summary>
    Dim ImportPartID As Integer = 0
    ''' <summary>
    ''' Imports ready parts from ImportPartID onward until one is not ready, so a later part that
    ''' finishes first waits for the earlier ones; after the last part it stops the timer, resets
    ''' the index and reports the totals.
    ''' </summary>
    Private Sub StartImporting()
        If Not Importing Then

            ' Also ends a run whose index is already past the end: with an empty cPart the bound
            ' is -1, so 0 > -1 finishes at once.
            If ImportPartID > cPart.GetUpperBound(0) Then
                timRefresh.Enabled = False
                ImportPartID = 0 'resets for next project
                Call refreshParts()
                Call ShowComplete()
                Exit Sub
            End If
            Importing = True
            While cPart(ImportPartID).eStatus = enumStatus.readytoimport
                Call ImportPart(ImportPartID)
                ' Marked complete after importing so refreshParts can select it.
                cPart(ImportPartID).eStatus = enumStatus.complete

                ImportPartID += 1
                If ImportPartID > cPart.GetUpperBound(0) Then
                    timRefresh.Enabled = False
                    ImportPartID = 0 'resets for next project
                    Call refreshParts()
                    Call ShowComplete()
                    Exit While
                End If
            End While

            Importing = False

        End If

    End Sub
    ''' <summary>
    ''' Reads the part's error file before its output file, each only if it exists.
    ''' </summary>
    Private Sub ImportPart(ByVal PartID As Integer)


        If System.IO.File.Exists(errFileName(PartID)) Then
            ProcessErrorFile(PartID)
        End If

        If System.IO.File.Exists(outFileName(PartID)) Then
            ProcessOutputFile(PartID) 'checks every time new file is found
        End If

        If System.IO.File.Exists(datFileName(PartID)) Then
        End If

    End Sub
    ''' <summary>
    ''' Writes a new project under the chosen name: the .btp, the .dat input built from the preview
    ''' file and a placeholder .out, with the .err name recorded, all sharing one base name.
    ''' </summary>
    Private Sub tsmSaveBTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSaveBTP.Click


        Dim dlgSave As New SaveFileDialog
        dlgSave.Title = "Save BTP and Input files"
        dlgSave.Filter = "BatchTIPSY (*.btp)|*.btp"
        dlgSave.FilterIndex = 0

        If dlgSave.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim tBTP As New clsBTP
            Dim filename As String

            filename = dlgSave.FileName

            'remove extension
            Dim idx As Integer
            ' Picking C:\runs\stand.btp gives the base C:\runs\stand for all four files.
            idx = filename.LastIndexOf(".")
            filename = filename.Substring(0, idx)

            ' The species mapping is the project's, as edited in Species Mapping.
            Call CreateBTP(tBTP, tmpBTP)
            tBTP.batchFileName = filename & ".btp"
            tBTP.inputFileName = filename & ".dat"
            tBTP.outputFileName = filename & ".out"
            tBTP.errorFileName = filename & ".err"
            ' Table ages 0 to 200 in steps of 5 give 41 rows per table.
            tBTP.TableFrom = 0
            tBTP.TableTo = 200
            tBTP.TableStep = 5
            tBTP.tableformat = 2


            ' The preview holds at most MaxPreviewRows + 1 lines, so a file it did not reach the end
            ' of is read whole. Rows start at DataFirstRow, and fixed-width input is cut at the
            ' project's batch columns.
            Dim lines As String() = cFiles(PreviewFileID).sLines
            If Not cFiles(PreviewFileID).bComplete Then lines = System.IO.File.ReadAllLines(cFiles(PreviewFileID).Filename)
            Call ResetWords(lines.GetUpperBound(0))
            ' Uses tmpBTP, not tBTP, so the columns placed in the column editor decide where
            ' fields are cut.
            Dim cols As clsRow() = ConvertToRows(lines, lines.GetUpperBound(0), tmpBTP, DataFirstRow, "", Nothing)
            Dim lns As String() = CreateOut(cols)

            System.IO.File.WriteAllLines(tBTP.inputFileName, lns)

            ' The output file holds placeholder text until a run writes it.
            System.IO.File.WriteAllText(tBTP.outputFileName, "Press run to start!")

            ' Column positions are set on tBTP before SaveBTP writes it.
            btpUpdateInputColumns(tBTP)


            SaveBTP(tBTP)


        End If

        dlgSave.Dispose()

    End Sub

    ''' <summary>
    ''' Makes the given file the only entry and the preview; ReDim Preserve to index 0 drops any
    ''' other files.
    ''' </summary>
    Private Sub LoadInputFile(ByVal filename As String)
        'setup the preview file
        ReDim Preserve cFiles(0)
        cFiles(0) = New clsFile(filename)
        PreviewFileID = 0
        LoadPreview()

        lstFiles.DataSource = cFiles
    End Sub
    ''' <summary>
    ''' Handles both the menu item and cmdNew, whose caption is set below to the chosen project
    ''' type.
    ''' </summary>
    Private Sub tsmNewProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNewProject.Click, cmdNew.Click
        ' The project type decides how every listed file is read, so it may change only while the
        ' list is empty.
        If cFiles.GetUpperBound(0) > -1 Then
            System.Windows.Forms.MessageBox.Show("All files must be removed before changing the project type.")
            Exit Sub
        End If

        Dim dlg As New frmNew

        dlg.cmbTemplate.Items.Clear()
        dlg.cmbTemplate.Enabled = False
        dlg.optTemplate.Enabled = False


        ' Opens the dialog on the current type.
        Select Case eMode
            Case enumMode.empty
                dlg.optEmpty.Checked = True
            Case enumMode.BTP
                dlg.optBTP.Checked = True
            Case enumMode.TIP
                dlg.optTIP.Checked = True
            Case enumMode.DELIMITED
                dlg.optCSV.Checked = True
            Case enumMode.FIXED
                dlg.optDAT.Checked = True
            Case enumMode.VRI
                dlg.optVRI.Checked = True

        End Select


        lblBTP.Text = ""
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

            'set datain
            'try and load or create BTP file

            If dlg.optBTP.Checked = True Then
                ' Only the BatchTIPSY choice loads anything here; the mode chain below sets no BTP
                ' case, so eMode stays BTP even when no file was picked.
                eMode = enumMode.BTP
                'get the file (*.btp project file)
                Dim Files() As String = GetFiles("Import BatchTIPSY Project", "BatchTIPSY (*.btp)|*.btp", 0, False)
                If Files.GetUpperBound(0) = 0 Then
                    Call LoadBTP(tmpBTP, Files(0))
                    lblBTP.Text = Files(0)
                    ' Its input has no header row, and its data starts after SkipLines lines.
                    chkHeaderRow.Checked = False
                    numStart.Value = tmpBTP.SkipLines + 1
                    Dim cfile As New clsFile(Files(0))
                    Dim inputfile As String = tmpBTP.inputFileName
                    If System.IO.File.Exists(inputfile) = True Then
                        'should casuse a preview to happen
                        LoadInputFile(inputfile)
                    Else
                        'look in <btppath>\file.dat for input
                        inputfile = cfile.sPath & "\" & inputfile.Substring(inputfile.LastIndexOfAny({"\"c, "/"c}) + 1).Trim
                        ' A stored input path that no longer exists is retried by file name alone
                        ' in the .btp file's folder, so D:\old\stands.dat becomes stands.dat
                        ' beside the project.
                        If System.IO.File.Exists(inputfile) = True Then
                            LoadInputFile(inputfile)
                        End If
                    End If
                End If

            ElseIf dlg.optTemplate.Checked = True Then

            End If


            'set mode
            If dlg.optEmpty.Checked = True Then
                eMode = enumMode.empty
            ElseIf dlg.optTIP.Checked = True Then
                eMode = enumMode.TIP
            ElseIf dlg.optCSV.Checked = True Then
                eMode = enumMode.DELIMITED
            ElseIf dlg.optDAT.Checked = True Then
                eMode = enumMode.FIXED
            ElseIf dlg.optVRI.Checked = True Then
                eMode = enumMode.VRI
            End If


            'turn on/off start line
            grpTemplate.Visible = (eMode = enumMode.BTP Or eMode = enumMode.DELIMITED Or eMode = enumMode.FIXED)

            'set delimiters list
            Select Case eMode
                Case enumMode.BTP, enumMode.FIXED
                    cmbDelim.Items.Clear()
                    cmbDelim.Items.Add(cDelim(eDelim.Fixed))
                    cmbDelim.SelectedIndex = 0
                Case enumMode.DELIMITED
                    cmbDelim.Items.Clear()
                    cmbDelim.Items.Add(cDelim(eDelim.Tab))
                    cmbDelim.Items.Add(cDelim(eDelim.Comma))
                    cmbDelim.Items.Add(cDelim(eDelim.Space))
                    cmbDelim.Items.Add(cDelim(eDelim.Other))
                    ' Index 1 selects Comma, the second item added, as the default.
                    cmbDelim.SelectedIndex = 1
            End Select

            'setup input files
            grpInputFiles.Visible = True

            'turn on add command
            Select Case eMode
                Case enumMode.DELIMITED
                    cmdNew.Text = "Delimited Text File(s)"
                Case enumMode.FIXED
                    cmdNew.Text = "Fixed Format Text Files(s)"
                Case enumMode.BTP
                    cmdNew.Text = "BatchTIPSY project"
                Case enumMode.TIP
                    cmdNew.Text = "Interactive TIPSY project"
                Case enumMode.VRI
                    cmdNew.Text = "VRI Rank 1 Layer"
                Case enumMode.empty
                    cmdNew.Text = "empty"
                Case Else
                    cmdNew.Text = "New Project"
            End Select

        End If

        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Adds files of the project's type, keeping only those still present; TIP files are loaded and
    ''' merged into one table, while delimited and fixed-width projects preview the first file. An
    ''' empty project offers no dialog and adds nothing.
    ''' </summary>
    Private Sub cmdFilesAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilesAdd.Click

        'add the text files
        Dim filenames() As String = New String() {}
        Select Case eMode
            Case enumMode.TIP
                filenames = GetFiles("Import TIPSY", "TIPSY (*.tip)|*.tip")
            Case enumMode.DELIMITED
                filenames = GetFiles("Import Delimited Text File", "Comma Seperated Values (*.csv)|*.csv|Tab Delimited Text file (*.txt)|*.txt|All Files (*.*)|*.*")
            Case enumMode.FIXED, enumMode.BTP
                filenames = GetFiles("Import Fixed Format Text File", "Fixed Format Text file (*.txt)|*.txt|All Files (*.*)|*.*")
            Case enumMode.VRI
                filenames = GetFiles("Import VRI Shape File", "Shape Files (*.shp)|*.shp|Database Files (*.dbf)|*.dbf")
        End Select

        For Each filename In filenames

            If System.IO.File.Exists(filename) Then

                'add the file to the file 
                ReDim Preserve cFiles(cFiles.GetUpperBound(0) + 1)
                cFiles(cFiles.GetUpperBound(0)) = New clsFile(filename)

                ' Each TIP file is parsed as it is added so that TIPtoCSV can read its cTIP.
                If eMode = enumMode.TIP Then
                    LoadTIP(cFiles(cFiles.GetUpperBound(0)).cTIP, filename)
                End If
            End If
        Next

        If cFiles.GetUpperBound(0) > -1 Then
            Select Case eMode
                Case enumMode.TIP 'convert preview 1


                    'assume preview is first
                    Call TIPtoCSV()

                    ' TIPtoCSV has just rebuilt the merged table of all files into cFiles(0), so
                    ' the preview covers the whole set, not one file.
                    If PreviewFileID <= cFiles.GetUpperBound(0) AndAlso cFiles(PreviewFileID).bPreview Then
                        ParseCSV(cFiles(PreviewFileID).sLines, tmpBTP)
                        tabs.SelectedTab = tabInputColumns
                    Else
                        Exit Sub
                    End If

                Case enumMode.DELIMITED, enumMode.FIXED
                    PreviewFileID = 0
                    LoadPreview() 'setup section to control column format
            End Select

        End If

        lstFiles.DataSource = cFiles

        txtInputData.Text = ""

        'automatically load preview if it is available
        If PreviewFileID <= cFiles.GetUpperBound(0) Then
            ' Shows the raw preview lines; for TIP projects this is the merged table.
            If cFiles(PreviewFileID) IsNot Nothing Then
                txtInputData.Lines = cFiles(PreviewFileID).sLines
            End If

        End If

    End Sub

    Private Sub cmdFilesRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilesRemove.Click
        If lstFiles.SelectedIndex = -1 Then Exit Sub
        ' A List copy allows RemoveAt; rebinding to the new array refreshes lstFiles.
        Dim files As New List(Of clsFile)(cFiles)
        files.RemoveAt(lstFiles.SelectedIndex)
        cFiles = files.ToArray
        lstFiles.DataSource = cFiles
        txtInputData.Text = ""

        ' The preview is made anew from the files left: the TIP files' table, else the first file.
        If cFiles.GetUpperBound(0) > -1 Then
            If eMode = enumMode.TIP Then
                Call TIPtoCSV()
                txtInputData.Lines = cFiles(PreviewFileID).sLines
            Else
                PreviewFileID = 0
                LoadPreview()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Merges all loaded TIP files into one comma-and-space table, a header row then one row per
    ''' file, and stores it as the complete preview lines of cFiles(0). Every file must have been
    ''' loaded with LoadTIP, since each row reads its cTIP.
    ''' </summary>
    Friend Sub TIPtoCSV()
        Dim sb As New System.Text.StringBuilder
        Dim spacer As String = ", "

        ' max is the highest species index over all files and never below 0, so the header has at
        ' least one species group; files with 2 and 3 species give max 2 and groups 1 to 3.
        Dim max As Integer = 0
        For Each file In cFiles
            If max < file.cTIP.num_species - 1 Then
                max = file.cTIP.num_species - 1
            End If
        Next

        'build the header
        sb.Append("row")
        sb.Append(spacer)
        sb.Append("filename")
        sb.Append(spacer)
        sb.Append("id")
        sb.Append(spacer)
        sb.Append("regeneration_method")
        sb.Append(spacer)
        sb.Append("feature_id")
        sb.Append(spacer)

        ' Each species group has four columns, s, p, i and sh, filled from Sname, Comp, Site_Index
        ' and Stock_Height.
        For i = 0 To max
            Dim spNum As String = (i + 1).ToString
            sb.Append("s" & spNum)
            sb.Append(spacer)
            sb.Append("p" & spNum)
            sb.Append(spacer)
            sb.Append("i" & spNum)
            sb.Append(spacer)
            sb.Append("sh" & spNum)
            sb.Append(spacer)
        Next

        sb.Append("cstint")
        sb.Append(spacer)
        sb.Append("density")
        sb.Append(spacer)
        sb.Append("thinto")
        sb.Append(spacer)
        sb.Append("regen_delay")
        sb.Append(spacer)
        sb.Append("oaf1")
        sb.Append(spacer)
        sb.Append("oaf2")
        sb.Append(spacer)
        sb.Append("region")
        sb.Append(spacer)
        sb.Append("district")
        sb.Append(spacer)
        sb.Append("bec_zone")
        sb.Append(spacer)
        sb.Append("slope")

        ' Rows are numbered from 1 in file order.
        Dim idx As Integer = 0 'row 
        For Each cFile As clsFile In cFiles
            sb.AppendLine()

            'write each item here

            idx += 1
            sb.Append(idx.ToString("0"))
            sb.Append(spacer)
            sb.Append(cFile.cTIP.sFilename)
            sb.Append(spacer)
            sb.Append(cFile.cTIP.table_number.ToString("0"))
            sb.Append(spacer)
            sb.Append(cFile.cTIP.xRegen)
            sb.Append(spacer)
            sb.Append(cFile.cTIP.PDs)
            sb.Append(spacer)

            'write all species
            For sp = 0 To cFile.cTIP.num_species - 1
                sb.Append(cFile.cTIP.Species(sp).Sname)
                sb.Append(spacer)
                sb.Append(cFile.cTIP.Species(sp).Comp.ToString("0"))
                sb.Append(spacer)
                sb.Append(cFile.cTIP.Species(sp).Site_Index.ToString("0.00"))
                sb.Append(spacer)
                ' Stock height is written only when Regen is P, which under Option Compare Text
                ' also matches a lowercase p; otherwise the field is left empty.
                If cFile.cTIP.Species(sp).Regen = "P" Then
                    sb.Append(cFile.cTIP.Species(sp).Stock_Height.ToString("0.00"))
                End If
                sb.Append(spacer)

            Next

            'finish up species columns
            For i = cFile.cTIP.num_species To max
                ' Pads each missing group with four empty fields so the columns line up; in the
                ' example above the 2-species file gets one group of four spacers.
                sb.Append(spacer)
                sb.Append(spacer)
                sb.Append(spacer)
                sb.Append(spacer)
            Next

            'write coast int code
            sb.Append(sCstIntCode(cFile.cTIP.GeogParam.CoastInt))
            sb.Append(spacer)
            sb.Append(cFile.cTIP.Est.ToString("0")) 'write establishment
            sb.Append(spacer)

            'write thinto, if applicable
            If cFile.cTIP.Trt > 0 Then
                ' A Trt of 0 or less leaves thinto empty.
                sb.Append(cFile.cTIP.Trt.ToString("0")) 'write thinto
            End If

            sb.Append(spacer)
            ' Format # writes nothing for a zero delay, so the field is left empty.
            sb.Append(cFile.cTIP.xDly.ToString("#"))
            sb.Append(spacer)


            'oafs
            Dim oaf2 As Double = 1
            ' With custom OAFs, oaf2 ends as the level of the last entry of the last agent with a
            ' ResponseLevel above 0, taken at index ResponseLevel minus 1; agents run from 0 to
            ' num_oaf_agents inclusive. Otherwise it stays 1.
            If cFile.cTIP.use_customoafs = 1 Then
                For jj = 0 To cFile.cTIP.num_oaf_agents
                    If cFile.cTIP.OAF_Agent(jj).ResponseLevel > 0 Then
                        For k = 0 To cFile.cTIP.OAF_Agent(jj).m_num_entries - 1
                            oaf2 = cFile.cTIP.OAF_Agent(jj).OAFentry(k).m_level(CInt(cFile.cTIP.OAF_Agent(jj).ResponseLevel) - 1)
                        Next
                    End If
                Next
            End If

            ' Op(0) scaled by oaf2 becomes oaf1, so 0.85 times 1 writes 0.85; Op(1) is written
            ' unscaled as oaf2.
            sb.Append((cFile.cTIP.Op(0) * oaf2).ToString("0.00"))
            sb.Append(spacer)
            sb.Append(cFile.cTIP.Op(1).ToString("0.00"))
            sb.Append(spacer)

            'write region
            sb.Append(GetRegion(cFile.cTIP.GeogParam.region))
            sb.Append(spacer)
            sb.Append(GetDistrict(cFile.cTIP.GeogParam.region, cFile.cTIP.GeogParam.district))
            sb.Append(spacer)
            sb.Append(GetBEC(cFile.cTIP.GeogParam.bgczone))
            sb.Append(spacer)
            sb.Append(cFile.cTIP.GeogParam.slope.ToString("0.0"))
        Next

        PreviewFileID = 0
        cFiles(PreviewFileID).bComplete = True
        cFiles(PreviewFileID).bPreview = True
        ' AppendLine uses Environment.NewLine, so splitting on it gives the header plus one line
        ' per file.
        cFiles(PreviewFileID).sLines = sb.ToString.Split(New String() {Environment.NewLine}, StringSplitOptions.None)

    End Sub
    ''' <summary>
    ''' Shows an open-file dialog and returns the chosen files that exist, in order, or an empty
    ''' array on cancel; FilterIndex is passed back with the filter the user ended on.
    ''' </summary>
    Private Function GetFiles(ByVal sTitle As String, ByVal sFilter As String, Optional ByRef FilterIndex As Integer = 0, Optional ByVal multipeFiles As Boolean = True) As String()
        Dim dlgShell As New OpenFileDialog

        dlgShell.Title = sTitle
        dlgShell.Filter = sFilter
        dlgShell.FilterIndex = FilterIndex
        dlgShell.Multiselect = multipeFiles

        'get the BTPinput file
        Dim filenames() As String = New String() {}
        If dlgShell.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReDim filenames(dlgShell.FileNames.GetUpperBound(0))
            Dim idx As Integer = -1
            ' Missing files are skipped and the array trimmed: three picks with one gone give two
            ' names, and none left gives an empty array.
            For Each filename In dlgShell.FileNames
                If System.IO.File.Exists(filename) Then
                    idx += 1
                    filenames(idx) = filename
                End If
            Next
            ReDim Preserve filenames(idx)
        End If

        FilterIndex = dlgShell.FilterIndex
        dlgShell.Dispose()

        Return filenames

    End Function

    ''' <summary>
    ''' Reads at most MaxPreviewRows + 1 lines of the preview file into sLines and shows them;
    ''' bComplete is set only when the end of the file is met before that limit, and Save BTP uses
    ''' it to decide whether to read the whole file.
    ''' </summary>
    Friend Sub LoadPreview()


        ' Cleared first, so a read that throws leaves the file marked as not previewed, which Find
        ' Columns checks.
        cFiles(PreviewFileID).bPreview = False
        cFiles(PreviewFileID).bComplete = False

        ReDim cFiles(PreviewFileID).sLines(MaxPreviewRows)

        Dim reader As IO.TextReader = IO.File.OpenText(cFiles(PreviewFileID).Filename)
        For i = 0 To MaxPreviewRows
            cFiles(PreviewFileID).sLines(i) = reader.ReadLine
            ' At end of file the array is cut to the lines read, and an empty file leaves an empty
            ' array. A file of exactly MaxPreviewRows + 1 lines fills the array without meeting
            ' the end, so bComplete stays False.
            If cFiles(PreviewFileID).sLines(i) Is Nothing Then
                ReDim Preserve cFiles(PreviewFileID).sLines(i - 1)
                cFiles(PreviewFileID).bComplete = True
                Exit For

            End If

        Next
        reader.Close()
        cFiles(PreviewFileID).bPreview = True

        txtInputData.Lines = cFiles(PreviewFileID).sLines



    End Sub

    ''' <summary>
    ''' Parses the preview for the text-based types once a preview is loaded, creating the shared
    ''' set-up if needed, then shows the column tab; VRI and empty projects do nothing.
    ''' </summary>
    Private Sub cmdAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAuto.Click
        'preview is always first file and only loads if checked


        Select Case eMode
            Case enumMode.TIP, enumMode.DELIMITED, enumMode.BTP, enumMode.FIXED
                If PreviewFileID <= cFiles.GetUpperBound(0) AndAlso cFiles(PreviewFileID).bPreview Then
                    If tmpBTP Is Nothing Then CreateBTP(tmpBTP)
                    ParseCSV(cFiles(PreviewFileID).sLines, tmpBTP)
                    tabs.SelectedTab = tabInputColumns
                End If
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' The File Settings set the 1-based header line (none when unchecked) and first data line,
    ''' and the delimiter, that Find Columns, Save BTP and the report read.
    ''' </summary>
    Private Sub chkHeaderRow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHeaderRow.CheckedChanged, numHeader.ValueChanged
        numHeader.Visible = chkHeaderRow.Checked
        HeaderRow = If(chkHeaderRow.Checked, CInt(numHeader.Value) - 1, -1)
    End Sub

    Private Sub numStart_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numStart.ValueChanged
        DataFirstRow = CInt(numStart.Value) - 1
    End Sub

    ''' <summary>
    ''' Runs on a new choice and on typing in the Other box, so Delimiter follows either.
    ''' </summary>
    Private Sub cmbDelim_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDelim.SelectedIndexChanged, txtDelimOther.TextChanged
        Dim cDel As clsDelim = CType(cmbDelim.SelectedItem, clsDelim)
        If cDel Is Nothing Then Exit Sub
        ' Other takes the character typed beside it.
        txtDelimOther.Visible = (cDel.eDelim = eDelim.Other)
        Delimiter = If(cDel.eDelim = eDelim.Other, txtDelimOther.Text, cDel.cDelim)
    End Sub

    ''' <summary>
    ''' Set while cmdColInEdit fills the editor so that ColumnEdit_Changed ignores the change events
    ''' the filling raises.
    ''' </summary>
    Dim ShowingColumn As Boolean = False
    ''' <summary>
    ''' Shows the input column chosen in lstInput in grpColumnEdit: its name, whether it is
    ''' imported, the batch field it fills and, for fixed-width input, where that field lies in the
    ''' line. Changes there apply to the column as they are made.
    ''' </summary>
    Private Sub cmdColInEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColInEdit.Click, lstInput.SelectedIndexChanged
        If lstInput.SelectedIndex = -1 Then Exit Sub
        If tmpBTP Is Nothing Then CreateBTP(tmpBTP)
        ' The type list is filled once, with the visible fields cast to eBTP for display; its
        ' items are later cast back to index cBTPinField.
        If cmbType.Items.Count = 0 Then
            For Each field In cBTPinField
                If Not field.Hidden Then cmbType.Items.Add(CType(field.eBTP, eBTP))
            Next
        End If

        ShowingColumn = True
        With cCols(lstInput.SelectedIndex)
            txtName.Text = .sName
            chkProcess.Checked = .cField IsNot Nothing
            cmbType.SelectedIndex = -1
            ' Pass-through columns have no batch column.
            If .cField IsNot Nothing AndAlso .cField.eBTP <= eBTPinput.CustFertType_8 Then
                cmbType.SelectedItem = CType(.cField.eBTP, eBTP)
                With tmpBTP.cBTPCols(.cField.eBTP)
                    ' Start and width are kept at 1 or more for the editor; start 5 and end 9 show
                    ' width 5.
                    numFrom.Value = Math.Max(.start_col, 1S)
                    numWidth.Value = Math.Max(.end_col - .start_col + 1, 1)
                End With
            End If
        End With
        ShowingColumn = False
        grpColumnEdit.Visible = True
        grpColumnEdit.BringToFront()
    End Sub

    ''' <summary>
    ''' Applies the editor's values to the chosen column at each change, then refreshes its list
    ''' entry and the converted preview.
    ''' </summary>
    Private Sub ColumnEdit_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged, chkProcess.CheckedChanged, cmbType.SelectedIndexChanged, numFrom.ValueChanged, numWidth.ValueChanged
        If ShowingColumn Or lstInput.SelectedIndex = -1 Then Exit Sub
        Dim col As clsColumn = cCols(lstInput.SelectedIndex)
        Dim bFixed As Boolean = (eMode = enumMode.BTP Or eMode = enumMode.FIXED)
        col.sName = txtName.Text
        ' A fixed-width column's place is its batch column's, so the one it leaves is let go.
        If bFixed AndAlso col.cField IsNot Nothing Then tmpBTP.cBTPCols(col.cField.eBTP).active = 0
        ' An unchecked column loses its field; a checked one with no type chosen keeps the field
        ' it had.
        If Not chkProcess.Checked Then
            col.cField = Nothing
            col.eTy = eType.none
        ElseIf cmbType.SelectedItem IsNot Nothing Then
            col.cField = cBTPinField(CInt(cmbType.SelectedItem))
            col.eTy = FieldType(col.cField.eBTP)
        End If
        ' For fixed-width input the field's batch column is switched on at the editor's place, so
        ' start 5 and width 5 give columns 5 to 9. This runs after the release above, so a column
        ' kept on the same field stays active.
        If bFixed AndAlso col.cField IsNot Nothing Then
            With tmpBTP.cBTPCols(col.cField.eBTP)
                .active = 1
                .start_col = CShort(numFrom.Value)
                .end_col = CShort(numFrom.Value + numWidth.Value - 1)
            End With
        End If
        ' Assigning the item back redraws its text in the list.
        lstInput.Items(lstInput.SelectedIndex) = col
        If PreviewFileID <= cFiles.GetUpperBound(0) Then ShowDataConvert(cFiles(PreviewFileID).sLines, tmpBTP)
    End Sub

    Private Sub cmdColInAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColInAdd.Click
        ' A new column follows the last one of the line; a fixed-width one is placed in grpColumnEdit.
        ReDim Preserve cCols(cCols.GetUpperBound(0) + 1)
        ' Named by its position, so a fourth column is Column 4.
        cCols(cCols.GetUpperBound(0)) = New clsColumn("Column " & cCols.Length.ToString)
        lstInput.Items.Add(cCols(cCols.GetUpperBound(0)))
        ' Selecting it opens it in the editor through cmdColInEdit.
        lstInput.SelectedIndex = cCols.GetUpperBound(0)
    End Sub

    ''' <summary>
    ''' Unchecking raises ColumnEdit_Changed, which clears the field and, for fixed-width input,
    ''' releases its batch column.
    ''' </summary>
    Private Sub cmdColInRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColInRemove.Click
        ' The chosen column keeps its place in the line but fills no batch field.
        chkProcess.Checked = False
    End Sub

    ''' <summary>
    ''' Starts the by-species runs: after the options dialog the parts are listed, the refresh timer
    ''' is turned on and iConcurrentProc processes are created, each given a part by NextPart; the
    ''' timer then imports the finished parts in order.
    ''' </summary>
    Private Sub cmdTransposedReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTransposedReport.Click

        Dim dlg As New frmBySpecies
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

            'add all parts
            lstParts.Items.AddRange(cPart)

            'start timer
            timRefresh.Enabled = True


            ' An iConcurrentProc of 3 gives cProcess indexes 0 to 2, while 0 gives an empty array
            ' and starts no process.
            ReDim cProcess(cBySpecies.iConcurrentProc - 1)
            ' Parts are handed out again from the first one for each new run.
            nxtPart = 0
            'add the next process and start it
            For i = 0 To cProcess.GetUpperBound(0)
                cProcess(i) = New clsProcess
                NextPart(i)
            Next

        End If

        dlg.Dispose()

    End Sub



End Class
