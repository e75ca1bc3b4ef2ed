' Checks the UniqueID values of non-deleted resultants: the first pass notes whether any is set
' and any is blank, stopping once both are seen, and the routine returns when none is set. The
' second pass compares each non-deleted record's UniqueID, ignoring case, with those of all
' earlier records, deleted or not.
Option Compare Text
Option Strict On
Option Explicit On

Module modFuture
    Friend Sub CheckUniqueness()
        Dim bUnique As Boolean = False
        Dim bBlank As Boolean = False
        For n = 0 To cResultant.GetUpperBound(0)
            If cResultant(n).Deleted = eDelete.none Then
                If cResultant(n).UniqueID <> "" Then bUnique = True
                If cResultant(n).UniqueID = "" Then bBlank = True
                If bBlank And bUnique Then Exit For
            End If
        Next
        If bUnique = False Then Exit Sub

        'check that each is truly unique
        For n = 0 To cResultant.GetUpperBound(0)
            If cResultant(n).Deleted = eDelete.none Then
                For j = 0 To n - 1
                    If String.Compare(cResultant(n).UniqueID, cResultant(j).UniqueID, True) = 0 Then Exit For
                Next
            End If
        Next
    End Sub
End Module
