''' <summary>
''' Adds a new resultant polygon to the project's global arrays when the OK button is pressed in
''' create mode. GetFormData reads the inputs, then CheckForDuplicates checks them against the
''' resultants on the same mapsheet. CreatePolygon runs only when that check passes, and it reuses a
''' matching stand or makes a new one. The new global index is left in newResID for the caller.
''' </summary>
Public Class frmPolygon
	Dim MapsheetID As Integer = -1, Polygon As String = "", SubPoly As String = "", UniqueID As String = "", encLabel As String = "", cStandFound As clsStand = Nothing
	Friend newResID As Integer = -1
	Friend CreateNew As Boolean = False

	Private Sub GetFormData()
		cStandFound = Nothing

		MapsheetID = grpMapsheet.cmb.SelectedIndex
		Polygon = txtPolygon.Text.Trim
		SubPoly = txtSubPoly.Text.Trim
		UniqueID = txtUniqueID.Text.Trim
		' Each line break in the label becomes a backslash and each tab a space, so the label is
		' stored on one line.
		encLabel = txtLabel.Text.Trim.Replace(vbCrLf, CHR(92)).Replace(vbTab, " ")
	End Sub
	Private Function CheckForDuplicates() As String
		GetFormData()
		If Polygon = "" Then Return "Polygon name can not be blank"

		' Matches ignore case and only count within the chosen mapsheet; a polygon match keeps its
		' stand even when no error is returned, e.g. existing "A"/"1" and input "a"/"2" with a new
		' unique ID passes and reuses that stand.
		For I = 0 To cResultant.GetUpperBound(0)
			If grpMapsheet.ResultantItemID(I) = MapsheetID Then
				If String.Compare(cResultant(I).cStand.Poly_ID, Polygon, True) = 0 Then
					cStandFound = cResultant(I).cStand
					If String.Compare(cResultant(I).SubPolygon, SubPoly, True) = 0 Then Return "Duplicate Polygon exists"
					If String.Compare(cResultant(I).UniqueID, UniqueID, True) = 0 Then Return "Unique ID exists"
				End If
			End If
		Next
		Return ""
	End Function
	Private Sub CreatePolygon()
		Dim nStand As Integer, nRes As Integer
		' A new stand gets a base forest, one empty reforest entry and the project base year.
		If cStandFound Is Nothing Then
			nStand = cStand.GetUpperBound(0) + 1
			ReDim Preserve cStand(nStand)
			cStandFound = New clsStand(nStand)
			cStandFound.Poly_ID = Polygon
			cStand(nStand) = cStandFound
			AddForest(cStandFound.cExForest, cStandFound, 0)
			ReDim cStandFound.cReForest(0)
			cStandFound.cReForest(0) = New clsReForest()
			cStandFound.YearEstablished = cProject.ProjectBaseYear
		End If

		'clsStand
		nRes = cStandFound.cResultants.GetUpperBound(0) + 1
		ReDim Preserve cStandFound.cResultants(nRes)
		cStandFound.cResultants(nRes) = New clsResultant(-1, nRes)
		cStandFound.cResultants(nRes).SubPolygon = SubPoly
		cStandFound.cResultants(nRes).UniqueID = UniqueID
		cStandFound.cResultants(nRes).encMapLabelOverride = encLabel

		'clsResultant
		newResID = cResultant.GetUpperBound(0) + 1
		ReDim Preserve cResultant(newResID)
		cResultant(newResID) = cStandFound.cResultants(nRes)
		cResultant(newResID).cStand = cStandFound
		cResultant(newResID).tmpGlobalResID = newResID
		UpdateAllClassifiers()
		' IsSelected is grown so it stays as long as cResultant.
		ReDim Preserve IsSelected(newResID)
		grpMapsheet.SetClassifier(MapsheetID, newResID)
	End Sub

	Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
		' When CreateNew is false, OK does no checks and makes no polygon here.
		If CreateNew Then
			Dim msg As String = CheckForDuplicates()
			If msg = "" Then
				CreatePolygon()
			Else
				' The dialog stays open, so a duplicate never closes it with OK.
				MessageBox.Show(msg)
				Me.DialogResult = DialogResult.None
			End If
		End If
	End Sub
End Class
