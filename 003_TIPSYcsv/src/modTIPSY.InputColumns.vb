Option Compare Text
Partial Module modTIPSY
    'Version texts shown in the About box: its main line shows TIPSYcsv's own version and the date
    'its exe was written, as Woodlot does when no build date is set; the site-index line is
    'modSIndex.VersionSINDEX. TIPSYcsv reads no other program's version, so their lines stay empty.
    Friend VersionWoodlot As String = My.Application.Info.Version.ToString & " (" &
        IO.File.GetLastWriteTime(Reflection.Assembly.GetExecutingAssembly.Location).ToString("MMMM d, yyyy", Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
    Friend VersionExpires As String = ""
    Friend VersionPLOTSY As String = ""
    Friend VersionTIPSY As String = ""
    Friend VersionVDYP As String = ""

    'The input columns, one per field of the header row
    Friend cCols() As clsColumn = {}
    Public Class clsColumn
        Friend sName As String = ""
        Friend eTy As modProcess.eType = modProcess.eType.none
        Friend cField As clsBTPinputField = Nothing     'The batch field this column fills
        Friend sWords() As String = {}                  'String columns: the word of each row
        Friend cList As New clsList                     'List columns: the distinct words
        Friend iLongestWord As Integer = 0
        Friend iFrom As Integer = 0                     'Output columns, 0-based; iTo is one past the last
        Friend iTo As Integer = 0
        Public Sub New(ByVal Name As String)
            sName = Name
        End Sub
        Public Overrides Function ToString() As String
            Return sName
        End Function
    End Class
    ''' <summary>
    ''' How a batch field's words are kept, as ProcessHeader keeps them: codes (species, FIZ,
    ''' planted or natural, BEC zone) as a list of distinct words, all else per row.
    ''' </summary>
    Friend Function FieldType(ByVal field As eBTPinput) As modProcess.eType
        Select Case field
            Case eBTPinput.Species_1 To eBTPinput.Species_8, eBTPinput.FIZ, eBTPinput.PN, eBTPinput.BEC : Return modProcess.eType.list
            Case Else : Return modProcess.eType.str
        End Select
    End Function
    ''' <summary>
    ''' Fixed-width input has no header row: its columns are the batch set-up's active columns.
    ''' </summary>
    Friend Sub ColumnsFromBTP(ByVal cBTP As modBTP.clsBTP)
        Dim cols As New List(Of clsColumn)
        For Each bc In cBTP.cBTPCols
            If bc.active <> 0 Then cols.Add(New clsColumn(bc.eBTP.ToString) With {.cField = cBTPinField(bc.eBTP), .eTy = FieldType(bc.eBTP)})
        Next
        cCols = cols.ToArray
    End Sub
    Public Class clsList
        Friend cWords() As clsWord = {}
        ''' <summary>
        ''' Returns the index of the word, adding it once and counting each repeat in Amount.
        ''' </summary>
        Friend Function Add(ByVal word As String) As Integer
            For i As Integer = 0 To cWords.GetUpperBound(0)
                If cWords(i).Word = word Then
                    cWords(i).Amount += 1
                    Return i
                End If
            Next
            ReDim Preserve cWords(cWords.GetUpperBound(0) + 1)
            cWords(cWords.GetUpperBound(0)) = New clsWord With {.Word = word, .Amount = 1}
            Return cWords.GetUpperBound(0)
        End Function
    End Class
    Public Class clsWord
        Friend Property Word As String = ""
        Friend Amount As Integer = 0
        Friend tmpIDX As Integer = -1                   'Index into cSpeciesVRI, -1 when not found
    End Class
End Module
