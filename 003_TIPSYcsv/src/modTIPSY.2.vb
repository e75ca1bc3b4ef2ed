Option Compare Text
Partial Module modTIPSY
    'Version texts shown in the About box
    Friend VersionWoodlot As String = ""
    Friend VersionExpires As String = ""
    Friend VersionPLOTSY As String = ""
    Friend VersionTIPSY As String = ""
    Friend VersionVDYP As String = ""
    Friend VersionSINDEX As String = ""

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
