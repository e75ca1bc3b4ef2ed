' Builds map themes, where a clsTheme holds an ordered list of clsThemeProperties classes, each
' with fill brush, pen, colour and title. Classes are matched either by code text or by a numeric
' range. AddResultant maps a raw value for row r to a class index and caches it in ResultantIDX,
' so a repeated value skips the scan. ShowThemes creates one theme per eTheme entry for a combo
' box. ThemeLandCover, addRange and ThemeDeadPercent fill a theme's classes with fixed codes or
' with shaded ranges. Option Compare Text makes the plain string tests here, such as Title = "",
' ignore case.
Option Compare Text

Friend Module modTheme
    Public Enum enumThemeMode
        ItemID
        Code
        Range
    End Enum
    Public Class clsTheme
        ''' <summary>
        ''' ResultantIDX holds, for each row r, the class index last found for that row, and it must
        ''' already cover r before AddResultant is called.
        ''' </summary>
        Friend Name As String, cProp() As clsThemeProperties = {}, ResultantIDX() As Integer = {}
        Private rn As Random = Nothing
        Friend eMode As enumThemeMode, eColType As eColumn = eColumn.none
        ''' <summary>
        ''' Appends a code-matched class whose colours come from a Random seeded with the first
        ''' call's eColType argument, so one column type always gives the same colour sequence. Each
        ''' channel is 0 to 112 in steps of 16. The fill adds 127, so 48 becomes 175, while the text
        ''' colour keeps the darker value. Returns the new index, which is 0 on an empty list
        ''' because GetUpperBound gives -1 there.
        ''' </summary>
        Public Function AddProperty(ByVal Word As String, ByVal eColType As eColumn, ByVal Title As String) As Integer
            If rn Is Nothing Then
                rn = New Random(-eColType)
            End If
            Dim r As Integer = rn.Next(0, 8) * 16, g As Integer = rn.Next(0, 8) * 16, b As Integer = rn.Next(0, 8) * 16
            Dim br As New SolidBrush(Color.FromArgb(r + 127, g + 127, b + 127)), idx As Integer = cProp.GetUpperBound(0) + 1
            ReDim Preserve cProp(idx)
            cProp(idx) = New clsThemeProperties(Word.Trim, br, Color.FromArgb(r, g, b), Title)
            Return idx
        End Function
        ''' <summary>
        ''' Range mode needs ResultantIDX(r) to already be a valid class index, because the cached
        ''' class is tested before any scan.
        ''' </summary>
        Public Function AddResultant(ByVal r As Integer, ByVal Word As String) As Integer
            Select Case eMode
                Case enumThemeMode.Code
                    ' On a cache hit, where the row's cached class still has this code, the scan
                    ' is skipped.
                    If ResultantIDX(r) < 0 OrElse String.Compare(Word, cProp(ResultantIDX(r)).sCode, True) <> 0 Then
                        ResultantIDX(r) = -1
                        ' The scan starts at 0 and ignores case, and sCode is stored upper-cased.
                        ' A result of -1 means no class has this code.
                        For i As Integer = 0 To cProp.GetUpperBound(0)
                            If String.Compare(Word, cProp(i).sCode, True) = 0 Then
                                ResultantIDX(r) = i
                                Exit For
                            End If
                        Next
                    End If
                    Return ResultantIDX(r)
                Case enumThemeMode.Range
                    Dim v As Double = 0
                    ' Non-numeric text counts as 0, which falls in no real range and so ends on
                    ' class 0.
                    If IsNumeric(Word) Then
                        v = CDbl(Word)
                    End If
                    ' Classes are half-open, (vFrom, vTo]. With the dead percent classes, 15
                    ' misses a cached (0,10] and the scan stops at class 2, (10,20], while 10
                    ' stays in class 1.
                    If Not (v > cProp(ResultantIDX(r)).vFrom And v <= cProp(ResultantIDX(r)).vTo) Then
                        ResultantIDX(r) = 0
                        ' The scan starts at 1 because class 0 is the fallback for values that no
                        ' class holds.
                        For i As Integer = 1 To cProp.GetUpperBound(0)
                            If (v > cProp(i).vFrom And v <= cProp(i).vTo) Then
                                ResultantIDX(r) = i
                                Exit For
                            End If
                        Next
                    End If
                    Return ResultantIDX(r)
            End Select
            ' ItemID mode has no matching here and gives 0.
            Return 0
        End Function
        Public Sub AddResultant(ByVal r As Integer, ByVal Value As Double)

        End Sub
        Public Sub AddResultant(ByVal r As Integer, ByVal Idx As Integer)

        End Sub
        ''' <summary>
        ''' The combo box shows this as the item text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class
    Public Class clsThemeProperties
        Friend Color As Color, b As Brush = Brushes.LightSalmon, fb As Brush = Brushes.DarkGreen, p As Pen = Pens.Red
        Friend eMode As enumThemeMode, count As Integer = 0, area As Double = 0.0, sCode As String = "", iID As Integer = -1, sTitle As String = "", sFormat As String = "0"
        Friend vFrom As Double = 0, vTo As Double = 0
        ''' <summary>
        ''' Each constructor sets its own eMode, keeps br as the fill, and builds the pen and the
        ''' solid text brush from cl.
        ''' </summary>
        Public Sub New(ByVal ItemID As Integer, ByVal br As Brush, ByVal cl As Color, ByVal Title As String)
            iID = ItemID
            sTitle = Title
            Color = cl
            b = br
            p = New Pen(cl)
            fb = New SolidBrush(cl)
            eMode = enumThemeMode.ItemID
        End Sub
        Public Sub New(ByVal code As String, ByVal br As Brush, ByVal cl As Color, Optional ByVal Title As String = "")
            ' The code is upper-cased so AddResultant's case-blind scan always compares against
            ' one form, while the default title keeps the caller's case.
            sCode = code.Trim.ToUpper
            If Title = "" Then
                sTitle = code.Trim
            Else
                sTitle = Title
            End If
            Color = cl
            b = br
            p = New Pen(cl)
            fb = New SolidBrush(cl)
            eMode = enumThemeMode.Code
        End Sub
        Public Sub New(ByVal fmt As String, ByVal ValFrom As Double, ByVal ValTo As Double, ByVal br As Brush, ByVal cl As Color, Optional ByVal Title As String = "")
            vFrom = ValFrom
            vTo = ValTo
            sFormat = fmt
            If Title = "" Then
                ' The default title comes from the format; for example, 10 and 20 with format 0
                ' give 10 to 20.
                sTitle = vFrom.ToString(sFormat) & " to " & vTo.ToString(sFormat)
            Else
                sTitle = Title
            End If

            Color = cl
            b = br
            p = New Pen(cl)
            fb = New SolidBrush(cl)
            eMode = enumThemeMode.Range
        End Sub
    End Class
    ''' <summary>
    ''' Sets six fixed classes with codes 0 to 5. colLandType, penLandType and descLandType are read
    ''' at the same index and need at least six entries.
    ''' </summary>
    Friend Sub ThemeLandCover(ByVal curtheme As clsTheme)
        curtheme.Name = "LandCover"
        curtheme.eColType = eColumn.LandCover
        ReDim curtheme.cProp(5)
        For i As Integer = 0 To 5
            curtheme.cProp(i) = New clsThemeProperties(i.ToString, New SolidBrush(colLandType(i)), penLandType(i), descLandType(i))
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the list with one theme per eTheme entry, named by GetColumnName and passed to
    ''' UpdateTheme with -1. Setting SelectedIndex to 0 needs at least one entry and raises the
    ''' combo's selection change.
    ''' </summary>
    Friend Sub ShowThemes(ByVal cmbTheme As ToolStripComboBox)
        Dim curtheme As clsTheme
        cmbTheme.Items.Clear()
        For t As Integer = 0 To eTheme.GetUpperBound(0)
            curtheme = New clsTheme
            curtheme.Name = GetColumnName(eTheme(t), True)
            curtheme.eColType = eTheme(t)
            UpdateTheme(curtheme, -1)
            cmbTheme.Items.Add(curtheme)
        Next
        cmbTheme.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' amt holds ascending thresholds. Class 0 is a grey band from 0 to 0 that no value satisfies,
    ''' so it only appears as the fallback. Class a covers lastamt - amt(0) up to amt(a) - amt(0),
    ''' titled lastamt to amt(a) - amt(0).
    ''' </summary>
    Friend Sub addRange(ByVal curtheme As clsTheme, ByVal fmt As String, ByVal amt() As Double, ByVal rfact As Double, ByVal gfact As Double, ByVal bfact As Double, ByVal TextColor As Color, ByVal AndAbove As Boolean)
        Dim i As Double = 0, lastamt As Double = 0, br As SolidBrush, t As String = ""
        ReDim curtheme.cProp(amt.GetUpperBound(0))
        For a As Integer = 0 To amt.GetUpperBound(0)
            ' This is the fraction of the way through the classes, 0 for the first and 1 for the
            ' last. Each channel is 255 minus that fraction times its factor, so classes darken in
            ' order. With eleven thresholds and factors 100, 200, 200, class 5 gets 205, 155, 155.
            i = a / (amt.GetUpperBound(0))
            br = New SolidBrush(Color.FromArgb(255, 255 - i * rfact, CInt(255 - i * gfact), CInt(255 - i * bfact)))
            If a = 0 Then
                curtheme.cProp(a) = New clsThemeProperties(fmt, 0, 0, Brushes.Gainsboro, Color.Gray, fmt)
            Else
                If a = amt.GetUpperBound(0) Then
                    If AndAbove Then
                        ' Only the last class can get the open-ended title, such as 91+ when the
                        ' previous threshold is 91.
                        t = lastamt.ToString(fmt) & "+"
                    End If
                End If
                curtheme.cProp(a) = New clsThemeProperties(fmt, CDbl(lastamt - amt(0)), CDbl(amt(a) - amt(0)), br, TextColor, If(t = "", lastamt.ToString(fmt) & " to " & (amt(a) - amt(0)).ToString(fmt), t))
            End If
            ' lastamt carries the previous threshold, so each class starts where the one before
            ' ended.
            lastamt = amt(a)
        Next

    End Sub
    Friend Sub ThemeDeadPercent(ByVal curtheme As clsTheme)
        curtheme.Name = "VRI Dead Percent"
        curtheme.eColType = eColumn.DeadPercent
        ' With amt(0) = 1 the classes are (0,10], (10,20] ... (90,100], titled 1 to 10 ... 91 to 100.
        Dim amt() As Double = {1, 11, 21, 31, 41, 51, 61, 71, 81, 91, 101}
        ' Red falls by up to 100 and green and blue by up to 200, so the top class is 155, 55, 55.
        ' Because AndAbove is False, the last class keeps the title 91 to 100.
        addRange(curtheme, "0", amt, 100, 200, 200, Color.FromArgb(255, 32, 0, 0), False)
    End Sub

End Module
