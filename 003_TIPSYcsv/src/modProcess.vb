Option Compare Text
Option Explicit On
Option Infer Off

Module modProcess

    ''' <summary>
    '''  stores the run information by part number
    ''' </summary>
    Friend cPart() As clsPart = {}

    Friend cProcess() As clsProcess = {}

    'counters etc for processes
    Friend ageList() As Integer = {}        'used to process the output file
    ''' <summary>
    ''' Indexed by enumStatus value, so the order must follow the enum. A new status needs a text at
    ''' the same position, or ToString reads the wrong entry.
    ''' </summary>
    Private sStatus() As String = {"", "pending", "created", "processing", "ready to import", "imported", "deleted", "complete"}
    ''' <summary>
    ''' Must be at least 0 before NextPart is first called, because NextPart reads cPart(nxtPart).
    ''' </summary>
    Friend nxtPart As Integer = -1          '-1 means the process has not started


    Public Enum enumStatus
        none = 0
        pending
        created
        processing
        readytoimport
        importing
        deleted
        complete
    End Enum

    Public Enum eType
        none = 0
        str = 1
        list
    End Enum

    ''' <summary>
    ''' Returns the part index started. Returns -1 if this slot still holds a process, -2 when no
    ''' part in created state remains, and -3 when btipsy.exe is absent.
    ''' </summary>
    Friend Function NextPart(procID As Integer) As Integer

        'Check if the process is running
        If Not cProcess(procID).processStart Is Nothing Then
            Return -1
        End If

        Dim r As Integer = nxtPart
        If r > cPart.GetUpperBound(0) Then
            Return -2
        End If

        ' nxtPart moves past each part as it is examined. A part that is not in created state when
        ' passed is never revisited.
        nxtPart += 1
        While cPart(r).eStatus <> enumStatus.created 'find the next process to run

            r = nxtPart
            nxtPart += 1
            If r > cPart.GetUpperBound(0) Then
                Return -2
            End If
        End While

        'create the new information to run the btipsy {part}.csv file
        'Note: btipsy will only modify the input file with the TotalAge if the AgeSelect is passed (/AGE=#)

        If System.IO.File.Exists(pathTIPSY & "btipsy.exe") Then
            frmTIPSY.UpdateStatus(r, enumStatus.processing)
            cProcess(procID).partID = r

            ' The file name is wrapped in quotes so a path with spaces stays one argument.
            cProcess(procID).processStart = New ProcessStartInfo(pathTIPSY & "btipsy.exe", Chr(34) & btpFileName(r) & Chr(34) & " /NO_UI")

            ' Drops the trailing separator of pathTemp. For example, "C:\Temp\" becomes "C:\Temp".
            cProcess(procID).processStart.WorkingDirectory = pathTemp.Substring(0, pathTemp.Length - 1)

            cProcess(procID).process = Process.Start(cProcess(procID).processStart)

            ' Exited is raised on the main form's thread, where frmTIPSY is that form.
            cProcess(procID).process.SynchronizingObject = frmTIPSY
            ' Exited is only raised when EnableRaisingEvents is True.
            cProcess(procID).process.EnableRaisingEvents = True

            AddHandler cProcess(procID).process.Exited, AddressOf processExited
        Else
            ' The part stays created, and the next call starts from it again.
            nxtPart = r
            Return -3
        End If
        Return r
    End Function

    ''' <summary>
    ''' Finds the slot by the exiting process and ignores processes not in cProcess.
    ''' </summary>
    Private Sub processExited(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim pID As Integer = -1
        Dim partID As Integer
        For i As Integer = 0 To cProcess.GetUpperBound(0)
            If cProcess(i).process Is sender Then
                pID = i
                Exit For
            End If
        Next i
        If pID = -1 Then Return

        ' Read before NextPart runs, because NextPart overwrites partID for this slot.
        partID = cProcess(pID).partID

        cProcess(pID).process.Dispose()
        cProcess(pID).process = Nothing
        ' processStart must be Nothing before NextPart, or NextPart returns -1 and the slot stays
        ' idle.
        cProcess(pID).processStart = Nothing

        NextPart(pID)

        Application.DoEvents()
        frmTIPSY.UpdateStatus(partID, enumStatus.readytoimport)
    End Sub


    Friend Sub ProcessErrorFile(PartID As Integer)
        'when btipsy runs the errors are added to the output file.

        Dim li() As String = System.IO.File.ReadAllLines(errFileName(PartID))

        processTIPSYerr(li, PartID)

        'the Warnings and errors are in the .err file as well as the .csv file. To get the errors from the line it is easier than finding them in the .csv
        System.IO.File.AppendAllLines(cPart(PartID).ErrFilename, li)

    End Sub
    ''' <summary>
    ''' Only counts lines longer than 48 characters that start with "Line", using the 8 characters
    ''' at offset 40. Under Option Compare Text the Case matches ignore case. Counts add to the
    ''' existing totals, so processing the same lines twice doubles them.
    ''' </summary>
    Friend Sub processTIPSYerr(lns() As String, PartID As Integer)

        Dim l As String
        For i As Integer = 0 To lns.GetUpperBound(0)
            If lns(i).StartsWith("Line") AndAlso lns(i).Length > 48 Then
                l = lns(i).Substring(40, 8)
                Select Case l
                    Case "- Warnin"
                        cPart(PartID).NumWarning += 1
                    Case "- Error:"
                        cPart(PartID).NumError += 1
                End Select
            End If
        Next i

    End Sub


    'TBP files are only processing the utilization by Species
    Friend Sub ProcessOutputFile(PartID As Integer)

        Dim li() As String = System.IO.File.ReadAllLines(outFileName(PartID))

        Dim sb As New System.Text.StringBuilder

        ' Only the first file part writes the header, so the appended output gets one header row.
        If cPart(PartID).FilePartID = 0 Then
            OutputTransposedHeader(sb, PartID)
        End If

        ' Rows 0-5 take fields 1-6 of each age line and row 6 holds the summed volume. The row
        ' order must match the measure order in OutputTransposedRow.
        Dim data(6, -1) As String

        Dim cDel As Char = vbTab    'ControlChars.Tab
        Dim iTipsyStart As Integer = 0

        Dim x As Integer = -1
        Dim ageIndex As Integer = 0

        Dim eS() As Double = {}

        For i As Integer = 0 To li.GetUpperBound(0)

            Dim s As String = li(i).Trim
            If s = "" Then Continue For

            Dim s1 As String = s.Substring(0, 1)
            If s1 = "'" Then Continue For

            ' Writes the previous stand before reset. A stand whose ID is not in Ident leaves x =
            ' -1, so its age lines are read but never written.
            If s1 = "*" Then 'header row
                'output the previous id
                If x <> -1 Then
                    OutputTransposedRow(sb, PartID, x, data)
                End If

                Dim w() As String = s.Split(cDel)
                x = -1
                For j As Integer = iTipsyStart To cPart(PartID).Ident.GetUpperBound(0)
                    If String.Compare(cPart(PartID).Ident(j), (w(1)), True) = 0 Then
                        x = j
                        Exit For
                    End If
                Next

                'Clear the data collector set
                ageIndex = 0
                ' One column per ageList entry. Cells stay Nothing until filled, and Nothing is
                ' written as the empty-value marker.
                data = New String(6, ageList.GetUpperBound(0)) {}

            ElseIf s1 = "#" Then
                'sp1->sp8, expgain, utilcost , cutting permit, btilimit, -1, ha, tpa, tph, api, volstem, volha, volac, vol,
                'totHT, type, maxSDI , slash , fert, pulp, breast, nOptios, non active, mergedshorttime, 
            Else

                Dim w() As String = s.Split(cDel)
                Dim dAge As Double = -1
                ' Ages must arrive in ageList order, since the search starts at ageIndex. The
                ' match is exact: an age of 10 matches, but 10.5 or an age already passed shows
                ' the message.
                If Double.TryParse(w(0), dAge) Then
                    Dim newIndex As Integer = -1
                    For index1 As Integer = ageIndex To ageList.GetUpperBound(0)
                        If ageList(index1) = dAge Then
                            newIndex = index1
                            Exit For
                        Else
                            For j As Integer = 0 To 6
                                data(j, index1) = ""    'clear the agelist
                            Next j
                        End If
                    Next index1

                    If newIndex = -1 Then
                        MessageBox.Show("Age not found: " & dAge.ToString)
                    Else

                        ' An age line needs at least 7 fields.
                        For d As Integer = 0 To 5
                            data(d, newIndex) = w(d + 1)
                        Next

                        Dim dt As Double = 0
                        ' Species j reads column 7 + 2j, or the next column when bit j is set. For
                        ' example, species 2 reads column 11, or 12 when bit 4 is set. Empty or
                        ' unparsable cells add 0.
                        For j As Integer = 0 To 7
                            Dim data_id As Integer = 7 + (j * 2)
                            If data_id > w.GetUpperBound(0) Then Exit For

                            Dim chkid As Integer = 1 << j

                            'only use the volume if it had a dbh given. (if it has a Vol but no DBH it is field count for Hgons)
                            If x <> -1 AndAlso (cPart(PartID).SpeciesUtilizationOG(x) And chkid) = chkid Then
                                data_id += 1
                            End If

                            Dim dl As Double = 0        '2019.08.26 added to handle no values.
                            Double.TryParse(w(data_id), dl)
                            dt += dl

                        Next

                        data(6, newIndex) = dt.ToString
                        ageIndex = newIndex + 1
                    End If

                End If
            End If

        Next i

        ' Writes the last stand, which no following header line triggers.
        If x <> -1 Then
            OutputTransposedRow(sb, PartID, x, data)
        End If

        ' Appends, so processing the same part twice duplicates its rows.
        System.IO.File.AppendAllText(cPart(PartID).OutFilename, sb.ToString)

    End Sub


    Private Sub OutputTransposedHeader(sb As System.Text.StringBuilder, PartID As Integer)


        If cBySpecies.bInput Then
            Dim bfirst As Boolean = True

            For Each w1 As String In cPart(PartID).InputHeaderWords

                If bfirst = False Then
                    sb.Append(cBySpecies.Delimiter)
                Else
                    bfirst = False
                End If

                If cBySpecies.Delimiter = "," Then sb.Append("""")
                sb.Append(w1)
                If cBySpecies.Delimiter = "," Then sb.Append("""")
            Next
        Else
            If cBySpecies.Delimiter = "," Then sb.Append("""")
            sb.Append("ID")
            If cBySpecies.Delimiter = "," Then sb.Append("""")
        End If

        ' The order must match b and data rows 0-6 in OutputTransposedRow.
        Dim b() As Boolean = {cBySpecies.bHeight, cBySpecies.bDBHg, cBySpecies.bBasalArea, cBySpecies.bStemsHa,
                              cBySpecies.bSpecies125, cBySpecies.bSpecies175, cBySpecies.bSpeciesUtil}
        Dim w() As String = {"Ht", "DBHg", "BA", "TPH", "Vol125", "Vol175", "VolUtil"}

        For i As Integer = 0 To b.GetUpperBound(0)
            If Not b(i) Then Continue For
            For j As Integer = 0 To ageList.GetUpperBound(0)
                sb.Append(cBySpecies.Delimiter)
                If cBySpecies.Delimiter = "," Then sb.Append("""")
                sb.Append(w(i) & "@" & ageList(j).ToString("0.0"))
                If cBySpecies.Delimiter = "," Then sb.Append("""")
            Next j
        Next

        sb.AppendLine()

    End Sub
    Private Sub OutputTransposedRow(sb As System.Text.StringBuilder, PartID As Integer, l As Integer, data(,) As String)      '
        If cBySpecies.bInput Then
            sb.Append(cPart(PartID).xInputColums(l))

        Else
            sb.Append(cPart(PartID).Ident(l))
        End If
        Dim b() As Boolean = {cBySpecies.bHeight, cBySpecies.bDBHg, cBySpecies.bBasalArea, cBySpecies.bStemsHa,
                              cBySpecies.bSpecies125, cBySpecies.bSpecies175, cBySpecies.bSpeciesUtil}
        For j As Integer = 0 To b.GetUpperBound(0)
            If Not b(j) Then Continue For
            Dim s1 As String = "0.0"

            Select Case cBySpecies.NullID
                Case 0 : s1 = "0.0"
                Case 1 : s1 = ""                '#"Blank"
                Case 2 : s1 = "#"                '#"Hash"
                Case 3 : s1 = "null"             '2019.08.26
                Case 4 : s1 = "--"               '"Dashes"
                Case Else : s1 = "0.0"
            End Select

            ' One cell per ageList entry, matching the header columns.
            For i As Integer = 0 To data.GetUpperBound(1)
                sb.Append(cBySpecies.Delimiter)
                If Not data(j, i) Is Nothing AndAlso data(j, i) <> "" Then
                    ' With NullID 0, an empty cell repeats the last non-empty value for that
                    ' measure in the row, or 0.0 if there is none yet. For example, 5, empty, 7 is
                    ' written as 5, 5, 7.
                    If cBySpecies.NullID = 0 Then s1 = data(j, i)
                    sb.Append(data(j, i))
                Else
                    sb.Append(s1)
                End If
            Next i
        Next j
        sb.AppendLine()
    End Sub

    Public Class clsPart
        Friend ID As Integer = 0
        Friend eStatus As enumStatus = enumStatus.none

        Friend PartFileName As String = ""
        Friend LineFrom As Integer = 0
        Friend LineTo As Integer = 0            'only does 50,000 lines at a time. When were finished we pick up a new part where we finished off
        Friend FilePartID As Integer = 0
        Friend InputHeaderWords() As String = {}

        Friend cProcess As clsProcess = Nothing

        Friend OutFilename As String = ""
        Friend ErrFilename As String = ""

        Friend NumError As Integer = 0
        Friend NumWarning As Integer = 0

        Friend SpeciesUtilizationOG() As Integer = {}   'Since Tipsy only produces the Utilization for Old Growth Species (0-3) we need to know which one to get the values from
        Friend SpeciesUtilizationSG() As Integer = {}   'Some supress the utilization for second growth Thinning.

        Friend Issues() As enumIssues = {}    'a list of the issue with the csv file. Poplar.

        'dictionaries store the info and are added to output file during processing
        Friend Ident() As String = {}       'has the lines in the original order in the Key field.
        Friend xInputColums() As String = {}    'input columns

        Friend Results() As String = {}     'they results as words. This causes the line to be converted to string and back to words again but the merge program makes it worth it.
        Friend TIPSYerr() As String = {}

        Public Overrides Function ToString() As String
            'format for the Combolist
            Return PartFileName & " - " & sStatus(eStatus)
        End Function
    End Class

    ''' <summary>
    ''' stores information about a running process
    ''' </summary>
    Public Class clsProcess
        ''' <summary>
        ''' Not Nothing while this slot runs a part. NextPart treats that as busy.
        ''' </summary>
        Friend processStart As ProcessStartInfo = Nothing
        Friend WithEvents process As Process = Nothing
        Friend partID As Integer = -1
        Friend filename As String = ""
    End Class

End Module
