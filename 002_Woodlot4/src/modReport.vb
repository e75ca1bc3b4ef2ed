' Builds the woodlot harvest planning report and writes it to a file, as Word RTF when mode is
' "RTF" and as tab-separated plain text otherwise. createReport picks one set of formatting tokens
' for the chosen format, then runs a single sequence of appends that is the same for both formats,
' reading the title, project data and the cReport arrays into sections and tables. In text mode
' the tokens become tabs, line breaks or empty strings, so the same code gives readable plain
' text. The shared colpos field carries the running right edge of table cells between wd and
' createReport. Because of this, each RTF table must reset colpos to zero before its first wd
' call.
Option Strict Off
Option Explicit On

Imports System.IO

Module modReport

    ''' <summary>
    ''' Opens the RTF group and declares Arial as font 0. It also turns bold off and sets 8 pt text
    ''' (\fs counts half-points). This header is appended only in RTF mode, and secFoot closes the
    ''' group it opens.
    ''' </summary>
    Private Const secHead As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fswiss\fcharset0 Arial;}}" & _
        "    \b0\fs16 "
    Private Const secFoot As String = "}"
    ''' <summary>
    ''' Holds the running right edge of the current table. Only wd changes it, and createReport sets
    ''' it to 0 before each table definition.
    ''' </summary>
    Private colpos As Integer = 0 ' position in twips

    ' Get cumulative position in twips
    Private Function wd(ByVal inches As Double) As String
        ' 1440 twips make an inch. colpos is an Integer, so under Option Strict Off each step is
        ' rounded before it is stored. For example, 2.5 gives 3600 and a following 0.75 gives
        ' 4680.
        colpos = colpos + inches * 1440 ' Convert inches to twips
        wd = colpos.ToString("0")
    End Function

    ' Escape RTF control characters in user text
    Private Function rtfText(ByVal s As String, ByVal isRTF As Boolean) As String
        ' Plain text is returned unchanged, because braces and backslashes carry no meaning there.
        If Not isRTF Then Return s
        ' The backslash is escaped first. If it came later, the backslashes added in front of the
        ' braces would be doubled again.
        Return s.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
    End Function

    ''' <summary>
    ''' Any mode other than "RTF" gives plain text. The file at filename is overwritten once the
    ''' whole report has been built in memory.
    ''' </summary>
    Public Sub createReport(ByVal mode As String, ByVal filename As String)

        ' Constant strings
        Const rowDef = "\trowd \trgaph50\trleft-50 \trgaph50\trleft-50 \trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 " & _
            "\trbrdrr\brdrs\brdrw10 \trbrdrh\brdrs\brdrw10 \trbrdrv\brdrs\brdrw10 "
        ' This prefix ends in \cellx, so each cell definition needs wd's right edge appended
        ' straight after it.
        Const cellDef = "\clvertalc \clbrdrb\brdrs\brdrw10 \clbrdrt\brdrs\brdrw10 \clbrdrr\brdrs\brdrw10 \clbrdrl\brdrs\brdrw10 " & _
            "\cellx"
        Dim tcdef As String
        Dim tcbot As String
        Dim tcb As String
        Dim bold1 As String
        Dim bold2 As String
        Dim ibold3 As String
        Dim ibold As String
        Dim ibold2 As String
        Dim iend As String
        Dim indent As String
        Dim intbl As String
        Dim cell As String
        Dim endrow As String
        Dim para As String

        Dim rightpage As String
        Dim leftpage As String
        Dim centerpage As String

        Dim isRTF As Boolean
        Dim sb As Text.StringBuilder

        ' Each token is used in both branches, so every token must be given a value in both.
        ' Otherwise text mode would leave RTF control words in the output.
        If mode = "RTF" Then
            ' MS-Office Word RTF format
            tcdef = "\par " & rowDef
            tcbot = "\pard "
            tcb = cellDef
            ' Sizes are in half-points: 14 pt for section titles and 10 pt for subsection titles.
            ' ibold2/iend give 6 pt bold and 6 pt plain for table text. ibold3/ibold give 8 pt
            ' bold and 8 pt plain, and ibold ends most headings.
            bold1 = "\b\fs28 "
            bold2 = "\b\fs20 "
            iend = "\b0\fs12 "
            ibold2 = "\b\fs12 "
            ibold = "\b0\fs16 "
            ibold3 = "\b\fs16 "
            indent = vbTab
            intbl = "\intbl "
            cell = "\cell "
            endrow = "\cell\row "
            para = "\par "

            rightpage = "\qr "
            leftpage = "\ql "
            centerpage = "\qc "

            isRTF = True
        Else
            ' Regular text - Notepad
            tcdef = vbCrLf
            tcbot = vbCrLf
            tcb = ""
            bold1 = ""
            bold2 = ""
            ibold2 = ""
            iend = ""
            ibold3 = ""
            ibold = ""
            indent = vbTab
            intbl = ""
            cell = vbTab
            endrow = vbCrLf
            para = vbCrLf
            rightpage = ""
            leftpage = ""
            centerpage = ""
            isRTF = False

        End If

        ' The whole report is built in memory, so nothing reaches the file until the write at the
        ' end.
        sb = New Text.StringBuilder()

        ' The tab stops set just below sit at 1 inch and 3 inches, and the indent tabs in the info
        ' list line up on them.
        If mode = "RTF" Then sb.Append(secHead)
        sb.Append(bold1 & "Woodlot Licence Harvest Planning report" & ibold)
        sb.Append(para)
        ' set/clear 2 tabstops
        If isRTF Then sb.Append("\pard\tql\tx1440\tql\tx4320 ")

        For i As Integer = 0 To cReportInfo.GetUpperBound(0)
            With cReportInfo(i)
                ' A name starting with "#" is a subheading. The "#" is dropped and the rest is
                ' shown bold with a blank line before it. Other entries print as name, colon and
                ' text.
                If .name.StartsWith("#") Then
                    sb.Append(para & para & indent & ibold3 & .name.Substring(1).Trim & ibold)
                Else
                    sb.Append(para & indent & .name & ":" & indent & .text)
                End If
            End With
        Next

        sb.Append(para)
        sb.Append(para)
        sb.Append(para & para & ibold3 & "Project Description:" & ibold)
        ' The description is escaped first, and then its line breaks become paragraph marks. In
        ' RTF a bare line break would not start a new line.
        sb.Append(para & rtfText(cProject.Description.Trim, isRTF).Replace(vbCrLf, para))

        sb.Append(para)
        sb.Append(para)
        sb.Append(para & bold1)
        sb.Append(para & "1.0 Introduction" & ibold)
        sb.Append(para & "")
        sb.Append(para & "This section summarises information used to calculate a long term harvest rate on Woodlot Licence No. " & _
            cProject.Tenure.Trim & ".  The calculated harvest rate can be used to assist in determining the allowable annual cut (AAC).  It " & _
            "should be assessed in light of the assumptions used, social and economic considerations in determining the AAC.")

        'Section 2
        sb.Append(para & bold1)
        sb.Append(para & "2.0 Summary" & ibold)

        '--------------------------
        ' Section 2a - Area Summary
        sb.Append(para & bold2)
        sb.Append(para & "a) Area Summary" & ibold)
        If isRTF Then
            ' Each table's cell edges are measured from the table's left side. Without this reset
            ' they would carry on from the previous table's last edge.
            colpos = 0          ' base new position
            sb.Append(para & tcdef)
            ' The five cell definitions must match the five cells written per row. Their edges
            ' fall at 3600, 4680, 5760, 6840 and 7920 twips.
            sb.Append(tcb & wd(2.5))            ' Description
            sb.Append(tcb & wd(0.75))           ' Area (ha)
            sb.Append(tcb & wd(0.75))           ' Area (ha)
            sb.Append(tcb & wd(0.75))           ' Volume
            sb.Append(tcb & wd(0.75))           ' Polygons
        End If
        sb.Append(ibold2)
        sb.Append(intbl & leftpage & "Description" & _
            cell & rightpage & "Area (ha)" & _
            cell & "Area (ha)" & _
            cell & "Volume (m³)" & _
            cell & "Polygons (#)" & endrow)
        sb.Append(iend)
        For i As Integer = 0 To cReportArea.GetUpperBound(0)
            With cReportArea(i)
                sb.Append(leftpage & intbl)
                If .Bold Then sb.Append(ibold2)

                ' Indent 1 rows are tabbed in and put Area in the first Area column, with an empty
                ' cell before Volume. Indent 0 rows add an empty cell first, so their Area lands
                ' in the second Area column. Only these two values get the extra cell.
                If .Indent = 1 Then sb.Append(indent)
                sb.Append(.Name)
                If .Indent = 0 Then
                    sb.Append(cell)
                End If

                sb.Append(cell & rightpage & .Area)
                If .Indent = 1 Then
                    sb.Append(cell)
                End If

                sb.Append(cell)

                ' Volume is left blank only when it is exactly the string "0.0". Any other
                ' spelling of zero is still printed.
                If .Volume <> "0.0" Then
                    sb.Append(.Volume)
                End If

                sb.Append(cell & .Count)
                If .Bold Then sb.Append(iend)
                sb.Append(endrow)
            End With
        Next
        sb.Append(tcbot)

        ' Section 2b - Polygon Data
        sb.Append(para & "")
        sb.Append(para & bold2)
        sb.Append(para & "b) Polygon Data" & ibold)
        If isRTF Then
            colpos = 0          ' base new position
            sb.Append(para & tcdef)
            sb.Append(tcb & wd(0.9))  ' Polygon
            sb.Append(tcb & wd(0.5))  ' Gross area
            sb.Append(tcb & wd(0.5))  ' Net area
            sb.Append(tcb & wd(0.5))  ' Age
            sb.Append(tcb & wd(0.9))  ' FC Label
            sb.Append(tcb & wd(0.5))  ' Vol/ha
            sb.Append(tcb & wd(0.5))  ' Gross Vol
            sb.Append(tcb & wd(0.5))  ' Net Vol
            ' Classifier columns share 1.5 inches between them. With 3 classifiers each is 0.5
            ' inch, or 720 twips. The check skips them when the array is empty, where
            ' GetUpperBound is -1.
            If cClassifiers.GetUpperBound(0) > -1 Then
                Dim colWidth As Double = 1.5 / (cClassifiers.GetUpperBound(0) + 1)
                ' Classifier columns
                For i As Integer = 0 To cClassifiers.GetUpperBound(0)
                    sb.Append(tcb & wd(colWidth))
                Next
            End If
            sb.Append(tcb & wd(0.7))
        End If
        sb.Append(ibold2)
        ' In RTF an alignment control stays in force across later cells until another one is
        ' given. So centerpage here centres every header cell after Polygon, and in data rows one
        ' rightpage covers the numeric cells that follow it.
        sb.Append(intbl & leftpage & "Polygon" & _
            cell & centerpage & "Gross Area (ha)" & _
            cell & "Net Area (ha)" & _
            cell & "Age (yrs)" & _
            cell & "FC Label" & _
            cell & "Vol/ha  (m³/ha)" & _
            cell & "Gross Volume (m³)" & _
            cell & "Net Volume (m³)")
        For i As Integer = 0 To cClassifiers.GetUpperBound(0)
            sb.Append(cell & cClassifiers(i).Name)
        Next
        sb.Append(cell & "Silviculture" & endrow & iend)
        For i As Integer = 0 To cReportInput.GetUpperBound(0)
            With cReportInput(i)
                ' The last input row is taken to be the total and is bolded. The ibold after the
                ' table ends that bold.
                If i = cReportInput.GetUpperBound(0) Then ' the total line - bold it
                    sb.Append(ibold2)
                End If
                sb.Append(intbl & leftpage & rtfText(.Name, isRTF))
                sb.Append(cell & rightpage & .AreaGross)
                sb.Append(cell & .AreaNet)
                sb.Append(cell & .Age)
                sb.Append(cell & leftpage & .FCLabel)
                sb.Append(cell & rightpage & .VolHa)
                sb.Append(cell & .VolGross)
                sb.Append(cell & .VolNet)

                ' Each row writes one Classif entry per classifier, so Classif must hold at least
                ' as many entries as cClassifiers. The first classifier cell switches back to left
                ' alignment after the right-aligned volumes.
                For j As Integer = 0 To cClassifiers.GetUpperBound(0)
                    sb.Append(cell)
                    If j = 0 Then sb.Append(leftpage)
                    sb.Append(.Classif(j))
                Next
                sb.Append(cell & .Silvi & endrow)
            End With
        Next
        sb.Append(tcbot)
        sb.Append(ibold)

        ' Section 2c - Priority
        sb.Append(para & "")
        sb.Append(para & bold2)
        sb.Append(para & "c) Priority" & ibold)
        If isRTF Then
            colpos = 0          ' base new position
            sb.Append(para & tcdef)
            sb.Append(tcb & wd(1.25))                ' Priority
        End If
        sb.Append(ibold2)
        sb.Append(intbl & leftpage & "Priority")
        sb.Append(endrow & iend)
        For i As Integer = 0 To cReportPriority.GetUpperBound(0)
            With cReportPriority(i)
                sb.Append(intbl & leftpage & .name)
                sb.Append(endrow)
            End With
        Next
        sb.Append(tcbot)
        sb.Append(ibold)

        ' Section 2d - Harvest order
        sb.Append(para & "")
        sb.Append(para & bold2)
        sb.Append(para & "d) Harvest Order" & ibold)
        If isRTF Then
            colpos = 0          ' base new position
            sb.Append(para & tcdef)
            sb.Append(tcb & wd(0.75))                ' Order
            sb.Append(tcb & wd(1.25))                ' Polygon
        End If
        sb.Append(ibold2)
        sb.Append(intbl & leftpage & "Order" & cell & "Polygon" & endrow & iend)
        For i As Integer = 0 To cReportOrder.GetUpperBound(0)
            With cReportOrder(i)
                sb.Append(intbl & leftpage & .name)
                sb.Append(cell & rtfText(.text, isRTF) & endrow)
            End With
        Next
        sb.Append(tcbot)
        sb.Append(ibold)

        ' Section 2e - Constraints
        sb.Append(para & "")
        sb.Append(para & bold2)
        sb.Append(para & "e) Constraints" & ibold)
        If isRTF Then
            colpos = 0          ' base new position
            sb.Append(para & tcdef)
            sb.Append(tcb & wd(3.0))                ' Constraints
            sb.Append(tcb & wd(2.75))                ' Polygon
        End If
        sb.Append(ibold2)
        sb.Append(intbl & leftpage & "Constraint" & cell & "Polygon" & endrow & iend)
        For i As Integer = 0 To cReportConstraints.GetUpperBound(0)
            With cReportConstraints(i)
                sb.Append(intbl & leftpage & .name)
                sb.Append(cell & .text & endrow)
            End With
        Next
        sb.Append(tcbot)
        sb.Append(ibold)

        ' Section 2f - harvest with constraints
        sb.Append(para & "")
        sb.Append(para & bold2)
        sb.Append(para & "f) Actual average Harvest with constraints and non harvest years over " & cProject.PlanningHorizon.ToString("0") & " year planning horizon:" & ibold)
        If isRTF Then
            colpos = 0          ' base new position
            sb.Append(para & tcdef)
            sb.Append(tcb & wd(1.0))                    ' Item
            sb.Append(tcb & wd(0.75))                   ' Gross Area
            sb.Append(tcb & wd(0.75))                   ' Net Area
            sb.Append(tcb & wd(0.75))                   ' Inc. Area
            sb.Append(tcb & wd(0.75))                   ' Conifer Volume
            sb.Append(tcb & wd(0.75))                   ' Deci
            sb.Append(tcb & wd(0.75))                   ' Vol Total
            sb.Append(tcb & wd(0.75))                   ' Average
        End If
        sb.Append(ibold2)
        sb.Append(intbl & leftpage & "Item" & _
            cell & "Gross Area (ha)" & _
            cell & "Net Area (ha)" & _
            cell & "Inc. Area (ha)" & _
            cell & "Conifer (m³)" & _
            cell & "Deciduous (m³)" & _
            cell & "Total (m³)" & _
            cell & "Average (m³/yr)" & _
            endrow & iend)
        Dim cl As String = ""
        For i As Integer = 0 To cReportVolume.GetUpperBound(0)
            With cReportVolume(i)
                ' Rows with zero or negative gross area are left out. AreaGross is a string read
                ' with CDbl, so a value that is not numeric throws here and nothing is saved.
                If CDbl(.AreaGross) > 0 Then
                    ' When the class name changes, a bold heading row is written for it first.
                    ' This relies on rows of the same class being next to each other.
                    If cl <> .ClassName Then
                        sb.Append(intbl & leftpage & ibold2 & .ClassName & iend)
                        sb.Append(cell)
                        sb.Append(cell)
                        sb.Append(cell)
                        sb.Append(cell)
                        sb.Append(cell)
                        sb.Append(cell)
                        ' The seven cell marks plus the row end fill all eight columns, so the
                        ' heading row matches the table's cell definitions.
                        sb.Append(cell & endrow)
                        cl = .ClassName
                    End If
                    If .Item = "Total" Then sb.Append(ibold2) Else sb.Append(iend)
                    sb.Append(intbl & leftpage & .Item)
                    sb.Append(cell & rightpage & .AreaGross)
                    sb.Append(cell & .AreaNet)
                    sb.Append(cell & .AreaInc)
                    sb.Append(cell & .VolConifer)
                    sb.Append(cell & .VolDeciduous)
                    sb.Append(cell & .VolTotal)
                    sb.Append(cell & .VolPerYear & endrow)
                End If
            End With

        Next
        sb.Append(tcbot)
        sb.Append(ibold)

        ' Section 2g - Harvest issues
        sb.Append(para & "")
        sb.Append(para & bold2)
        sb.Append(para & "g) Harvest Issues" & ibold)
        If isRTF Then
            colpos = 0          ' base new position
            sb.Append(para & tcdef)
            sb.Append(tcb & wd(1.25))         ' Years
            sb.Append(tcb & wd(3.0))         ' issue
        End If
        sb.Append(ibold2)
        sb.Append(intbl & leftpage & "Years" & cell & "Issue" & endrow & iend)
        For i As Integer = 0 To cReportIssues.GetUpperBound(0)
            With cReportIssues(i)
                sb.Append(intbl & leftpage & .name)
                sb.Append(cell & .text & endrow)
            End With
        Next
        sb.Append(tcbot)
        sb.Append(ibold)

        ' Section 2h - List of Not Harvested polygons
        sb.Append(para & "")
        sb.Append(para & bold2)
        sb.Append(para & "h) Polygons not harvested" & ibold)
        If isRTF Then
            colpos = 0          ' base new position
            sb.Append(para & tcdef)
            sb.Append(tcb & wd(1.25))         ' Polygon
            sb.Append(tcb & wd(3.0))         ' Reason
            sb.Append(tcb & wd(0.75))         ' Area
        End If
        sb.Append(ibold2)
        sb.Append(intbl & leftpage & "Polygon" & cell & "Reason" & cell & "Area" & endrow & iend)
        For i As Integer = 0 To cReportSkipped.GetUpperBound(0)
            With cReportSkipped(i)
                ' As in the polygon table, the last entry is the total and is bolded.
                If i = cReportSkipped.GetUpperBound(0) Then
                    sb.Append(ibold2) ' Bold last line which is the total
                End If
                sb.Append(intbl & leftpage & rtfText(.name, isRTF))
                sb.Append(cell & .text)
                sb.Append(cell & rightpage & .area & endrow)
            End With
        Next
        sb.Append(tcbot)
        sb.Append(ibold)

        ' Section 2i - All Polygon Comments
        sb.Append(para & "")
        sb.Append(para & bold2)
        sb.Append(para & "i) Polygons Comments" & ibold)
        If isRTF Then
            colpos = 0          ' base new position
            sb.Append(para & tcdef)
            sb.Append(tcb & wd(1.25))         ' Polygon
            sb.Append(tcb & wd(3.75))         ' Comment
        End If
        sb.Append(ibold2)
        sb.Append(intbl & leftpage & "Polygon" & cell & "Comment" & endrow & iend)
        For i As Integer = 0 To cReportInput.GetUpperBound(0)
            With cReportInput(i)
                ' Only rows with a non-negative ResID are looked up. Rows whose trimmed comment is
                ' empty are left out of the table.
                If .ResID >= 0 Then
                    Dim s As String = GetColumnResultant(.ResID, eColumn.Comment).Trim
                    If s <> "" Then
                        ' Escaping comes before "|" is turned into paragraph marks, so the
                        ' inserted \par is not escaped itself.
                        s = rtfText(s, isRTF).Replace("|", para)
                        sb.Append(intbl & leftpage & rtfText(.Name, isRTF))
                        sb.Append(cell & leftpage & s & endrow)
                    End If
                End If
            End With

        Next
        sb.Append(tcbot)
        sb.Append(ibold)


        'Section 3 - Conclusions
        sb.Append(para & "")
        sb.Append(para & bold1)
        sb.Append(para & "3.0 Conclusions" & ibold)
        sb.Append(para & "")
        sb.Append(para & "Enter your conclusions to the user of this section on your observations about the upward or downward bias of the assumptions used to calculate the results. Open this report.txt file in the '" & _
            "Note Pad' program or into Word for Windows to edit.")
        sb.Append(para & "")

        If mode = "RTF" Then sb.Append(secFoot)

        ' Encode superscript three
        If isRTF Then sb.Replace("³", "\u179  ")

        ' The loop repeats the write only when Retry is chosen in the error box. Cancel leaves
        ' without saving, and a successful write exits at once.
        While True
            Try
                ' Send to file
                If isRTF Then
                    ' RTF is saved as Windows-1252 to match the \ansicpg1252 header. The text
                    ' branch uses the default encoding of File.WriteAllText.
                    File.WriteAllText(filename, sb.ToString(), Text.Encoding.GetEncoding(1252))
                Else
                    File.WriteAllText(filename, sb.ToString())
                End If
                Exit While
            Catch ex As Exception
                ' The empty Then branch is the retry path: falling through loops back and tries
                ' the write again.
                If MessageBox.Show("Save RTF: " & ex.Message & vbCrLf & vbCrLf & _
                    "If your report is open in Word then close it and press 'Retry'.", "Save Report Error", _
                    MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Retry Then
                Else
                    Exit While
                End If
            End Try
        End While

    End Sub

End Module
