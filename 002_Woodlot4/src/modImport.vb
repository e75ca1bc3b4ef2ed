' Runs an import: for a .shp file it opens the shapes and their attribute table, links the fields
' to VRI variables, classifiers and columns, then lets the user confirm the choices in frmImport
' before modShape.ImportShape loads the data. The column-index fields start at -1. clsLinkRes and
' clsLinkStand describe how incoming rows match resultants and stands, and their display text
' depends on the module-wide eIdent.
Option Strict On
Option Explicit On

Module modImport
    Friend ImportVRI As modShape.eVRIstatus
    Friend ImportCSV As Boolean
    Friend NameColID As Integer = -1
    Friend MapColID As Integer = -1
    Friend PolyColID As Integer = -1
    Friend SubPolyColID As Integer = -1
    Friend YieldNameColID As Integer = -1
    Friend VRIColID() As Integer
    Friend UniqueIDColID As Integer = -1
    Friend RowIDColID As Integer = -1
    Friend ClassColID(-1) As Integer
    Friend CSVcolName(-1) As String
    Friend CSVcolDesc(-1) As String
    Friend CSVcolnum(-1) As Integer
    Friend CSVeCol(-1) As eColumn
    Friend eIdent As eIdentifier
    Friend bLinkByClassifer As Boolean = False
    Friend Function ImportFile(ByVal path As String, ByVal filename As String) As Boolean

        Dim shpname As String = ""
        ' The extension test is lower-cased, so .SHP also counts; the attribute table is opened
        ' under the name without its four-character extension, e.g. stands.shp gives stands.
        If filename.ToLower.EndsWith(".shp") Then shpname = filename

        If shpname <> "" Then
            modShape.OpenShapeFile(path & filename)
            Dim fname As String = filename.Substring(0, filename.Length - 4)
            modShape.OpenDatabase(path, fname)
        End If

        ' VRI variable details are loaded only if none are loaded yet, because VRIColID is sized
        ' from them below.
        If modVRI.cVRIVar.GetUpperBound(0) = -1 Then modFile.LoadVRIdetails()

        'reset the section of every field
        For n = 0 To modShape.cFields.GetUpperBound(0)
            modShape.cFields(n).eSection = modShape.enumSection.none
        Next


        ReDim VRIColID(modVRI.cVRIVar.GetUpperBound(0))

        ' link all of the fields with appropriate Woodlot 4 columns
        ImportVRI = modShape.FieldsToVRI(VRIColID)
        modShape.FieldsToClassifiers()
        ImportCSV = modShape.FieldsToColumns()

        Dim frmI As New frmImport
        frmI.ShowImport(shpname)
        ' Cancel disposes the form and returns False with nothing imported.
        If frmI.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            frmI.Dispose()
            ImportFile = False
            Exit Function
        End If

        cProject.bUseName = frmI.chkUniqueName.Checked
        ' These options are checked in turn, so if more than one were checked the last one would
        ' decide UsingUniqueID.
        If frmI.optUniqueName.Checked Then cProject.UsingUniqueID = modFile.eUnique.MapPolySub
        If frmI.optUniqueRow.Checked Then cProject.UsingUniqueID = modFile.eUnique.RowID
        If frmI.optUniqueID.Checked Then cProject.UsingUniqueID = modFile.eUnique.UniqueID

        modShape.ImportShape(frmI.chkShapes.Checked, frmI.chkClassifiers.Checked, frmI.chkVRI.Checked, frmI.chkVRItoWoodlot.Checked, frmI.chkWoodlot.Checked, frmI.chkShapeArea.Checked)
        frmI.Dispose()
        ' Only a shapefile import closes the shape, recomputes map extents, zooms to all and
        ' simplifies.
        If shpname <> "" Then
            modShape.CloseShape()
            modShape.MinMaxMap()
            modShape.ZoomAll()
            modFile.Simplify()
        End If
        ImportFile = True
    End Function

    ''' <summary>
    ''' ToString labels a resultant by the identifier chosen in eIdent, then tags it: a new record
    ''' built from 3 rows shows "(NEW and combine pieces x 3)", an existing record with one row
    ''' shows "(update)", and an existing record with no rows gets no tag.
    ''' </summary>
    Public Class clsLinkRes
        'this class is used by the import woodlot module
        Friend ResID As Integer
        Friend SubPolygon As String = ""
        Friend UniqueID As String = ""
        Friend classifier(-1) As String
        Friend iRowID(-1) As Integer
        Friend isNew As Boolean = False
        Friend cLinkStand As clsLinkStand = Nothing
        Public Overrides Function ToString() As String
            Dim outstr As String = ""
            Select Case eIdent
                Case eIdentifier.RowID
                    ' ResID is zero-based, so it is shown plus one.
                    outstr = "Row " & (ResID + 1).ToString("0")
                Case eIdentifier.VRIMapPoly
                    outstr = cLinkStand.Mapsheet & " " & cLinkStand.Poly_ID
                Case eIdentifier.WoodlotMapPolySub, eIdentifier.WoodlotName
                    outstr = cLinkStand.Mapsheet & " " & cLinkStand.Poly_ID & " " & SubPolygon
                Case eIdentifier.WoodlotUniqueID
                    outstr = UniqueID
            End Select
            If isNew Then
                If iRowID.GetUpperBound(0) > 0 Then
                    outstr = outstr.Trim & " (NEW and combine pieces x " & (iRowID.GetUpperBound(0) + 1).ToString("0") & ")"
                Else
                    outstr = outstr.Trim & " (new)"
                End If
            Else
                If iRowID.GetUpperBound(0) > 0 Then
                    outstr = outstr.Trim & " (UPDATED x " & (iRowID.GetUpperBound(0) + 1).ToString("0") & ")"
                ElseIf iRowID.GetUpperBound(0) = 0 Then
                    outstr = outstr.Trim & " (update)"
                End If
            End If
            Return outstr
        End Function
    End Class
    Friend cLinkRes(-1) As clsLinkRes
    Public Class clsLinkStand
        Friend Mapsheet As String = ""
        Friend Poly_ID As String = ""
        Friend cLinkRes(-1) As clsLinkRes
        Friend StandID As Integer = -1
        Friend isNew As Boolean = False
    End Class
    Friend cLinkStand(-1) As clsLinkStand
End Module
