' Keeps each classifier as a list of named items plus a per-resultant array of item indexes, and
' builds the label and drop-down used to show and edit it. Items come from fixed lists or are
' added when an unknown value is looked up, and SortItems ranks them by name through a linked
' list. ResultantItemID must be grown with UpdateClassifier whenever cResultant grows, because the
' lookup and area methods index it by resultant number. CreateDefaultClassifiers sets up FMLB,
' Mapsheet and Ownership and keeps Ownership in slot 0 of cClassifiers. With Option Compare Text,
' the = tests on strings here ignore case.
Option Compare Text
Option Strict On
Option Explicit On

Module modClassifier
    ''' <summary>
    ''' Shared underlined font, created once from the first label's font and then reused by every
    ''' classifier label.
    ''' </summary>
    Friend UnderlineFont As Font = Nothing
    ''' <summary>
    ''' Click handler for classifier labels: the label's Tag holds its clsClassifier, whose areas
    ''' are recomputed before the dialog opens so the shown totals are current; SaveClassifier runs
    ''' after the dialog closes, whatever button closed it.
    ''' </summary>
    Private Sub lblEditClassifier(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tmpFRM As New frmClassifier
        tmpFRM.curClassifier = CType(CType(sender, Label).Tag, modClassifier.clsClassifier)
        tmpFRM.curClassifier.UpdateArea()
        tmpFRM.ShowClassifier()
        tmpFRM.ShowDialog()
        tmpFRM.SaveClassifier()
        tmpFRM.Dispose()
    End Sub
    ''' <summary>
    ''' Creates the three built-in classifiers on first use, or resets them to their starting items
    ''' for a new project; clearing ResultantItemID after each reset drops every mapping from the
    ''' old project, to be regrown by UpdateClassifier.
    ''' </summary>
    Friend Sub CreateDefaultClassifiers()
        'FMLB
        If grpFMLB Is Nothing Then
            ' FMLB is built with addClassifier -1, so the constructor does not place its label and
            ' combo in pnlClass and they are added to pnlArea here instead; a change in its combo
            ' refreshes areas through UpdateExcluded.
            grpFMLB = New clsClassifier("FMLB", eColumn.FMLB, -1, 4, 50, 176, 46)
            frmWoodlot.pnlArea.Controls.Add(grpFMLB.lbl)
            frmWoodlot.pnlArea.Controls.Add(grpFMLB.cmb)
            AddHandler grpFMLB.cmb.SelectedIndexChanged, AddressOf UpdateExcluded
        Else
            grpFMLB.Reset("FMLB")
            ReDim grpFMLB.ResultantItemID(-1)
        End If
        'Mapsheet
        If grpMapsheet Is Nothing Then
            grpMapsheet = New clsClassifier("Mapsheet", eColumn.Mapsheet, -1, 19, 20, 120, 66)
        Else
            grpMapsheet.Reset("Mapsheet")
            ReDim grpMapsheet.ResultantItemID(-1)
        End If
        'Ownership
        Dim sOwner() As String = {"Crown", "Private", "Top-Up", "Other"}
        If grpOwnership Is Nothing Then
            ' Ownership takes slot 0 and minmatch 1, so values are matched on their first
            ' character only: for example "private" and "Pvt" both map to Private.
            grpOwnership = New clsClassifier("Ownership", eColumn.Ownership, 0, , , , , sOwner, 1)
        Else
            grpOwnership.Reset("Ownership", sOwner)
            ReDim grpOwnership.ResultantItemID(-1)
        End If

        'remove previous classifiers that may have been created in previous project
        For n = 1 To cClassifiers.GetUpperBound(0)
            cClassifiers(n).RemoveControl()
            cClassifiers(n) = Nothing
        Next
        ReDim cClassifiers(0)
        cClassifiers(0) = grpOwnership

        'Update the combo boxes
        frmWoodlot.UpdateClassifierCombo()
    End Sub
    ''' <summary>
    ''' Handler for the FMLB combo: any selection change asks the main form to recompute areas with
    ''' its flag set.
    ''' </summary>
    Private Sub UpdateExcluded(ByVal Sender As Object, ByVal e As System.EventArgs)
        frmWoodlot.UpdateArea(True)
    End Sub
    ''' <summary>
    ''' Grows the resultant mapping of FMLB, Mapsheet and every entry in cClassifiers to cover all
    ''' of cResultant, keeping existing mappings.
    ''' </summary>
    Friend Sub UpdateAllClassifiers()
        'this is updating all of the extra items in the array
        grpFMLB.UpdateClassifier()
        grpMapsheet.UpdateClassifier()
        For n = 0 To cClassifiers.GetUpperBound(0)
            cClassifiers(n).UpdateClassifier()
        Next
    End Sub

    ''' <summary>
    ''' One value of a classifier with its tallies; areas are held as integers and shown in hectares
    ''' by dividing by 10000.
    ''' </summary>
    Public Class clsClassItem
        Friend Name As String           'the name of the item
        Friend tmpCount As Integer            'a count calculated when UpdateArea is called
        Friend AreaNet As Integer             'the net area for the item
        Friend SortValue As Integer = 0       'this is the sort order for the item
        Friend AreaGross As Integer           'the gross area for the item
        Friend AreaInc As Integer             'not used, the increase in the area during the planning period (net?)
        Friend HarvTotVol As Double           'tabulated volumes per classifier item
        Friend HarvDecVol As Double
        ''' <summary>
        ''' Index of the next item in name order, set by SortItems; -1 ends the list.
        ''' </summary>
        Friend nextID As Integer = -1
        Public Overrides Function ToString() As String
            ' Items with no net area show only their name; otherwise, e.g. AreaNet 25000 gives
            ' "Name (2.5 ha)".
            If AreaNet = 0 Then
                ToString = Name
            Else
                ToString = Name & " (" & (AreaNet / 10000.0).ToString("0.0") & " ha)"
            End If
        End Function
    End Class

    ''' <summary>
    ''' cItems holds the values and ItemNames mirrors them in the same order for the combo, so combo
    ''' index n is item n; ResultantItemID(r) is the item index for resultant r, and item 0 is the
    ''' placeholder that blank values map to.
    ''' </summary>
    Public Class clsClassifier
        Friend Name As String = ""
        Friend bPending As Boolean = False
        Friend AllColumn As clsAllColumns = Nothing
        Friend eColType As eColumn = eColumn.SECTIONclassifiers
        Friend cTheme As clsTheme = Nothing
        Friend cItems(-1) As clsClassItem
        Friend ItemNames(-1) As String
        Friend firstID As Integer = -1
        Friend ResultantItemID(-1) As Integer
        Friend minmatch As Integer = 0        'the match must be this number "starting" characters?
        Friend isLocked As Boolean = False
        Friend Deleted As Boolean = False
        Friend position As Integer = -1
        Friend DisplayArea As Boolean = False
        Friend cmb As ComboBox
        Friend lbl As Label

        ''' <summary>
        ''' Returns the alphabetical rank of the item mapped to resultant id, or -1 when id is
        ''' outside the mapping.
        ''' </summary>
        Friend Function SortID(ByVal id As Integer) As Integer
            If id < 0 Or (id > ResultantItemID.GetUpperBound(0)) Then
                SortID = -1
            Else
                SortID = cItems(ResultantItemID(id)).SortValue
            End If
        End Function
        Friend Function ResultantItem(ByVal id As Integer) As clsClassItem
            If id < 0 Or (id > ResultantItemID.GetUpperBound(0)) Then
                ResultantItem = Nothing
            Else
                ResultantItem = cItems(ResultantItemID(id))
            End If
        End Function
        ''' <summary>
        ''' Zeroes every item's totals, then adds the gross area, the eArea.Inc area and a count of
        ''' each non-deleted resultant to the item it maps to; each such resultant needs a valid,
        ''' non-negative entry in ResultantItemID.
        ''' </summary>
        Friend Sub UpdateArea()
            For n = 0 To cItems.GetUpperBound(0)
                cItems(n).AreaGross = 0
                cItems(n).AreaNet = 0
                cItems(n).tmpCount = 0
            Next
            For n = 0 To cResultant.GetUpperBound(0)
                If cResultant(n).Deleted = eDelete.none Then
                    cItems(ResultantItemID(n)).AreaGross += cResultant(n).calcArea(eArea.Gross)
                    cItems(ResultantItemID(n)).AreaNet += cResultant(n).calcArea(eArea.Inc)
                    cItems(ResultantItemID(n)).tmpCount += 1
                End If
            Next
        End Sub
        ''' <summary>
        ''' Insertion sort into a linked list: each item walks the list from firstID and goes before
        ''' the first name that compares greater ignoring case, or at the end, so equal names keep
        ''' array order. Example: FMLB, Crown, Alpha gives firstID 2, then 1, then 0, so SortValue
        ''' becomes Alpha 0, Crown 1, FMLB 2. cItems must hold at least one item.
        ''' </summary>
        Friend Sub SortItems()
            'builds a linked list of the items in name order
            firstID = 0
            cItems(0).nextID = -1
            Dim iSort As Integer
            Dim id As Integer
            For n = 1 To cItems.GetUpperBound(0)
                Dim cur As Integer = firstID
                cItems(n).nextID = -1
                Dim prev As Integer = -1
                Do While cur <> -1
                    If String.Compare(cItems(n).Name, cItems(cur).Name, True) < 0 Then
                        If prev = -1 Then
                            firstID = n
                        Else
                            cItems(prev).nextID = n
                        End If
                        cItems(n).nextID = cur
                        Exit Do
                    End If
                    prev = cur
                    If cItems(cur).nextID = -1 Then
                        cItems(cur).nextID = n
                        Exit Do
                    End If
                    cur = cItems(cur).nextID
                Loop
            Next
            ' Walks the finished list to turn list position into SortValue.
            iSort = 0
            id = firstID
            Do While id <> -1
                cItems(id).SortValue = iSort
                iSort += 1
                id = cItems(id).nextID
            Loop
        End Sub
        ''' <summary>
        ''' A negative mapping gives an empty string, and with BlankForNone so does item 0, the
        ''' placeholder.
        ''' </summary>
        Friend Function LookupStr(ByVal resID As Integer, Optional ByVal BlankForNone As Boolean = False) As String
            If ResultantItemID(resID) < 0 Then
                LookupStr = ""
            ElseIf BlankForNone AndAlso ResultantItemID(resID) = 0 Then
                LookupStr = ""
            Else
                LookupStr = cItems(ResultantItemID(resID)).Name
            End If
        End Function
        Friend Function LookupID(ByVal resID As Integer) As Integer
            LookupID = ResultantItemID(resID)
        End Function
        Public Overrides Function ToString() As String
            ToString = Name
        End Function
        
        ''' <summary>
        ''' Both searches return the first item whose name matches ignoring case, or -1 / Nothing;
        ''' unlike GetClassifierItemID they never add items.
        ''' </summary>
        Friend Function FindID(ByVal Item As String) As Integer
            For n = 0 To cItems.GetUpperBound(0)
                If String.Compare(Item, cItems(n).Name, True) = 0 Then
                    FindID = n
                    Exit Function
                End If
            Next
            FindID = -1
        End Function
        Friend Function Find(ByVal Item As String) As clsClassItem
            For n = 0 To cItems.GetUpperBound(0)
                If String.Compare(Item, cItems(n).Name, True) = 0 Then
                    Find = cItems(n)
                    Exit Function
                End If
            Next
            Find = Nothing
        End Function
        ''' <summary>
        ''' Rebuilds the items as the constructor does but keeps the existing label and combo, then
        ''' refills the combo, selects the placeholder and grows the mapping; unlike the constructor
        ''' it sorts even when no values are given.
        ''' </summary>
        Friend Sub Reset(ByVal sName As String, Optional ByVal values() As String = Nothing)
            Name = sName
            ReDim cItems(0)
            ReDim ItemNames(0)
            cItems(0) = New clsClassItem
            ' With Option Compare Text this ignores case, so any spelling of FMLB names item 0
            ' FMLB instead of none.
            If sName = "FMLB" Then
                cItems(0).Name = "FMLB"
                ItemNames(0) = "FMLB"
            Else
                cItems(0).Name = none
                ItemNames(0) = none
            End If

            If values IsNot Nothing Then
                ReDim Preserve cItems(values.GetUpperBound(0) + 1)
                ReDim Preserve ItemNames(values.GetUpperBound(0) + 1)
                For n = 0 To values.GetUpperBound(0)
                    cItems(n + 1) = New clsClassItem
                    cItems(n + 1).Name = values(n)
                    ItemNames(n + 1) = values(n)
                Next
            End If
            SortItems()

            cmb.Items.Clear()
            cmb.Items.AddRange(ItemNames)
            cmb.SelectedIndex = 0

            UpdateClassifier()
        End Sub
        ''' <summary>
        ''' Detaches the click handler and takes the controls out of pnlClass before disposing them.
        ''' </summary>
        Friend Sub RemoveControl()
            RemoveHandler lbl.Click, AddressOf lblEditClassifier
            frmWoodlot.pnlClass.Controls.Remove(lbl)
            frmWoodlot.pnlClass.Controls.Remove(cmb)
            lbl.Dispose()
            cmb.Dispose()
        End Sub
        ''' <summary>
        ''' Puts the values after the placeholder item, locks classifiers whose column comes before
        ''' SECTIONclassifiers, and creates the label and combo; SortItems runs only when values are
        ''' given, so otherwise firstID stays -1.
        ''' </summary>
        Friend Sub New(ByVal sName As String, ByVal ColType As eColumn, ByVal addClassifier As Integer, Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0, Optional ByVal wd As Integer = 0, Optional ByVal spc As Integer = 0, Optional ByVal values() As String = Nothing, Optional ByVal iMinMatch As Integer = 0)
            Name = sName
            minmatch = iMinMatch
            eColType = ColType 'field name in the database
            isLocked = (ColType < eColumn.SECTIONclassifiers)

            ReDim cItems(0)
            ReDim ItemNames(0)
            cItems(0) = New clsClassItem
            If sName = "FMLB" Then
                cItems(0).Name = "FMLB"
                ItemNames(0) = "FMLB"
            Else
                cItems(0).Name = none
                ItemNames(0) = none
            End If

            If values IsNot Nothing Then
                ReDim Preserve cItems(values.GetUpperBound(0) + 1)
                ReDim Preserve ItemNames(values.GetUpperBound(0) + 1)
                For n = 0 To values.GetUpperBound(0)
                    cItems(n + 1) = New clsClassItem
                    cItems(n + 1).Name = values(n)
                    ItemNames(n + 1) = values(n)
                Next
                SortItems()
            End If

            position = addClassifier
            ' A non-negative addClassifier is a row in pnlClass and overrides any passed layout:
            ' row 2, for example, gives y = 3 + 2*23 = 49, with the combo 86 units right of the
            ' label and 3 up, all multiplied by XF and YF.
            If addClassifier > -1 Then
                x = 2
                y = 3 + addClassifier * 23
                wd = 160
                spc = 86
            End If

            'a label to select/edit the classifier
            lbl = New Label
            lbl.Location = New System.Drawing.Point(CInt(XF * x), CInt(YF * y))
            lbl.Name = "lblClassifier" & addClassifier.ToString
            If UnderlineFont Is Nothing Then UnderlineFont = New Font(lbl.Font, FontStyle.Underline)
            lbl.Font = UnderlineFont
            lbl.Text = Name & ":"
            ' The Tag lets lblEditClassifier find this classifier from the clicked label.
            lbl.Tag = Me
            lbl.AutoSize = True
            lbl.Visible = True
            lbl.Cursor = Cursors.Hand
            lbl.ForeColor = System.Drawing.SystemColors.ControlText
            If addClassifier > -1 Then frmWoodlot.pnlClass.Controls.Add(lbl)
            AddHandler lbl.Click, AddressOf modClassifier.lblEditClassifier

            cmb = New ComboBox
            cmb.DropDownStyle = ComboBoxStyle.DropDownList
            cmb.FormattingEnabled = True
            cmb.Location = New System.Drawing.Point(CInt((XF * (x + spc))), CInt((YF * (y - 3))))
            cmb.Name = "cmbClassifier" & addClassifier.ToString
            cmb.Size = New System.Drawing.Size(CInt((XF * wd)), CInt((YF * (21))))
            cmb.Visible = True
            cmb.Items.Clear()
            cmb.Items.AddRange(ItemNames)
            cmb.SelectedIndex = 0
            If addClassifier > -1 Then frmWoodlot.pnlClass.Controls.Add(cmb)

            UpdateClassifier()

            'update the combo boxes
            frmWoodlot.UpdateClassifierCombo()

        End Sub
        ''' <summary>
        ''' Returns the item index for a value, adding the value if absent; a blank value maps to
        ''' item 0. With minmatch 0 names must match fully, ignoring case; otherwise only the first
        ''' minmatch characters are compared, so var and each compared name must be at least that
        ''' long.
        ''' </summary>
        Friend Function GetClassifierItemID(ByVal var As String) As Integer
            If var = "" Then
                GetClassifierItemID = 0
                Exit Function
            End If
            GetClassifierItemID = -1

            If minmatch = 0 Then
                For n = 0 To cItems.GetUpperBound(0)
                    If String.Compare(var, cItems(n).Name, True) = 0 Then
                        GetClassifierItemID = n
                        Exit For
                    End If
                Next n
            Else
                Dim s As String = var.Substring(0, minmatch)
                For n = 0 To cItems.GetUpperBound(0)
                    If String.Compare(s, cItems(n).Name.Substring(0, minmatch), True) = 0 Then
                        GetClassifierItemID = n
                        Exit For
                    End If
                Next n
            End If

            ' No match: the value is appended to cItems, ItemNames and the combo together, keeping
            ' their indexes aligned, and the items are re-ranked.
            If GetClassifierItemID = -1 Then
                GetClassifierItemID = cItems.GetUpperBound(0) + 1
                ReDim Preserve cItems(GetClassifierItemID)
                ReDim Preserve ItemNames(GetClassifierItemID)
                cItems(GetClassifierItemID) = New clsClassItem
                cItems(GetClassifierItemID).Name = var
                ItemNames(GetClassifierItemID) = var
                cmb.Items.Add(var)
                SortItems()
            End If

        End Function
        ''' <summary>
        ''' Only grows the mapping to cResultant's size; new entries are 0 and so point at the
        ''' placeholder item.
        ''' </summary>
        Friend Sub UpdateClassifier()
            If cResultant.GetUpperBound(0) > ResultantItemID.GetUpperBound(0) Then
                ReDim Preserve ResultantItemID(cResultant.GetUpperBound(0))
            End If
        End Sub
        ''' <summary>
        ''' With changes set, a value equal to the current one, ignoring case, leaves everything as
        ''' it is; any other value is counted in tmpNumChanges before it is stored. UpdateClassifier
        ''' runs first so any ResultantID within cResultant is in range.
        ''' </summary>
        Friend Sub SetClassifier(ByVal var As String, ByVal ResultantID As Integer, ByVal changes As Boolean)
            UpdateClassifier()
            If changes Then
                If String.Compare(cItems(ResultantItemID(ResultantID)).Name, var, True) = 0 Then Exit Sub
                cProject.tmpNumChanges += 1
            End If
            ResultantItemID(ResultantID) = GetClassifierItemID(var)
        End Sub
        ''' <summary>
        ''' Stores the item index as given, without checking it against cItems.
        ''' </summary>
        Friend Sub SetClassifier(ByVal varID As Integer, ByVal ResultantID As Integer)
            UpdateClassifier()
            ResultantItemID(ResultantID) = varID
        End Sub
    End Class
End Module
