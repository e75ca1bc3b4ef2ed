' Keeps the shared list of folder monitors and saves it to, or reads it from, a text config file.
' AddTempMonitor resets the list to one built-in monitor on the temp folder. LoadMonitor then
' appends the monitors found in the file, so it must run after AddTempMonitor, which would
' otherwise discard them. It links input templates by name, so templates must already be loaded
' into cTextTemplates. SaveMonitor writes every monitor except built-in ones, in the key=value
' format LoadMonitor reads.
Option Compare Text

Module modMonitor
#Region "Config"
#Region "Read write"
    ''' <summary>
    ''' Starts empty; AddTempMonitor replaces its contents and LoadMonitor grows it.
    ''' </summary>
    Friend cMonitor() As clsMonitor = New clsMonitor() {}

    ''' <summary>
    ''' ReDim drops every existing monitor and leaves only the built-in one in slot 0.
    ''' </summary>
    Friend Sub AddTempMonitor()
        ReDim cMonitor(0)
        cMonitor(0) = New clsMonitor

        With cMonitor(0)
            .IsMonitoring = True
            .Name = "TEMP"
            .BuiltInTempFolder = True
            .EmptyFolderOnExit = True
            .BringToFront = True
            .LoadExisting = True
            .eAutoSelected = eSelectionMode.replaceSelection
            ' pathTemp is joined with backslashes, which a watcher on Linux takes as part of the
            ' folder name, so they become the system's separator.
            .Folder = pathTemp.Replace("\"c, IO.Path.DirectorySeparatorChar)
            ' Reacts only to changes in files matching *.tdt, not to creates, deletes or renames.
            .Filter = "*.tdt"

            .OnCreate = False
            .OnModify = True
            .OnDelete = False
            .OnRename = False

            .cInputTemplate = Nothing

        End With

    End Sub

    ''' <summary>
    ''' The path is joined to the file name without adding a separator, so it must end with one. A
    ''' missing file leaves the list unchanged.
    ''' </summary>
    Friend Sub LoadMonitor(path As String, filename As String)

        Dim cTempMonitor As clsMonitor = Nothing
        If System.IO.File.Exists(path & filename) = True Then
            Dim lns() As String = System.IO.File.ReadAllLines(path & filename)
            For i As Integer = 0 To lns.GetUpperBound(0)
                Dim ln As String = lns(i).Trim
                If ln <> "" Then
                    ' Lines starting with "'" are skipped through this empty branch.
                    If ln.StartsWith("'") Then

                    ElseIf ln.StartsWith("*") Then
                        cTempMonitor = New clsMonitor
                        ReDim Preserve cMonitor(cMonitor.GetUpperBound(0) + 1)
                        cMonitor(cMonitor.GetUpperBound(0)) = cTempMonitor
                    ElseIf cTempMonitor IsNot Nothing AndAlso
                            ln.Contains("=") Then
                        Dim lns2() As String = ln.Split(New Char() {CChar("=")}, 2)
                        Select Case lns2(0).Trim.ToLower
                            Case "name" : cTempMonitor.Name = lns2(1).Trim
                            Case "folder" : cTempMonitor.Folder = lns2(1).Trim
                            ' Convert.ToBoolean accepts "True" or "False" in any case and raises
                            ' an exception for other text.
                            Case "builtintempfolder" : cTempMonitor.BuiltInTempFolder = Convert.ToBoolean(lns2(1).Trim)
                            Case "emptyfolderonexit" : cTempMonitor.EmptyFolderOnExit = Convert.ToBoolean(lns2(1).Trim)
                            Case "bringtofront" : cTempMonitor.BringToFront = Convert.ToBoolean(lns2(1).Trim)
                            Case "autoselected"
                                ' Accepts True or False as well as the integer SaveMonitor writes.
                                ' True maps to addToSelection and False to none.
                                Select Case lns2(1).Trim.ToLower
                                    Case "true" : cTempMonitor.eAutoSelected = eSelectionMode.addToSelection
                                    Case "false" : cTempMonitor.eAutoSelected = eSelectionMode.none
                                    Case Else : cTempMonitor.eAutoSelected = CType(Convert.ToInt32(lns2(1).Trim), eSelectionMode)
                                End Select
                            Case "loadexisting" : cTempMonitor.LoadExisting = Convert.ToBoolean(lns2(1).Trim)
                            Case "oncreate" : cTempMonitor.OnCreate = Convert.ToBoolean(lns2(1).Trim)
                            Case "onmodify" : cTempMonitor.OnModify = Convert.ToBoolean(lns2(1).Trim)
                            Case "onrename" : cTempMonitor.OnRename = Convert.ToBoolean(lns2(1).Trim)
                            Case "ondelete" : cTempMonitor.OnDelete = Convert.ToBoolean(lns2(1).Trim)
                            Case "pattern" : cTempMonitor.Filter = lns2(1).Trim
                            ' An empty value, or a name matching no loaded template, leaves the
                            ' monitor without a template. The name comparison ignores case, and
                            ' the first match wins.
                            Case "inputtemplate"
                                cTempMonitor.cInputTemplate = Nothing
                                If lns2(1).Trim <> "" Then
                                    For Each cTmp As clsTextTemplate In cTextTemplates
                                        If String.Compare(cTmp.TemplateName, lns2(1).Trim, True) = 0 Then
                                            cTempMonitor.cInputTemplate = cTmp
                                            Exit For
                                        End If
                                    Next

                                End If
                        End Select
                    End If
                End If

            Next
        End If


    End Sub

    ''' <summary>
    ''' Replaces the file with all non-built-in monitors. IsMonitoring is not written, so reloaded
    ''' monitors start with its default of False.
    ''' </summary>
    Friend Sub SaveMonitor(path As String, filename As String)

        Dim sb As New System.Text.StringBuilder
        For i As Integer = 0 To cMonitor.GetUpperBound(0)
            ' The built-in temp monitor is left out, because AddTempMonitor recreates it.
            If Not cMonitor(i).BuiltInTempFolder Then
                With cMonitor(i)
                    sb.AppendLine("*MonitorFolder")

                    sb.Append("Name=")
                    sb.AppendLine(.Name)
                    sb.Append("Folder=")
                    sb.AppendLine(.Folder)
                    sb.Append("BuiltInTempFolder=")
                    sb.AppendLine(.BuiltInTempFolder.ToString)
                    sb.Append("EmptyFolderOnExit=")
                    sb.AppendLine(.EmptyFolderOnExit.ToString)
                    sb.Append("BringToFront=")
                    sb.AppendLine(.BringToFront.ToString)
                    sb.Append("AutoSelected=")
                    sb.AppendLine(CInt(.eAutoSelected).ToString)
                    sb.Append("LoadExisting=")
                    sb.AppendLine(.LoadExisting.ToString)
                    sb.Append("OnCreate=")
                    sb.AppendLine(.OnCreate.ToString)
                    sb.Append("OnModify=")
                    sb.AppendLine(.OnModify.ToString)
                    sb.Append("OnRename=")
                    sb.AppendLine(.OnRename.ToString)
                    sb.Append("OnDelete=")
                    sb.AppendLine(.OnDelete.ToString)
                    sb.Append("Pattern=")
                    sb.AppendLine(.Filter)
                    ' The template is saved by its ToString, which is its TemplateName, and
                    ' LoadMonitor uses that name to find it again.
                    sb.Append("InputTemplate=")
                    If .cInputTemplate IsNot Nothing Then
                        sb.AppendLine(.cInputTemplate.ToString)
                    Else
                        sb.AppendLine()
                    End If


                    sb.AppendLine()


                End With


            End If
        Next

        ' With no monitors to save, an empty file is written.
        IO.File.WriteAllText(path & filename, sb.ToString)

    End Sub

#End Region
    Public Enum eSelectionMode
        none = 0
        addToSelection = 1
        replaceSelection = 2
    End Enum

    ''' <summary>
    ''' Settings of one monitored folder, together with the watcher and counter used while it runs.
    ''' </summary>
    Public Class clsMonitor

        Friend Name As String = ""

        Friend IsMonitoring As Boolean = False

        Friend BuiltInTempFolder As Boolean = False
        Friend EmptyFolderOnExit As Boolean = False

        Friend BringToFront As Boolean = False
        Friend eAutoSelected As eSelectionMode = eSelectionMode.replaceSelection

        Friend Folder As String = ""
        Friend Filter As String = ""
        Friend LoadExisting As Boolean = True

        Friend OnRename As Boolean = False
        Friend OnDelete As Boolean = False
        Friend OnCreate As Boolean = False
        Friend OnModify As Boolean = True

        Friend cInputTemplate As clsTextTemplate = Nothing


        Friend fsw As System.IO.FileSystemWatcher = Nothing

        Friend tmpCount As Integer = 0

        ''' <summary>
        ''' MemberwiseClone copies fields shallowly, so the copy shares its FileSystemWatcher and
        ''' input template objects with the original.
        ''' </summary>
        Public Function Clone() As clsMonitor
            Clone = DirectCast(Me.MemberwiseClone(), clsMonitor)

        End Function
    End Class
#End Region


End Module
