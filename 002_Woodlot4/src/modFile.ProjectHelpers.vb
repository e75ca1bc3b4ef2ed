' Project-wide helpers for the Woodlot main form cover closing and resetting a project, logging
' timed status messages, and merging duplicate resultants. They also handle choosing a save file,
' registering shared yield forests and refreshing outdated yield curves. They all work on
' module-level arrays such as cProject, cResultant, cGlobalForest, cMessages and the report
' arrays. Resetting clears these arrays to empty (upper bound -1) so that loops over
' GetUpperBound(0) run zero times. Messages are created by AddMsg, and the clsMsg it returns is
' later passed to AddMsgComplete, AddMsgFailed or AddMsgStatus, which stamp the elapsed time.
' Option Compare Text makes every plain = and <> string comparison in this file case-insensitive.
Option Compare Text
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.IO
Partial Module modFile

    ''' <summary>
    ''' Returns False only when the user cancels the save prompt; in every other path the project is
    ''' reset through NewProject and True is returned.
    ''' </summary>
    Friend Function CloseProject() As Boolean
        ' Runs before tmpNumChanges is read, so the screen state is saved into the project before
        ' deciding whether to prompt.
        frmWoodlot.SaveScreen()

        If cProject.tmpNumChanges > 0 Then
            Dim strMsg As String
            ' An empty SavedFilename means the project has never been saved, so the prompt offers
            ' a new file instead of naming one.
            If cProject.SavedFilename = "" Then
                strMsg = "Save changes to a New Woodlot File before closing?"
            Else
                strMsg = cProject.SavedFilename & " has " & cProject.tmpNumChanges.ToString("0") & " changes.  Save changes to Woodlot File before closing?"
            End If

            Select Case MessageBox.Show(strMsg, "Save changes to Woodlot", _
                                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                Case System.Windows.Forms.DialogResult.No
                    'No action
                Case System.Windows.Forms.DialogResult.Cancel
                    Return False
                Case System.Windows.Forms.DialogResult.Yes
                    ' The reset below follows the save call whatever the save produced, because
                    ' only Cancel leaves the function early.
                    SaveWLT(False)
            End Select
        End If
        NewProject()
        Return True
    End Function

    Friend Sub NewProject()


        ' A fresh clsProject is created and then filled from the registry defaults before any
        ' arrays are cleared.
        cProject = New clsProject
        getRegistryProjectDefaults()

        ' With every array emptied below, -1 leaves no resultant or stand as the current one.
        curResID = -1
        curStandID = -1
        cResultant = New clsResultant(-1) {}
        cStand = New clsStand(-1) {}
        cYldGrp = New clsYldGrp(-1) {}

        cGlobalForest = New clsForest(-1) {}
        cConstraints = New clsConstraint() {}
        cPriority = New clsPriority() {}
        ReDim OrderID(-1)
        cHarvestOrder = New clsHarvest() {}
        cReportPoly = New clsReportPoly() {}
        cReportYear = New clsReportYear() {}
        ' The first dimension keeps one row per volume column up to the enum's max; the second is
        ' emptied, so there are no stand columns yet.
        ReDim dStandVolume(eVolStand.max, -1)
        ReDim dHarvVolume(eVolHarv.Max, -1)
        ReDim AgeDist(-1, -1)
        cShapeFiles = New clsShapeFile() {}
        ReDim IsSelected(-1)
        ' The yield check and title update run after the data arrays are cleared, so they see the
        ' empty project.
        frmWoodlot.CheckAllYields()

        frmWoodlot.SetMainTitle()

        ' clear program data
        HarvCount = -1
        cHarvestOrder = New clsHarvest() {}
        cReportPoly = New clsReportPoly() {}
        cReportYear = New clsReportYear() {}
        cReportInfo = New clsReportInfo() {}
        cReportArea = New clsReportArea() {}
        cReportInput = New clsReportInput() {}
        cReportPriority = New clsReportInfo() {}
        cReportOrder = New clsReportInfo() {}
        cReportConstraints = New clsReportInfo() {}
        cReportVolume = New clsReportVolume() {}
        cReportIssues = New clsReportInfo() {}
        cReportSkipped = New clsReportSkipped() {}
        ReDim dHarvVolume(eVolHarv.Max, -1)
        ReDim dStandVolume(eVolStand.max, -1)
        ReDim AgeDistAgeMin(-1)
        ReDim AgeDist(-1, -1)


        ' Screen controls are reset last, once all module data is in its empty state.
        frmWoodlot.ResetScreenControls()
    End Sub

    ''' <summary>
    ''' Marks a pending message finished. It either appends " - COMPLETED" to the trimmed text or
    ''' replaces the text, then appends the elapsed time since AddMsg set timeFrom.
    ''' </summary>
    Friend Sub AddMsgComplete(ByVal msg As clsMsg, Optional ByVal NewMessageText As String = "", Optional ByVal ShowStatus As Boolean = True)
        msg.typ = eMsgTyp.CompleteTask
        If NewMessageText = "" Then
            msg.msg = msg.msg.Trim & " - COMPLETED"
        Else
            msg.msg = NewMessageText
        End If
        msg.timeTo = VB.Now
        ' Elapsed seconds to three places: timeFrom 10:00:00.000 and timeTo 10:00:02.500 give 2500
        ' ms / 1000, appended as " (2.500 seconds)".
        msg.msg &= " (" & ((msg.timeTo - msg.timeFrom).TotalMilliseconds / 1000).ToString("0.000") & " seconds)"

        If ShowStatus AndAlso lblStat IsNot Nothing Then
            ' The status image list is indexed by the message type's enum value, so each type
            ' needs a matching image.
            lblStat.Image = frmMsg.imgMessage.Images(msg.typ)
            lblStat.Text = msg.msg
        End If

        ' Refresh makes the message list redraw the changed object already held in its items.
        If frmMsg.Visible Then frmMsg.lstMsg.Refresh()
    End Sub

    ''' <summary>
    ''' Mirrors AddMsgComplete but sets the failed type and the " - FAILED" suffix, with the same
    ''' elapsed-time stamp.
    ''' </summary>
    Friend Sub AddMsgFailed(ByVal msg As clsMsg, Optional ByVal NewMessageText As String = "", Optional ByVal ShowStatus As Boolean = True)
        msg.typ = eMsgTyp.FailledTask
        If NewMessageText = "" Then
            msg.msg = msg.msg.Trim & " - FAILED"
        Else
            msg.msg = NewMessageText
        End If
        msg.timeTo = VB.Now
        msg.msg &= " (" & ((msg.timeTo - msg.timeFrom).TotalMilliseconds / 1000).ToString("0.000") & " seconds)"

        If ShowStatus AndAlso lblStat IsNot Nothing Then
            lblStat.Image = frmMsg.imgMessage.Images(msg.typ)
            lblStat.Text = msg.msg
        End If

        If frmMsg.Visible Then frmMsg.lstMsg.Refresh()
    End Sub

    ''' <summary>
    ''' Updates a running message's text and elapsed time without changing its type.
    ''' </summary>
    Friend Sub AddMsgStatus(ByVal msg As clsMsg, ByVal MsgText As String, Optional ByVal ShowStatus As Boolean = True)
        msg.msg = MsgText
        msg.timeTo = VB.Now
        msg.msg &= " (" & ((msg.timeTo - msg.timeFrom).TotalMilliseconds / 1000).ToString("0.000") & " seconds)"

        If ShowStatus AndAlso lblStat IsNot Nothing Then
            ' The status bar shows the bare text, while the stored message carries the seconds
            ' suffix.
            lblStat.Text = MsgText
        End If

        If frmMsg.Visible Then frmMsg.lstMsg.Refresh()
    End Sub


    ''' <summary>
    ''' Appends a new clsMsg to cMessages and returns it, so callers can later finish it with
    ''' AddMsgComplete or AddMsgFailed.
    ''' </summary>
    Friend Function AddMsg(ByVal MsgText As String, ByVal MsgTyp As eMsgTyp, Optional ByVal ShowStatus As Boolean = True) As clsMsg
        ' Grows the log by one slot; from an empty array (upper bound -1) the first message lands
        ' at index 0.
        ReDim Preserve cMessages(cMessages.GetUpperBound(0) + 1)
        cMessages(cMessages.GetUpperBound(0)) = New clsMsg
        With cMessages(cMessages.GetUpperBound(0))
            .msg = MsgText
            .typ = MsgTyp
            .timeTo = VB.Now
            ' Both times start equal, so the elapsed time counts from this call.
            .timeFrom = VB.Now
        End With

        If frmMsg.Visible Then
            frmMsg.lstMsg.Items.Add(cMessages(cMessages.GetUpperBound(0)))
            frmMsg.lstMsg.SelectedItem = cMessages(cMessages.GetUpperBound(0))
        End If
        If ShowStatus AndAlso lblStat IsNot Nothing Then
            lblStat.Text = MsgText
            lblStat.Image = frmMsg.imgMessage.Images(MsgTyp)
            ' Lets the label repaint before the caller continues with long-running work on the UI
            ' thread.
            Application.DoEvents()

        End If

        Return cMessages(cMessages.GetUpperBound(0))


    End Function

    ''' <summary>
    ''' Deletes the file if present; any failure is logged as a warning instead of being thrown to
    ''' the caller.
    ''' </summary>
    Friend Sub DeleteFile(ByVal filename As String)

        Try
            If System.IO.File.Exists(filename) Then System.IO.File.Delete(filename)
        Catch ex As Exception
            AddMsg("Error deleteing: " & ex.Message, eMsgTyp.warn)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the index of newvar in vars, matched case-insensitively, appending it when absent.
    ''' Because vars is ByRef, the resized array is seen by the caller.
    ''' </summary>
    Friend Function AddItem(ByRef vars() As String, ByVal newvar As String) As Integer
        Dim i As Integer

        '* get existing variable
        AddItem = -1
        ' On an empty array the loop does not run and newvar is stored at index 0.
        For i = 0 To vars.GetUpperBound(0)
            If (String.Compare(newvar, vars(i), True) = 0) Then
                AddItem = i
                '* exit loop once found
                Exit Function
            End If
        Next

        '* check for new variable
        AddItem = vars.GetUpperBound(0) + 1

        '* new variable - resize array
        ReDim Preserve vars(AddItem)
        ' Example: for {"A","B"} and "c", the result is 2 and vars becomes {"A","B","c"}; for "b",
        ' the result is 1 and vars is unchanged.
        vars(AddItem) = newvar

    End Function

    ''' <summary>
    ''' Merges active resultants that share FMLB, mapsheet, stand Poly_ID, sub-polygon and every
    ''' classifier value. Each match is folded into the lower-indexed one and marked deleted. The
    ''' report arrays are cleared afterwards because they describe the old resultants.
    ''' </summary>
    Friend Sub Simplify()
        Dim nOverridden As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim bShowMessage As Boolean
        Dim msg As clsMsg
        Dim bMerged As Boolean

        nOverridden = 0
        For i = 0 To cResultant.GetUpperBound(0)
            ' A GrossArea other than -1 marks an overridden area, and any such polygon stops the
            ' whole merge.
            If cResultant(i).GrossArea <> -1 Then nOverridden += 1
        Next
        ' bShowMessage turns True only after the user accepts the first merge prompt; it then
        ' drives the progress bar and the closing message.
        bShowMessage = False
        If nOverridden > 0 Then
            AddMsg("The simplify function, can not be used as some polygons have overriden areas.", eMsgTyp.info)
            Exit Sub

        End If
        msg = Nothing

        For i = 0 To cResultant.GetUpperBound(0)
            If bShowMessage Then
                frmWoodlot.proPercent1.Value = i
            End If
            ' A resultant without its own shape takes its stand's shape, and the stand's reference
            ' is cleared so the shape has one holder.
            If cResultant(i).cShape Is Nothing And cResultant(i).cStand.cShape IsNot Nothing Then
                cResultant(i).cShape = cResultant(i).cStand.cShape
                cResultant(i).cStand.cShape = Nothing
            End If

            If cResultant(i).Deleted = eDelete.active Then
                bMerged = False



                For j = i + 1 To cResultant.GetUpperBound(0)
                    If cResultant(j).cShape Is Nothing And cResultant(j).cStand.cShape IsNot Nothing Then
                        cResultant(j).cShape = cResultant(j).cStand.cShape
                        cResultant(j).cStand.cShape = Nothing
                    End If

                    ' grpFMLB and grpMapsheet must hold the resultants' items before this runs.
                    ' Pairs match on FMLB, mapsheet, and the case-insensitive stand Poly_ID.
                    If cResultant(j).Deleted = eDelete.active AndAlso grpFMLB.LookupID(i) = grpFMLB.LookupID(j) AndAlso grpMapsheet.ResultantItemID(i) = grpMapsheet.ResultantItemID(j) _
                            AndAlso String.Compare(cResultant(i).cStand.Poly_ID, cResultant(j).cStand.Poly_ID, True) = 0 Then

                        ' Different stand objects with the same Poly_ID are joined. The second
                        ' stand's resultants are appended to the first stand's list, each
                        ' back-reference is repointed, and the second stand is left with an empty
                        ' list.
                        If cResultant(i).cStand IsNot cResultant(j).cStand Then
                            Dim lStand As Integer
                            lStand = cResultant(i).cStand.cResultants.GetUpperBound(0) + 1
                            ' Example: first stand has 3 resultants (lStand = 3) and the other has
                            ' 2 (upper bound 1); the list is resized to upper bound 4, filling
                            ' indices 3 and 4.
                            ReDim Preserve cResultant(i).cStand.cResultants(lStand + cResultant(j).cStand.cResultants.GetUpperBound(0))
                            Dim OldStand As clsStand = cResultant(j).cStand
                            For k = 0 To OldStand.cResultants.GetUpperBound(0)
                                cResultant(i).cStand.cResultants(lStand + k) = OldStand.cResultants(k)
                                cResultant(i).cStand.cResultants(lStand + k).cStand = cResultant(i).cStand
                            Next
                            OldStand.cResultants = New clsResultant() {}

                        End If
                        ' Joining stands needs only the identifiers; a full merge also needs the
                        ' same sub-polygon and identical classifier item IDs.
                        If String.Compare(cResultant(i).SubPolygon, cResultant(j).SubPolygon, True) = 0 Then
                            Dim bMatch As Boolean = True
                            For l = 0 To cClassifiers.GetUpperBound(0)
                                If cClassifiers(l).ResultantItemID(i) <> cClassifiers(l).ResultantItemID(j) Then
                                    bMatch = False
                                    Exit For

                                End If
                            Next
                            If bMatch Then
                                bMerged = True
                                ' The prompt appears only once, at the first full match. Answering
                                ' No returns at once, skipping the progress bar, the completion
                                ' message and the report reset.
                                If bShowMessage = False Then
                                    Select Case MessageBox.Show("Combine similar stands?" & vbCrLf & vbCrLf & _
                                                 "This function will:" & vbCrLf & vbCrLf & _
                                                 "1.  Automatically join forest cover information of resultants with the same mapsheet / polygon identifier." & vbCrLf & vbCrLf & _
                                                 "2.  Merge resultants with duplicated classifiers combinations into a single resultant", "Combine similar stands?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                                        Case System.Windows.Forms.DialogResult.Yes
                                            msg = AddMsg("Combining similar stands.", eMsgTyp.PendingTask)
                                            bShowMessage = True
                                            frmWoodlot.proPercent1.Visible = True
                                            ' The bar's range is the resultant index, matching the
                                            ' value set at the top of the outer loop.
                                            frmWoodlot.proPercent1.Maximum = cResultant.GetUpperBound(0)
                                            frmWoodlot.proPercent1.Minimum = 0
                                            frmWoodlot.proPercent1.Value = 0

                                        Case Else
                                            Exit Sub
                                    End Select
                                End If
                                ' When only j has a shape, i takes it over; when both have shapes,
                                ' their areas are summed and j's segments are appended.
                                If cResultant(i).cShape Is Nothing Then
                                    If cResultant(j).cShape IsNot Nothing Then

                                        cResultant(i).cShape = cResultant(j).cShape
                                    End If

                                Else
                                    If cResultant(j).cShape IsNot Nothing Then

                                        cResultant(i).cShape.tmpArea += cResultant(j).cShape.tmpArea
                                        Dim q As Integer
                                        Dim oUBound As Integer
                                        q = 0
                                        ' oUBound is i's segment count before growth, i.e. the
                                        ' first free slot; the array is sized for all of j's
                                        ' segments and trimmed later.
                                        oUBound = cResultant(i).cShape.cSegment.GetUpperBound(0) + 1
                                        ReDim Preserve cResultant(i).cShape.cSegment(oUBound + cResultant(j).cShape.cSegment.GetUpperBound(0))
                                        For k = 0 To cResultant(j).cShape.cSegment.GetUpperBound(0)
                                            Dim bSegMatch As Boolean = False
                                            ' The search covers i's original segments plus those
                                            ' already copied from j. q is the number of j segments
                                            ' skipped so far, so copied segments sit at oUBound +
                                            ' k - q.
                                            For l = 0 To oUBound + k - 1 - q
                                                ' A segment is a duplicate when its X array has the
                                                ' same length and values as one already present.
                                                If cResultant(i).cShape.cSegment(l).X.GetUpperBound(0) = cResultant(j).cShape.cSegment(k).X.GetUpperBound(0) Then
                                                    bSegMatch = True
                                                    For m = 0 To cResultant(i).cShape.cSegment(l).X.GetUpperBound(0)
                                                        If cResultant(i).cShape.cSegment(l).X(m) <> cResultant(j).cShape.cSegment(k).X(m) Then
                                                            bSegMatch = False
                                                            Exit For
                                                        End If
                                                    Next
                                                    If bSegMatch Then Exit For
                                                End If
                                            Next
                                            If bSegMatch = False Then
                                                ' Example: i has 2 segments and j has 3, with j's
                                                ' second a duplicate. Slots 0..4 exist, j(0) goes to
                                                ' 2, j(1) sets q = 1, j(2) goes to 3, and the trim
                                                ' leaves upper bound 3.
                                                cResultant(i).cShape.cSegment(oUBound + k - q) = cResultant(j).cShape.cSegment(k)
                                            Else
                                                q += 1
                                            End If
                                        Next
                                        If q > 0 Then
                                            ReDim Preserve cResultant(i).cShape.cSegment(cResultant(i).cShape.cSegment.GetUpperBound(0) - q)
                                        End If
                                        ' The bounding rectangle is widened to cover j's shape as
                                        ' well.
                                        cResultant(i).cShape.MinMax.AddRect(cResultant(j).cShape.MinMax)
                                    End If
                                End If
                                ' j stays in the array but is marked deleted, so later passes of
                                ' both loops skip it.
                                cResultant(j).Deleted = eDelete.delete
                            End If

                        End If
                    End If


                Next

                If bMerged Then
                    ' A merged resultant gets a new UniqueID from the project counter;
                    ' LastUniqueID 41 becomes 42 and the ID "42".
                    cProject.LastUniqueID += 1
                    cResultant(i).UniqueID = cProject.LastUniqueID.ToString("0")
                    ' Net area is recalculated once per merged resultant, after all its partners
                    ' have been folded in.
                    CalcNetArea(i)
                End If


            End If
        Next
        frmWoodlot.proPercent1.Visible = False
        If msg IsNot Nothing Then
            AddMsgComplete(msg)
        End If
        If Not bShowMessage Then
            AddMsg("All polygons have a unique mapsheet / polygon identifier.", eMsgTyp.info)

        End If
        RedimReports()

    End Sub

    ''' <summary>
    ''' Returns True when the user cancels the dialog and False when a file was chosen and stored in
    ''' cProject.
    ''' </summary>
    Friend Function SetFileNames() As Boolean
        '* get save file if requested
        Dim dlgSaveFile As SaveFileDialog
        Dim strSavepath As String

        strSavepath = pathSave

        '* set default path
        If Not Directory.Exists(strSavepath) Then Directory.CreateDirectory(strSavepath)

        '* show save file dialog box
        dlgSaveFile = New SaveFileDialog
        dlgSaveFile.DefaultExt = WLTextention
        dlgSaveFile.Filter = "Woodlot (*" & WLTextention & ")|*" & WLTextention
        dlgSaveFile.InitialDirectory = strSavepath

        SetFileNames = False
        If dlgSaveFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            ' Adds the Woodlot extension when the typed name lacks it, so the stored name always
            ' carries it.
            If Not dlgSaveFile.FileName.EndsWith(WLTextention) Then dlgSaveFile.FileName = dlgSaveFile.FileName & WLTextention

            Dim lastslash As Integer
            lastslash = dlgSaveFile.FileName.LastIndexOf(Path.DirectorySeparatorChar)
            ' Splits at the last separator, and Path keeps it: "D:\Plans\x.wlt" gives "x.wlt" and
            ' "D:\Plans\".
            cProject.SavedFilename = dlgSaveFile.FileName.Substring(lastslash + 1)
            cProject.Path = dlgSaveFile.FileName.Substring(0, lastslash + 1)

            frmWoodlot.SetMainTitle()
            ' The chosen folder becomes the new default save folder, both in memory and in the
            ' registry.
            SaveSavePath(cProject.Path)


        Else

            SetFileNames = True

        End If

        dlgSaveFile.Dispose()

    End Function

    ''' <summary>
    ''' Keeps the save folder in pathSave and under the "SavePath" value of rgkWoodlot.
    ''' </summary>
    Friend Sub SaveSavePath(ByVal path As String)
        pathSave = path
        rgkWoodlot.SetValue("SavePath", pathSave)

    End Sub

    ''' <summary>
    ''' Keeps the import folder in pathImport and under the "ImportPath" value of rgkWoodlot.
    ''' </summary>
    Friend Sub SaveImportPath(ByVal path As String)
        pathImport = path
        rgkWoodlot.SetValue("ImportPath", pathImport)

    End Sub


    ''' <summary>
    ''' Returns the shared forest whose YieldName equals yldName, compared case-insensitively.
    ''' Otherwise it appends a new one with the given owner and rotation.
    ''' </summary>
    Friend Function AddGlobalForest(ByVal yldName As String, ByVal Owner As clsStand, ByVal rotation As Integer) As clsForest
        Dim i As Integer
        Dim j As Integer

        i = -1
        If yldName <> "" Then
            For j = 0 To cGlobalForest.GetUpperBound(0)
                ' An existing match is returned as is; its Owner and xRotation are not changed to
                ' the new arguments.
                If cGlobalForest(j).YieldName = yldName Then Return cGlobalForest(j)
            Next
        End If
        ' An empty yldName skips the search, so each such call adds a separate forest.
        i = cGlobalForest.GetUpperBound(0) + 1
        ReDim Preserve cGlobalForest(i)
        cGlobalForest(i) = New clsForest
        cGlobalForest(i).YieldName = yldName
        cGlobalForest(i).Owner = Owner
        cGlobalForest(i).xRotation = rotation
        Return cGlobalForest(i)
    End Function

    ''' <summary>
    ''' Empties every report result array and the volume and age-distribution tables, leaving
    ''' project input data untouched.
    ''' </summary>
    Friend Sub RedimReports()

        cReportPoly = New clsReportPoly() {}
        cReportYear = New clsReportYear() {}
        cReportInfo = New clsReportInfo() {}
        cReportArea = New clsReportArea() {}
        cReportInput = New clsReportInput() {}
        cReportPriority = New clsReportInfo() {}
        cReportOrder = New clsReportInfo() {}
        cReportConstraints = New clsReportInfo() {}
        cReportVolume = New clsReportVolume() {}
        cReportIssues = New clsReportInfo() {}
        cReportSkipped = New clsReportSkipped() {}

        ReDim dStandVolume(eVolStand.max, -1)
        ReDim dHarvVolume(eVolHarv.Max, -1)


        ReDim AgeDistAgeMin(-1)
        ReDim AgeDist(-1, -1)
    End Sub

    ''' <summary>
    ''' Looks for TIPSY or VDYP yields on non-imported forests whose model version differs from
    ''' VersionVDYP and VersionTIPSY. Outdated yields are cleared so they are regenerated, and every
    ''' yield is recalculated and rechecked afterwards.
    ''' </summary>
    Friend Sub CheckOldYields(ByVal forceupdate As Boolean)

        Dim VDYPCount As Integer = 0
        Dim TIPSYCount As Integer = 0
        Dim strOldVerson() As String = {}
        Dim strCountOld() As Integer = {}
        Dim question As Boolean = True
        ' With forceupdate set, no question is asked and every outdated yield group is cleared.
        If forceupdate Then question = False

        For i As Integer = 0 To cGlobalForest.GetUpperBound(0)
            If cGlobalForest(i).Imported = False AndAlso cGlobalForest(i).cYldGrp IsNot Nothing Then

                For j As Integer = 0 To cGlobalForest(i).cYldGrp.cYield.GetUpperBound(0)
                    If cGlobalForest(i).YieldType = eYieldType.TIPSY Or cGlobalForest(i).YieldType = eYieldType.VDYP Then
                        Select Case cGlobalForest(i).cYldGrp.cYield(j).ModelVersion
                            Case VersionVDYP
                                VDYPCount += 1
                            Case VersionTIPSY
                                TIPSYCount += 1
                            Case Else
                                Dim index As Integer = -1
                                ' Outdated versions are gathered case-insensitively after
                                ' trimming, with strCountOld counting the yields of each version.
                                For q As Integer = 0 To strOldVerson.GetUpperBound(0)
                                    If String.Compare(strOldVerson(q), cGlobalForest(i).cYldGrp.cYield(j).ModelVersion.Trim, True) = 0 Then
                                        index = q
                                        Exit For
                                    End If
                                Next
                                If index = -1 Then
                                    index = strOldVerson.GetUpperBound(0) + 1


                                    ReDim Preserve strOldVerson(index)
                                    ReDim Preserve strCountOld(index)
                                    strOldVerson(index) = cGlobalForest(i).cYldGrp.cYield(j).ModelVersion.Trim
                                End If
                                strCountOld(index) += 1
                                ' The user is asked only once per call, at the first outdated
                                ' yield found.
                                If question Then
                                    Select Case MessageBox.Show("Update yield curves generated with outdated VDYP or TIPSY?" & vbCrLf & vbCrLf & "Cancelling the update of yields should only be used to compare rates with an older version of Woodlot, final runs must use the latest versions of TIPSY and VDYP.", "Recalculate Outdated Yields", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)

                                        Case Windows.Forms.DialogResult.Cancel


                                        Case Else
                                            ' Any answer but Cancel switches on clearing for this
                                            ' and all later outdated yields; forceupdate is ByVal,
                                            ' so the caller's value is unchanged.
                                            forceupdate = True


                                    End Select
                                    question = False
                                End If

                                If forceupdate Then
                                    ' The whole yield list of the forest's group is replaced with
                                    ' an empty one.
                                    cGlobalForest(i).cYldGrp.cYield = New clsYield() {}

                                    ' The For bound was fixed when the loop began, so leaving here
                                    ' stops further indexing into the emptied list.
                                    Exit For
                                End If
                        End Select

                    End If

                Next
            End If
        Next
        ' Yields are prepared, recalculated by both models and rechecked whether or not anything
        ' was cleared.
        PrepYields()
        frmWoodlot.CalculateVDYP()
        frmWoodlot.CalculateTIPSY()
        frmWoodlot.CheckAllYields()
    End Sub


End Module
