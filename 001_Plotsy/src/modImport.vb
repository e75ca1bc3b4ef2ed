' Holds the text-import templates, each describing how delimited or fixed-width text is split into
' named columns, and reads and writes them as sectioned text files. LoadTemplates scans the
' template folder and fills the shared cTextTemplates array, passing each file to LoadTemplate.
' LoadTemplate routes each line by its current section, either to ProcessTemplate for key=value
' settings or to ProcessColumns for tab-separated column rows. SaveTemplate writes the same layout
' back, so a saved template loads again. Problems are reported through AddMsg, which shows a
' message box.
Option Compare Text

Module modImport

#Region "Bitmaps"

    Friend colButtonLight As System.Drawing.Color = System.Drawing.Color.FromArgb(255I, 249I, 252I, 253I)
    Friend colButtonDark As System.Drawing.Color = System.Drawing.Color.FromArgb(255I, 211I, 219I, 234I)
    Friend colBorderHeader As System.Drawing.Color = System.Drawing.Color.FromArgb(255I, 158I, 182I, 206I)

    Friend colBorderTable As System.Drawing.Color = System.Drawing.Color.FromArgb(255I, 208I, 215I, 229I)

    Friend HeaderPen As System.Drawing.Pen
    Friend HeaderBrush As System.Drawing.Brush

    Friend fnt As New System.Drawing.Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point)
    Friend fntB As New System.Drawing.Font("Courier New", 9, FontStyle.Bold, GraphicsUnit.Point)
    Friend HAlign As System.Drawing.StringFormat = Nothing

#End Region

#Region "Template"
    Friend cTextFile As clsTextFile = Nothing
    ''' <summary>
    ''' Starts empty; LoadTemplates rebuilds it with a default template in slot 0 and one loaded
    ''' template per file after it.
    ''' </summary>
    Friend cTextTemplates() As clsTextTemplate = New clsTextTemplate() {}

    ''' <summary>
    ''' Writes the [TEMPLATE] settings, then one [COLUMNS] row per column, in the layout
    ''' LoadTemplate parses.
    ''' </summary>
    Friend Sub SaveTemplate(sb As Text.StringBuilder, cTemplate As clsTextTemplate)

        With cTemplate
            sb.AppendLine("[TEMPLATE]")
            sb.AppendLine("Name=" & .TemplateName)
            sb.AppendLine("Extention=" & .Extention)
            sb.AppendLine("RowFirst=" & .RowFirst.ToString)
            sb.AppendLine("RowHeader=" & .RowHeader.ToString)
            ' The delimiter is stored as its enum integer, and ProcessTemplate converts it back
            ' with CType.
            sb.AppendLine("Delimiter=" & CInt(.eDel).ToString)
            ' The character goes right after "="; the reader takes the first character after "="
            ' from a line whose end is not trimmed, so a space delimiter comes back intact.
            sb.AppendLine("OtherDelim=" & .OtherDelim)

            sb.AppendLine("")
            sb.AppendLine("[COLUMNS]")
            ' Each row holds Name, Units, ColumnNumber, firstChar, numbChar, decimals and dScaler,
            ' then any header texts. ProcessColumns reads them back by position after splitting on
            ' tab.
            For i As Integer = 0 To .cColumns.GetUpperBound(0)
                With .cColumns(i)
                    sb.Append(.Name)
                    sb.Append(tab)
                    sb.Append(.Units)
                    sb.Append(tab)
                    sb.Append(.ColumnNumber.ToString)
                    sb.Append(tab)
                    sb.Append(.firstChar.ToString)
                    sb.Append(tab)
                    sb.Append(.numbChar.ToString)
                    sb.Append(tab)
                    sb.Append(.decimals.ToString)
                    sb.Append(tab)
                    sb.Append(.dScaler.ToString)

                    ' Header texts follow dScaler, so ProcessColumns reads them from field index 7
                    ' onward.
                    For ii As Integer = 0 To .HdrRw.GetUpperBound(0)
                        sb.Append(tab)
                        sb.Append(.HdrRw(ii))
                    Next
                    sb.AppendLine()
                End With
            Next
            sb.AppendLine("")
        End With

    End Sub

    ''' <summary>
    ''' Builds the text with the StringBuilder overload, then writes it, replacing any existing
    ''' file.
    ''' </summary>
    Friend Sub SaveTemplate(filename As String, cTemplate As clsTextTemplate)
        Dim sb As New Text.StringBuilder
        SaveTemplate(sb, cTemplate)

        System.IO.File.WriteAllText(filename, sb.ToString)
    End Sub


    ''' <summary>
    ''' Creates the template folder if needed, so a first run yields just the default template.
    ''' </summary>
    Friend Sub LoadTemplates()

        If System.IO.Directory.Exists(pathTemplates) = False Then
            System.IO.Directory.CreateDirectory(pathTemplates)
        End If

        Dim files() As String = System.IO.Directory.GetFiles(pathTemplates, "*.int")

        ' With no .int files the upper bound is -1, so the array gets one slot, and with three
        ' files it gets four. Each file i loads into slot i + 1.
        ReDim cTextTemplates(0 + files.GetUpperBound(0) + 1)
        cTextTemplates(0) = New clsTextTemplate
        For i As Integer = 0 To files.GetUpperBound(0)
            LoadTemplate(files(i), cTextTemplates(i + 1))
        Next

    End Sub


    ''' <summary>
    ''' Reads one template file into cTemplate, which is passed ByRef so an empty array slot can be
    ''' filled with a new object. Lines starting with "'" are skipped, and a line starting with "["
    ''' switches the section. Other lines go to the handler for the current section. If the file is
    ''' absent, a warning is shown and cTemplate stays as it was.
    ''' </summary>
    Friend Sub LoadTemplate(filename As String, ByRef cTemplate As clsTextTemplate)
        If System.IO.File.Exists(filename) = False Then
            AddMsg("Template not found: " & filename, eMsgTyp.warn)
            Exit Sub
        End If
        ' Slots created by the ReDim in LoadTemplates are Nothing, so one is created here before
        ' fields are set.
        If cTemplate Is Nothing Then cTemplate = New clsTextTemplate

        Dim eSect As eSectTemplate = eSectTemplate.none

        With cTemplate
            Dim lns() As String = System.IO.File.ReadAllLines(filename)
            For i As Integer = 0 To lns.GetUpperBound(0)
                Dim ln As String = lns(i).Trim

                If ln = "" Then
                    Continue For
                ElseIf ln.StartsWith("'") Then
                    Continue For
                ElseIf ln.StartsWith("[") = True Then
                    ' Section names are matched after ToUpper, so "[columns]" also switches to the
                    ' column section.
                    Select Case ln.ToUpper
                        Case "[TEMPLATE]" : eSect = eSectTemplate.Template
                        Case "[COLUMNS]" : eSect = eSectTemplate.Colums
                        Case Else
                            AddMsg("Section not found:" & ln, eMsgTyp.warn)
                            eSect = eSectTemplate.none
                    End Select
                ElseIf eSect = eSectTemplate.none Then
                    Continue For
                ElseIf eSect = eSectTemplate.Template Then
                    ' Only leading space is removed here, so the OtherDelim case in
                    ' ProcessTemplate can still see a trailing space delimiter.
                    ProcessTemplate(lns(i).TrimStart, cTemplate)
                ElseIf eSect = eSectTemplate.Colums Then
                    ' The line is trimmed first, so tab-separated fields that are empty at either
                    ' end of the row are lost before splitting.
                    ProcessColumns(ln, cTemplate)
                End If

            Next

        End With


    End Sub

    ''' <summary>
    ''' Appends one column to the template from a tab-separated row, leaving a row with fewer than
    ''' six fields unused.
    ''' </summary>
    Private Sub ProcessColumns(ln As String, ctemplate As clsTextTemplate)

        With ctemplate
            Dim lns() As String = ln.Split(CChar(vbTab))

            If lns.GetUpperBound(0) >= 5 Then
                ' The array grows by one element for each accepted row, so columns keep the order
                ' of their rows in the file.
                ReDim Preserve .cColumns(.cColumns.GetUpperBound(0) + 1)
                .cColumns(.cColumns.GetUpperBound(0)) = New clsColumn


                With .cColumns(.cColumns.GetUpperBound(0))
                    .Process = True
                    .Name = lns(0).Trim
                    .Units = lns(1).Trim
                    ' A non-integer column number, such as an empty field, is stored as -1.
                    If Integer.TryParse(lns(2), .ColumnNumber) = False Then .ColumnNumber = -1
                    ' These three fields use Convert.ToInt32, so a non-numeric value raises an
                    ' exception instead of falling back to a default.
                    .firstChar = Convert.ToInt32(lns(3))
                    .numbChar = Convert.ToInt32(lns(4))
                    .decimals = Convert.ToInt32(lns(5))
                    ' With only six fields, dScaler keeps its default of 1.
                    If lns.GetUpperBound(0) >= 6 Then
                        .dScaler = Convert.ToDouble(lns(6))
                    End If

                    ' Example: ten fields give an upper bound of 9, so ii = 2 and HdrRw holds
                    ' fields 7 to 9. With six or seven fields, ii is clamped to -1, giving an
                    ' empty array, and the loop below does not run.
                    Dim ii As Integer = lns.GetUpperBound(0) - 7
                    If ii < -1 Then ii = -1

                    ReDim .HdrRw(ii)
                    For ii = 0 To lns.GetUpperBound(0) - 7
                        .HdrRw(ii) = lns(7 + ii).Trim
                    Next


                End With

            End If
        End With

    End Sub

    ''' <summary>
    ''' Splits at the first "=" only, so a value may itself contain "=". Keys are matched after
    ''' ToLower.
    ''' </summary>
    Private Sub ProcessTemplate(ln As String, ctemplate As clsTextTemplate)

        Dim lns() As String = ln.TrimEnd.Split(New Char() {CChar("=")}, 2)
        With ctemplate

            Select Case lns(0).ToLower
                Case "name" : .TemplateName = lns(1)
                Case "extention" : .Extention = lns(1)
                Case "rowfirst" : .RowFirst = Convert.ToInt32(lns(1))
                Case "rowheader" : .RowHeader = Convert.ToInt32(lns(1))
                Case "delimiter" : .eDel = CType(Convert.ToInt32(lns(1)), eDelim)
                ' Takes the first character after "=" from the untrimmed line, so "OtherDelim= "
                ' gives a space.
                Case "otherdelim" : .OtherDelim = ln.Substring(ln.IndexOf("="c) + 1)(0)
                Case Else
                    AddMsg("[TEMPLATE] item not found:" & ln, eMsgTyp.warn)
            End Select


        End With
    End Sub

    Public Enum eMsgTyp
        info = 0
        warn = 1
        err = 2
    End Enum

    Public Enum eSectTemplate
        none = 0
        Template = 1
        Colums = 2
    End Enum

    ''' <summary>
    ''' Plotsy has no message list, so each import message is shown to the user, with the icon of
    ''' its type.
    ''' </summary>
    Friend Sub AddMsg(MsgText As String, MsgTyp As eMsgTyp)
        ' The enum value indexes the icon array: info 0 gives Information, warn 1 gives Warning
        ' and err 2 gives Error.
        MessageBox.Show(MsgText, Appname, MessageBoxButtons.OK, {MessageBoxIcon.Information, MessageBoxIcon.Warning, MessageBoxIcon.Error}(MsgTyp))
    End Sub

    ''' <summary>
    ''' The display names and delimiter characters are parallel arrays indexed by eDelim values.
    ''' </summary>
    Friend sDelim() As String = {"Tab Delimited", "Comma Delimited", "Space Delimited", "Other Delimiter", "Fixed Width", "TASS Mode"}
    ''' <summary>
    ''' Fixed and TASS get a null character, since these modes do not split rows on a delimiter
    ''' character.
    ''' </summary>
    Friend cDelim() As Char = {CChar(vbTab), ","c, " "c, ";"c, CChar(vbNullChar), CChar(vbNullChar)}

    Public Enum eDelim
        Tab = 0
        Comma = 1
        Space = 2
        Other = 3
        Fixed = 4
        TASS = 5
    End Enum

    ''' <summary>
    ''' Describes one import template. ToString returns TemplateName, which SaveMonitor writes and
    ''' LoadMonitor matches to link a monitor to its template.
    ''' </summary>
    Public Class clsTextTemplate

        Friend TemplateName As String = "{New Template}"
        Friend Extention As String = ""

        Friend RowHeader As Integer = -1
        Friend RowFirst As Integer = 0
        Friend eDel As eDelim = eDelim.Tab
        Friend OtherDelim As Char = ";"c

        ''' <summary>
        ''' Starts as an empty array rather than Nothing, so SaveTemplate can loop over it and
        ''' ProcessColumns can grow it.
        ''' </summary>
        Friend cColumns() As clsColumn = New clsColumn() {}

        Public Overrides Function ToString() As String
            Return TemplateName
        End Function
    End Class

    ''' <summary>
    ''' One column of a template. Fields not given in a column row keep these defaults, for example
    ''' dScaler 1 and an empty HdrRw.
    ''' </summary>
    Public Class clsColumn
        Friend Process As Boolean = False
        Friend Name As String = ""
        Friend Units As String = ""

        Friend ColumnNumber As Integer = 0
        Friend firstChar As Integer = 0
        Friend numbChar As Integer = 1

        Friend dScaler As Double = 1

        Friend decimals As Integer = 0

        Friend HdrRw() As String = New String() {}

        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Class

    ''' <summary>
    ''' Holds the rows of one source text together with the template used for it. DataRows starts
    ''' empty rather than Nothing.
    ''' </summary>
    Public Class clsTextFile
        Friend Path As String = ""
        Friend File As String = ""
        Friend DataRows() As String = New String() {}

        Friend FromClipboard As Boolean = False

        Friend cTemplate As clsTextTemplate = Nothing

    End Class

#End Region
End Module 'modImport
