Option Compare Text
Partial Module modBTP
    ''' <summary>
    ''' Makes a new batch set-up with every part sized as SaveBTP writes it: all columns inactive,
    ''' and the species map filled from the VRI species linked to their curves at start, or that of
    ''' cMapFrom, the project's set-up as edited in Species Mapping, where one is given.
    ''' </summary>
    Friend Sub CreateBTP(ByRef cBTP As clsBTP, Optional ByVal cMapFrom As clsBTP = Nothing)
        cBTP = New clsBTP
        ReDim cBTP.cBTPCols(eBTP.Last)
        For col As Integer = 0 To eBTP.Last
            cBTP.cBTPCols(col) = New clsBtpColumn
            cBTP.cBTPCols(col).eBTP = col
        Next
        cBTP.cBatchCond = New clsBtpCond
        ReDim cBTP.cSpecDef(49)
        For x As Integer = 0 To 49
            cBTP.cSpecDef(x) = New clsBtpSpecDef
            ReDim cBTP.cSpecDef(x).code(7)
        Next
        ReDim cBTP.cSpecMap(249)
        For x As Integer = 0 To 249
            cBTP.cSpecMap(x) = New clsBtpSpecMap
            cBTP.cSpecMap(x).Code = ""
            cBTP.cSpecMap(x).FIZ = ""
            cBTP.cSpecMap(x).SiteCurve = ""
            cBTP.cSpecMap(x).VolCurve = ""
        Next
        ' Coast/interior species give two map entries, one per location.
        Dim m As Integer = 0
        For Each cVRI In cSpeciesVRI
            For Each cSp In cVRI.cSpeciesBTP
                If m > cBTP.cSpecMap.GetUpperBound(0) Then Exit For
                cBTP.cSpecMap(m).Code = cVRI.Code.ToUpper
                cBTP.cSpecMap(m).FIZ = sCoastInt(cSp.eCstInt)
                cBTP.cSpecMap(m).SiteCurve = cSp.cSpeciesCurve.sSpecies
                cBTP.cSpecMap(m).VolCurve = cSp.VolCurve
                m += 1
            Next
        Next
        cBTP.num_conversions = m
        FindCurves(cBTP)
        If cMapFrom IsNot Nothing Then
            cBTP.cSpecMap = cMapFrom.cSpecMap
            cBTP.num_conversions = cMapFrom.num_conversions
        End If
        ReDim cBTP.cSnagCoef(18)
        ReDim cBTP.cCwdCoef(18)
        For x As Integer = 0 To 18
            cBTP.cSnagCoef(x) = New clsCoef
            ReDim cBTP.cSnagCoef(x).B(3)
            cBTP.cCwdCoef(x) = New clsCoef
            ReDim cBTP.cCwdCoef(x).B(0)
        Next
    End Sub

    ''' <summary>
    ''' Sets the batch columns to the fixed-width layout CreateOut gave cCols: 1-based start and
    ''' end, and no header lines. Pass-through columns have no batch column and are left out.
    ''' </summary>
    Friend Sub btpUpdateInputColumns(ByVal cBTP As clsBTP)
        For Each bc In cBTP.cBTPCols
            bc.active = 0
            bc.start_col = 0
            bc.end_col = 0
        Next
        For Each c In cCols
            If c.cField IsNot Nothing AndAlso c.cField.eBTP <= eBTP.Last Then
                With cBTP.cBTPCols(c.cField.eBTP)
                    .active = 1
                    .start_col = c.iFrom + 1
                    .end_col = c.iTo
                End With
            End If
        Next
        cBTP.SkipLines = 0
    End Sub

    Friend Sub SaveBTP(ByVal cBTP As clsBTP)
        SaveBTP(cBTP, cBTP.batchFileName)
    End Sub

    Friend Sub LoadBTP(ByRef cBTP As clsBTP, ByVal filename As String)
        LoadBTP(filename)
        cBTP = BTP
        FindCurves(cBTP)
    End Sub

    ''' <summary>
    ''' Links each map entry to the site species and TIPSY species its curve codes name.
    ''' </summary>
    Private Sub FindCurves(ByVal cBTP As clsBTP)
        For Each sm In cBTP.cSpecMap
            sm.cSiteSpecies = FindSiteCurveID(sm.SiteCurve, sm.FIZ)
            sm.cSpeciesTIPSY = FindVolCurveID(sm.VolCurve)
        Next
    End Sub

    ''' <summary>
    ''' The site-index species for a code: a species with its own curves gives itself, another
    ''' the species it takes its curves from in the interior (FIZ "I") or on the coast. An unknown
    ''' code gives the "none -" entry cSiteSpecies(0).
    ''' </summary>
    Friend Function FindSiteCurveID(ByVal code As String, ByVal fiz As String) As modSIndex.clsSiteSpecies
        For Each cAllSp In cAllSpecies
            If String.Compare(cAllSp.code, code, True) = 0 Then Return cAllSp.cSpecCurve(0, If(fiz = "I", 1, 0)).cSpec
        Next
        Return cSiteSpecies(0)
    End Function

    ''' <summary>
    ''' The TIPSY species for a volume curve code, or the "none -" entry cSpeciesTIPSY(0).
    ''' </summary>
    Friend Function FindVolCurveID(ByVal code As String) As modTIPSY.clsSpeciesTIPSY
        For Each cTIPSY In cSpeciesTIPSY
            If String.Compare(cTIPSY.code, code, True) = 0 Then Return cTIPSY
        Next
        Return cSpeciesTIPSY(0)
    End Function

    Partial Public Class clsBtpSpecMap
        Friend cSiteSpecies As modSIndex.clsSiteSpecies = Nothing
        Friend cSpeciesTIPSY As modTIPSY.clsSpeciesTIPSY = Nothing
        ''' <summary>
        ''' The VRI species of this Code, or a blank one when the code is not in the list.
        ''' </summary>
        Friend ReadOnly Property cSpeciesVRI As modTIPSY.clsSpeciesVRI
            Get
                For Each cVRI In modTIPSY.cSpeciesVRI
                    If String.Compare(cVRI.Code, Code, True) = 0 Then Return cVRI
                Next
                Return New modTIPSY.clsSpeciesVRI
            End Get
        End Property
    End Class
End Module
