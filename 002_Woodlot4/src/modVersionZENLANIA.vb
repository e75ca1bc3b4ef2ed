' Holds an enforcement-mode flag with its column list, three subs with empty bodies, and
' UpdateTheme, which links resultant records to theme properties and totals each property's record
' count and area. UpdateTheme reads the shared cResultant array and changes the theme's
' ResultantIDX, cProp and eMode in place.
Imports Woodlot4.modFile

Module modVersionZENLANIA
    Friend EnforMode As Boolean = False
    Friend eTheme() As eColumn = {eColumn.LandCover, eColumn.SpCd1, eColumn.DeadPrct} 'used for enfor mode

    Friend Sub CreateKML(ByVal cTheme As modTheme.clsTheme, ByVal a As String, ByVal b As String)
    End Sub

    Friend Sub CreateGoogleMap(ByVal filename As String, ByVal cTheme As modTheme.clsTheme, ByVal zone As Integer)
    End Sub

    Friend Sub addGroupClassifier(ByVal g As Integer, ByVal cmbtheme As ToolStripComboBox)
    End Sub
#Region "update"

    Friend Sub UpdateTheme(ByVal cTheme As modTheme.clsTheme, Optional ByVal resID As Integer = -1)

        With cTheme

            If .eColType = 0 Then
                modFile.AddMsg("Column Not found Field Name", eMsgTyp.warn, True)
                Exit Sub
            End If
            ' When the index array no longer matches cResultant in size, it is reallocated and
            ' resID is forced to -1, so every record is rechecked instead of just one.
            If .ResultantIDX.GetUpperBound(0) <> cResultant.GetUpperBound(0) Then
                resID = -1 ' RecheckTheme
                ReDim .ResultantIDX(cResultant.GetUpperBound(0))
            End If

            ' An empty property list is seeded first, so cProp(0) exists for the next line.
            If .cProp.GetUpperBound(0) = -1 Then
                Select Case cTheme.eColType
                Case eColumn.LandCover
                    modTheme.ThemeLandCover(cTheme)
                Case eColumn.DeadPrct
                    modTheme.ThemeDeadPercent(cTheme)
                Case Else
                    ReDim .cProp(0)
                    .cProp(0) = New modTheme.clsThemeProperties("", Brushes.Gainsboro, Color.Gray, "{blank}") 'add very light gray for error
                End Select
            End If

            .eMode = .cProp(0).eMode 'whichever mode was last used

            Dim s As String = ""
            Dim siDx As Integer
            Dim stopd As Integer
            siDx = 0
            stopd = cResultant.GetUpperBound(0)
            ' Given a resID, the loop covers only that record; resID 5 runs cnt from 5 to 5.
            If resID <> -1 Then 'Do not check all, just the one changed!
                siDx = resID
                stopd = resID
            End If
            For cnt As Integer = siDx To stopd
                s = GetColumn(cnt, .eColType, False, False)
                .AddResultant(cnt, s)
                ' Only a record whose index is still -1 gets one from AddProperty.
                If .ResultantIDX(cnt) = -1 Then 'adds or sets property
                    .ResultantIDX(cnt) = .AddProperty(s, .eColType, GetColumn(cnt, .eColType, True, False))
                End If
            Next

            ' Counts and areas are zeroed and rebuilt over all records, even after a single-record
            ' update, so no stale totals remain.
            For i As Integer = 0 To .cProp.GetUpperBound(0)
                .cProp(i).count = 0
                .cProp(i).area = 0.0
            Next

            For i As Integer = 0 To .ResultantIDX.GetUpperBound(0)
                .cProp(.ResultantIDX(i)).count += 1
                .cProp(.ResultantIDX(i)).area += cResultant(i).calcArea(eAreaRes.Hectare) / 10000.0
            Next

        End With
    End Sub
    '-------------------------------------------

#End Region

End Module
