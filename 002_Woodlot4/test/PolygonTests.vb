Imports Xunit
Imports Woodlot4
Imports Woodlot4.modFile
Imports System.Windows.Forms

''' <summary>
''' Probes for the polygon jobs: each writes a small shapefile pair, imports it from the File menu
''' and then works on the polygons as the user would, answering the dialogs as they come up.
''' </summary>
Public Module PolygonProbe
    ''' <summary>
    ''' Dialog answers waiting their turn, first in first out. Each modal dialog the timer finds
    ''' takes the oldest one, so answers must be queued in the order their dialogs will open. An
    ''' answer queued for a dialog that never opens is taken by whatever dialog opens next.
    ''' </summary>
    Private answers As New Queue(Of Action(Of Form))
    ''' <summary>
    ''' Created on the first Answer and never stopped here, so from then on it ticks every 100 ms
    ''' for the rest of the process. It ticks on the UI thread's message loop, which keeps running
    ''' while a modal dialog is up.
    ''' </summary>
    Private WithEvents tim As Timer

    ''' <summary>Answers the next dialog the program opens with act.</summary>
    Friend Sub Answer(ByVal act As Action(Of Form))
        ' Callers queue the answer before the action that opens the dialog, because ShowDialog
        ' does not return to them until the dialog closes; the timer, ticking inside the dialog's
        ' own loop, is what closes it.
        answers.Enqueue(act)
        ' Only the first call creates and starts the timer; later calls just lengthen the queue.
        If tim Is Nothing Then
            tim = New Timer With {.Interval = 100}
            tim.Start()
        End If
    End Sub

    ''' <summary>
    ''' Each tick answers at most one dialog. With no visible modal form, or nothing queued, it does
    ''' nothing and the dialog waits for the next tick.
    ''' </summary>
    Private Sub tim_Tick(sender As Object, e As EventArgs) Handles tim.Tick
        ' The dialog opened last is the one waiting. The answer runs after this tick, so a dialog
        ' it opens in turn is answered too.
        Dim frm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(o) o.Modal AndAlso o.Visible)
        ' Both Modal and Visible are required, so the main form and any form that is listed but
        ' hidden are passed over.
        If frm IsNot Nothing AndAlso answers.Count > 0 Then
            Dim act As Action(Of Form) = answers.Dequeue()
            ' The answer is dequeued now but runs later through the dialog's message queue, with
            ' act and frm captured by the lambda. Until it runs, this dialog is still the last
            ' modal form, so a later tick would find it again.
            frm.BeginInvoke(Sub() act(frm))
        End If
    End Sub

    ''' <summary>Types a full path into a file dialog and presses Open or Save.</summary>
    Friend Sub OpenFile(ByVal d As Form, ByVal file As String)
        ' The path goes into the first ComboBox of exactly that type, not a subclass, whose text
        ' has no "(*." filter pattern. Find searches depth-first; if nothing matches it returns
        ' Nothing and this assignment throws.
        Find(Of ComboBox)(d, Function(c) c.GetType Is GetType(ComboBox) AndAlso Not c.Text.Contains("(*.")).Text = file
        ' Accepting either "Open" or "Save" lets one helper drive both the import and the export
        ' file dialogs.
        Find(Of Button)(d, Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
    End Sub

    ''' <summary>Exports a filter to the file with one button and imports it again with the other.</summary>
    Friend Sub ExportImport(ByVal export As Button, ByVal import As Button, ByVal file As String)
        ' Each file dialog's answer is queued just before the click that opens it. Both use the
        ' same path, so the import reads back exactly what the export wrote.
        Answer(Sub(m) OpenFile(m, file))
        export.PerformClick()
        Answer(Sub(m) OpenFile(m, file))
        import.PerformClick()
    End Sub

    ''' <summary>Types the text into an input box and presses OK.</summary>
    Friend Sub Reply(ByVal d As Form, ByVal text As String)
        ' Takes the first TextBox the depth-first Find meets, whatever its name, so the input box
        ' must hold its entry field ahead of any other text box.
        Find(Of TextBox)(d, Function(t) True).Text = text
        Find(Of Button)(d, Function(b) b.Text = "OK").PerformClick()
    End Sub

    ''' <summary>Runs the main form's event handler as the control would.</summary>
    Friend Sub Fire(ByVal f As frmWoodlot, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        ' Uses reflection on the form's runtime type to find the first non-public instance method
        ' with this name, two parameters and Object first, which is the sender/e shape of a
        ' handler, and calls it at once on the calling thread. The sender passed is the form, not
        ' the control, and e falls back to EventArgs.Empty. If nothing matches, First throws; an
        ' exception raised in the handler arrives wrapped in a TargetInvocationException.
        f.GetType.GetMethods(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).First(Function(m) m.Name = handler AndAlso m.GetParameters.Length = 2 AndAlso m.GetParameters(0).ParameterType Is GetType(Object)).Invoke(f, New Object() {f, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>
    ''' Depth-first, pre-order search: the control itself is tested first, then each child's whole
    ''' subtree in Controls order, and the first match wins. TypeOf also accepts subclasses of T,
    ''' which is why OpenFile adds its own exact-type check.
    ''' </summary>
    Friend Function Find(Of T As Control)(ByVal c As Control, ByVal pred As Func(Of T, Boolean)) As T
        If TypeOf c Is T AndAlso pred(DirectCast(c, T)) Then Return DirectCast(c, T)
        For Each cc As Control In c.Controls
            Dim r As T = Find(Of T)(cc, pred)
            If r IsNot Nothing Then Return r
        Next
        ' Reached only when the whole tree has no match; callers use the result without checking
        ' it.
        Return Nothing
    End Function

    ''' <summary>
    ''' Two 100 m squares side by side (1 ha each), polygons 11 and 12 of mapsheet 093A001, with
    ''' every VRI column the program knows and an owner classifier (c_Owner); change may alter the
    ''' values first. A column's type follows its values: dates for *_DATE, numbers where the first
    ''' value is one, else characters.
    ''' </summary>
    Friend Sub WriteStands(ByVal dir As String, Optional ByVal change As Action(Of Dictionary(Of String, String())) = Nothing)
        ' Rings are x,y pairs with the first point repeated to close them, wound clockwise as
        ' shapefile outer rings are: from (1000,5000) up to (1000,5100), across to (1100,5100),
        ' then down to (1100,5000). Each square is 100 by 100 units, so 10000 m² or 1 ha, and the
        ' two share the edge at x = 1100.
        ShapeFiles.WriteShp(dir & "stands.shp", {
            New Double() {1000, 5000, 1000, 5100, 1100, 5100, 1100, 5000, 1000, 5000},
            New Double() {1100, 5000, 1100, 5100, 1200, 5100, 1200, 5000, 1100, 5000}})
        ' One entry per column, holding the value for polygon 11 and then for polygon 12.
        ' POLY_AREA's 1.2 and 0.9 ha differ from the shapes' 1 ha, which lets the tests tell which
        ' area the import keeps. The label centres (1030,5030) and (1170,5070) lie away from the
        ' points MapView samples for fill colour.
        Dim vals As New Dictionary(Of String, String()) From {
            {"FEATURE_ID", {"101", "102"}}, {"MAP_ID", {"093A001", "093A001"}}, {"POLY_ID", {"11", "12"}}, {"POLY_AREA", {"1.2", "0.9"}},
            {"BEC_ZONE", {"SBS", "SBS"}}, {"FMLB", {"Y", "Y"}}, {"REF_DATE", {"20190601", "20190601"}}, {"PROJ_DATE", {"20200101", "20200101"}},
            {"BCLCS_LV_1", {"V", "V"}}, {"BCLCS_LV_2", {"T", "T"}}, {"BCLCS_LV_3", {"U", "U"}}, {"BCLCS_LV_4", {"TC", "TC"}}, {"BCLCS_LV_5", {"DE", "OP"}},
            {"PROJ_AGE_1", {"60", "90"}}, {"PROJ_HT_1", {"18.5", "24.0"}}, {"BASAL_AREA", {"30", "35"}}, {"LIVE_STEMS", {"1200", "800"}},
            {"CR_CLOSURE", {"60", "50"}}, {"SITE_INDEX", {"17.0", "20.0"}}, {"SPEC_CD_1", {"PL", "SX"}}, {"SPEC_PCT_1", {"100", "80"}},
            {"SPEC_CD_2", {"", "PL"}}, {"SPEC_PCT_2", {"0", "20"}}, {"C_I_CODE", {"I", "I"}}, {"INV_STD_CD", {"V", "V"}}, {"DEAD_PCT", {"0", "40"}},
            {"LVLTOT_125", {"150", "250"}}, {"LVLTOT_175", {"120", "230"}}, {"FULL_LABEL", {"11 PL100", "12 SX80PL20"}},
            {"LBL_CTR_X", {"1030", "1170"}}, {"LBL_CTR_Y", {"5030", "5070"}}, {"c_Owner", {"Smith", "Jones"}}}
        ' change works on the dictionary before any type is derived, so changing a column's first
        ' value can also change its dbf type.
        If change IsNot Nothing Then change(vals)
        ' Every row begins with the one-character dBase deletion flag; a blank means a live
        ' record, and ShapeData writes "*" there for a deleted one.
        Dim fields As New List(Of String), rows()() As String = {New String() {" "}, New String() {" "}}
        ' Columns are written in sVRIVar order, with c_Owner last. Any dictionary key outside that
        ' list is dropped, and any listed column without a key is written empty.
        For Each n As String In modVRI.sVRIVar.Concat({"c_Owner"})
            ' An absent column gets two empty values, which become a character field of width
            ' Math.Max(1, 0) = 1 below.
            Dim v() As String = If(vals.ContainsKey(n), vals(n), {"", ""})
            Dim d As Double
            ' The field spec is "name type length decimals", and the type comes from row 0 only. A
            ' name ending in DATE gives "D 8 0" for yyyymmdd; a first value that Double.TryParse
            ' accepts, such as "60", gives "N 10 2". Anything else becomes a character field as
            ' wide as the longest value, so FULL_LABEL's "12 SX80PL20" makes "C 11 0". SPEC_CD_2
            ' starts with "" and becomes "C 2 0", while SPEC_PCT_2's "0" makes that column
            ' numeric.
            fields.Add(n & If(n.EndsWith("DATE"), " D 8 0", If(Double.TryParse(v(0), d), " N 10 2", " C " & Math.Max(1, v.Max(Function(x) x.Length)) & " 0")))
            For r As Integer = 0 To 1
                ' Each pass adds the column's value to both rows, after the flag, so the cells
                ' stay in the same order as fields.
                rows(r) = rows(r).Concat({v(r)}).ToArray
            Next
        Next
        ShapeFiles.WriteDbf(dir & "stands.dbf", fields.ToArray, rows)
    End Sub

    ''' <summary>
    ''' Writes stands.shp in tmp (see WriteStands) and imports it with File > Import (shp): setup may
    ''' change the import dialog's options before Import is pressed; the dialog's findings are
    ''' printed and the summary box closed.
    ''' </summary>
    Friend Sub Import(ByVal f As frmWoodlot, ByVal tmp As String, Optional ByVal setup As Action(Of frmImport) = Nothing, Optional ByVal change As Action(Of Dictionary(Of String, String())) = Nothing)
        ' The three answers are queued in the order their dialogs open (file dialog, import
        ' dialog, summary box) before Fire runs the menu handler. Fire returns only after all
        ' three have closed.
        WriteStands(tmp, change)
        Answer(Sub(d) OpenFile(d, tmp & "stands.shp"))
        Answer(Sub(d)
                   Dim fi As frmImport = DirectCast(d, frmImport)
                   ' Printed before setup runs, so it shows what the dialog found in the file
                   ' itself: the VRI verdict, the classifiers found and the number of columns
                   ' listed.
                   Console.WriteLine("dialog=" & fi.lblVRIb.Text & "|" & fi.lblClassifiersB.Text & "|" & fi.lstColumns.Items.Count)
                   If setup IsNot Nothing Then setup(fi)
                   ' Printed after setup, so any change setup makes to the row list shows here.
                   ' The label's line breaks become spaces to keep the finding on one output line.
                   Console.WriteLine("rows=" & fi.lblRows.Text.Replace(vbCrLf, " ") & "|" & String.Join(",", fi.lstRows.Items.Cast(Of Object)))
                   fi.cmdOK.PerformClick()
               End Sub)
        ' The box shown once the import finishes is closed without being read.
        Answer(Sub(d) d.Close())
        Fire(f, "tsmImportShape_Click")
    End Sub

    ''' <summary>Prints the columns of every resultant, one resultant a line.</summary>
    Friend Sub Dump(ByVal tag As String, ParamArray cols() As eColumn)
        ' Each resultant r gives one line, "tag r=v1,v2,...", with values from GetColumn(r, c,
        ' False, False) in the order cols were given. For example, Polygon, AreaGross and
        ' SiteIndex give "res1=12,[1.0],21.0" after Reimport.
        For Each r As Integer In Enumerable.Range(0, cResultant.Length)
            Console.WriteLine(tag & r & "=" & String.Join(",", cols.Select(Function(c) GetColumn(r, c, False, False))))
        Next
    End Sub

    ''' <summary>Prints the polygon tree: group[key:text:icon[children]] ...</summary>
    Friend Sub Tree(ByVal f As frmWoodlot, ByVal tag As String)
        ' Declared as Nothing first so the lambda below can call itself for child nodes.
        Dim show As Func(Of TreeNode, String) = Nothing
        ' A node prints as Name:Text:ImageKey, followed by its children in brackets, to any depth.
        ' For example: "S00001:093A001 12:[R00001:0:issue.ico,R00002:1:issue.ico]".
        show = Function(n) n.Name & ":" & n.Text & ":" & n.ImageKey & If(n.Nodes.Count > 0, "[" & String.Join(",", n.Nodes.Cast(Of TreeNode).Select(show)) & "]", "")
        ' Only top-level groups that hold nodes are printed, separated by spaces, as
        ' "Text:IsExpanded[children]". An empty group leaves no trace, and a collapsed one shows
        ' False, as the hidden "Non FMLB (road)" group does.
        Console.WriteLine(tag & "=" & String.Join(" ", f.tvwResultants.Nodes.Cast(Of TreeNode).Where(Function(n) n.Nodes.Count > 0).Select(Function(n) n.Text & ":" & n.IsExpanded & "[" & String.Join(",", n.Nodes.Cast(Of TreeNode).Select(show)) & "]")))
    End Sub

    Friend Sub Sel(ByVal tag As String)
        ' One digit per resultant in array order, 1 for selected, so "0,1" means only the second
        ' resultant, polygon 12, is selected.
        Console.WriteLine(tag & "=" & String.Join(",", IsSelected.Select(Function(s) If(s, "1", "0"))))
    End Sub

    Friend Sub Grid(ByVal f As frmWoodlot, ByVal tag As String)
        ' Columns print in DisplayIndex order, the order the user sees, as HeaderText:Width,
        ' followed by each row's cell values joined by commas. Every part is separated by "|",
        ' giving for example "Polygon Number:100|...|093A001,11,PL,Smith".
        Console.WriteLine(tag & "=" & String.Join("|", f.grd.Columns.Cast(Of DataGridViewColumn).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.HeaderText & ":" & c.Width)) & "|" &
                          String.Join("|", f.grd.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value)))))
    End Sub

    ''' <summary>The map pixel of a point given in map units.</summary>
    Friend Function MapPixel(ByVal x As Double, ByVal y As Double) As Drawing.Point
        ' Map units are multiplied by 100 into display units, shifted by the extents and
        ' multiplied by Scl; y is measured down from maxY because pixel rows grow downward. With
        ' the full view's minX of 100000, which zoomall reports, x = 1000 lands on column 0. CInt
        ' rounds to the nearest whole pixel.
        Return New Drawing.Point(CInt((x * 100 - modShape.Display.MinMax.minX) * modShape.Display.Scl), CInt((modShape.Display.MinMax.maxY - y * 100) * modShape.Display.Scl))
    End Function

    ''' <summary>
    ''' A plain import with no setup or change, then every value read back: the file name and import
    ''' path, a row of resultant columns, and the VRI record of each resultant's stand.
    ''' </summary>
    Public Sub ImportShapes(ByVal f As frmWoodlot, ByVal tmp As String)
        Import(f, tmp)
        Console.WriteLine("file=" & cProject.ImportFilename & " " & pathImport)
        Dump("res", eColumn.Mapsheet, eColumn.Polygon, eColumn.AreaGross, eColumn.AreaNet, CType(2001, eColumn), eColumn.SpCd1, eColumn.SpPt1, eColumn.SpCd2, eColumn.SiteIndex, eColumn.YearEstablished, eColumn.BEC)
        For r As Integer = 0 To cResultant.GetUpperBound(0)
            ' The VRI record is reached through the resultant's stand; in this import each
            ' resultant has a stand of its own.
            With cResultant(r).cStand.cVRI
                Console.WriteLine("vri" & r & "=" & .FeatureID & "," & .Mapsheet & "," & .PolyID & "," & .SiteIndex & "," & .ProjHeight & "," & .ProjAge & "," & .Species(0).Code & "," & .SpecComp(0) & "," & .DatabaseArea & "," & .LiveVolTotx10(0) & "," & .encFullLabel)
            End With
        Next
    End Sub

    ''' <summary>
    ''' A small shapefile pair through modShape: three records, the middle one deleted and the last one with
    ''' empty number and date.
    ''' </summary>
    Public Sub ShapeData(ByVal f As frmWoodlot, ByVal tmp As String)
        ' There are two rings but three dbf records. The middle record carries the "*" deletion
        ' flag, and shape index 1 is expected to read "Stand B", the third record.
        ShapeFiles.WriteShp(tmp & "stands.shp", {New Double() {0, 0, 0, 10, 10, 10, 10, 0, 0, 0}, New Double() {20, 0, 20, 10, 30, 10, 30, 0, 20, 0}})
        ' AREA and SURVEYED are empty for "Stand B", so the reads of an empty number and an empty
        ' date show up as 0 and 0001-01-01.
        ShapeFiles.WriteDbf(tmp & "stands.dbf", {"NAME C 10 0", "AREA N 10 2", "SURVEYED D 8 0"},
            {New String() {" ", "Stand A", "12.5", "20200517"}, New String() {"*", "Gone", "3", "20010101"}, New String() {" ", "Stand B", "", ""}})
        ' The shape file is opened by its full path and the table by folder and base name, shapes
        ' first.
        modShape.OpenShapeFile(tmp & "stands.shp")
        modShape.OpenDatabase(tmp, "stands")
        Console.WriteLine("fields=" & String.Join(",", modShape.cFields.Select(Function(c) c.Name & ":" & c.eFieldType.ToString)))
        For s As Integer = 0 To 1
            ' The field index comes first and the shape index second. The yyyy-MM-dd format makes
            ' an empty date show as Date.MinValue, 0001-01-01.
            Console.WriteLine("shape" & s & "=" & modShape.GetFieldString(0, s) & "|" & modShape.GetFieldDouble(1, s) & "|" & modShape.GetFieldDate(2, s).ToString("yyyy-MM-dd"))
        Next
    End Sub

    ''' <summary>
    ''' Setup clears chkLinkClass, prints the row list, then sets it again, so the import itself
    ''' links by classifier. Unlinked, the two rows read as one new polygon combining two pieces.
    ''' Linked, they become two new rows that end as one stand holding two resultants.
    ''' </summary>
    Public Sub ImportLinks(ByVal f As frmWoodlot, ByVal tmp As String)
        ' Both rows are pieces of polygon 11, of two owners.
        Import(f, tmp, Sub(fi)
                           fi.chkLinkClass.Checked = False
                           Console.WriteLine("nolink=" & String.Join(",", fi.lstRows.Items.Cast(Of Object)))
                           fi.chkLinkClass.Checked = True
                       End Sub, Sub(v) v("POLY_ID") = {"11", "11"})
        ' Prints the stand count, then how many resultants the first stand holds; one stand of two
        ' is expected.
        Console.WriteLine("stands=" & cStand.Length & ":" & cStand(0).cResultants.Length)
        Dump("res", eColumn.Polygon, eColumn.AreaGross, CType(2001, eColumn))
    End Sub

    ''' <summary>
    ''' Two imports of the same folder. The second rewrites the files with new SITE_INDEX values and
    ''' chooses overwrite, so both rows should count as updates, leaving still only two resultants,
    ''' now holding 19.0 and 21.0.
    ''' </summary>
    Public Sub Reimport(ByVal f As frmWoodlot, ByVal tmp As String)
        Import(f, tmp)
        Import(f, tmp, Sub(fi) fi.optOverwrite.Checked = True, Sub(v) v("SITE_INDEX") = {"19.0", "21.0"})
        Dump("res", eColumn.Polygon, eColumn.AreaGross, eColumn.SiteIndex)
    End Sub

    Public Sub MapView(ByVal f As frmWoodlot, ByVal tmp As String)
        ' 31 dead percent lies on the lower edge of the 31 to 40 class.
        Import(f, tmp, change:=Sub(v) v("DEAD_PCT") = {"0", "31"})
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Map
        ' Each theme is chosen in turn, and its legend prints as "title:count" per class, e.g.
        ' "0:1|31 to 40:1|Selected:0" for dead percent.
        For t As Integer = 0 To f.tslMapTheme.Items.Count - 1
            f.tslMapTheme.SelectedIndex = t
            Dim theme As modTheme.clsTheme = DirectCast(f.tslMapTheme.SelectedItem, modTheme.clsTheme)
            Console.WriteLine("theme" & t & "=" & theme.Name & "|" & String.Join("|", f.lstLegend.Items.Cast(Of modTheme.clsThemeProperties).Select(Function(p) p.sTitle & ":" & p.count)))
            ' The fill of each polygon, away from its label, is its class's colour.
            For r As Integer = 0 To 1
                ' For r = 0 the point is (1080, 5080), inside polygon 11; for r = 1 it is (1120,
                ' 5020), inside polygon 12. Both are clear of the label centres. The pixel there
                ' is compared with the brush of the class that theme.ResultantIDX gives resultant
                ' r, and the cast expects a SolidBrush.
                Dim p As Drawing.Point = MapPixel(1080 + 40 * r, 5080 - 60 * r)
                Console.WriteLine("fill" & t & r & "=" & (modShape.Display.b.GetPixel(p.X, p.Y).ToArgb = DirectCast(theme.cProp(theme.ResultantIDX(r)).b, Drawing.SolidBrush).Color.ToArgb))
            Next
        Next
        ' Labels: VRI labels at the VRI label position.
        f.tslMapLabel.SelectedIndex = 4
        ' Polygon 11's label centre comes from LBL_CTR_X/Y. With VRI labels chosen, this pixel is
        ' expected to differ from the one 80 pixels above it.
        Dim lbl As Drawing.Point = MapPixel(1030, 5030)
        Console.WriteLine("label=" & (modShape.Display.b.GetPixel(lbl.X, lbl.Y).ToArgb <> modShape.Display.b.GetPixel(lbl.X, lbl.Y - 80).ToArgb))
        ' The polygon under the mouse is named; a right click on polygon 12 selects it and Zoom
        ' Selected then shows it alone.
        Dim p11 As Drawing.Point = MapPixel(1050, 5050), p12 As Drawing.Point = MapPixel(1150, 5050)
        ' The mouse moves carry no button. The handler puts the name of the polygon under p11, the
        ' centre of polygon 11, into lblResultant.
        Fire(f, "pnlMap_MouseMove", New MouseEventArgs(MouseButtons.None, 0, p11.X, p11.Y, 0))
        Console.WriteLine("hover=" & f.lblResultant.Text)
        Fire(f, "pnlMap_MouseMove", New MouseEventArgs(MouseButtons.None, 0, p12.X, p12.Y, 0))
        Console.WriteLine("hover=" & f.lblResultant.Text)
        ' A right click at polygon 12's centre selects it, giving "selected=0,1".
        Fire(f, "pnlMap_MouseClick", New MouseEventArgs(MouseButtons.Right, 1, p12.X, p12.Y, 0))
        Sel("selected")
        Fire(f, "cmdZoomSelected_Click")
        ' Extents are in the hundredfold display units: 500000 to 510000 is y 5000 to 5100, which
        ' is polygon 12 alone.
        Console.WriteLine("zoomsel=" & modShape.Display.MinMax.minY & "," & modShape.Display.MinMax.maxY)
        Fire(f, "cmdZoomAll_Click")
        ' Zoom All returns to both squares: x 100000 to 120000, i.e. map x 1000 to 1200.
        Console.WriteLine("zoomall=" & modShape.Display.MinMax.minX & "," & modShape.Display.MinMax.maxX)
        ' A wheel step doubles the scale; a drag zooms to its box.
        Dim scl As Double = modShape.Display.Scl
        ' One wheel notch is a delta of 120. The new scale is divided by the old one and rounded
        ' to three places, and 2 is expected.
        Fire(f, "pnlMap_MouseWheel", New MouseEventArgs(MouseButtons.None, 0, p12.X, p12.Y, 120))
        Console.WriteLine("wheel=" & Math.Round(modShape.Display.Scl / scl, 3))
        ' Zoom All runs before the drag because MapPixel reads the current extents, and the corner
        ' pixels must match the full view.
        Fire(f, "cmdZoomAll_Click")
        Dim a As Drawing.Point = MapPixel(1100, 5100), b As Drawing.Point = MapPixel(1150, 5050)
        ' The pointer moves to the start at (1100, 5100), presses, drags with the left button held
        ' and releases at (1150, 5050). The box spans y 5050 to 5100, which the division by 100
        ' prints as "5050,5100".
        Fire(f, "pnlMap_MouseMove", New MouseEventArgs(MouseButtons.None, 0, a.X, a.Y, 0))
        Fire(f, "pnlMap_MouseDown", New MouseEventArgs(MouseButtons.Left, 1, a.X, a.Y, 0))
        Fire(f, "pnlMap_MouseMove", New MouseEventArgs(MouseButtons.Left, 0, b.X, b.Y, 0))
        Fire(f, "pnlMap_MouseUp", New MouseEventArgs(MouseButtons.Left, 1, b.X, b.Y, 0))
        Console.WriteLine("drag=" & Math.Round(modShape.Display.MinMax.minY / 100) & "," & Math.Round(modShape.Display.MinMax.maxY / 100))
    End Sub

    Public Sub PolygonView(ByVal f As frmWoodlot, ByVal tmp As String)
        Import(f, tmp)
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Resultant
        ' The tree before any change: both polygons sit under the FMLB group.
        Tree(f, "fmlb")
        ' Grouped by owner; sorted by area after polygon 11 is made the larger.
        f.cmbClassifier.Focus()
        ' cClassifiers(1) is the Owner classifier, as the "Ownership,Owner,Site" listing in
        ' Classifiers shows. Grouping by it gives a Smith group and a Jones group.
        f.cmbClassifier.SelectedItem = cClassifiers(1)
        Tree(f, "owner")
        f.cmbClassifier.SelectedItem = grpMapsheet
        ' Gives resultant 1, polygon 12, a gross area of 3 ha against the other's 1 ha. Sort order
        ' 3 is then expected to list R00001 first, and order 1 to go back to 11 then 12.
        PutColumn(1, eColumn.AreaGross, "3")
        f.cmbSortOrder.SelectedIndex = 3
        Tree(f, "area")
        f.cmbSortOrder.SelectedIndex = 1
        Tree(f, "name")
        ' The panels of polygon 12: VRI (12.5 or 17.5 cm volumes), small map, comments, yields.
        f.tvwResultants.SelectedNode = cResultant(1).node
        Console.WriteLine("shown=" & f.lblMapPolySub.Text & "|" & f.txtSiteIndexE.Text & "|" & f.txtAge.Text & "|" & f.pnlVRI.Visible & "|" & f.pnlMapSmall.Visible)
        ' Setting Checked from code raises no Click, so the click handler is run by hand
        ' afterwards.
        f.chkVRI.Checked = True
        Fire(f, "chkVRI_Click")
        Console.WriteLine("vri=" & f.pnlVRI.Visible)
        ' Both volume options are switched, 17.5 cm and then back to 12.5 cm; nothing is printed
        ' for them.
        f.optVRIvol175.Checked = True
        f.optVRIvol125.Checked = True
        ' Space on the tree toggles the selection, as a double-click does.
        Fire(f, "tvwResultants_KeyDown", New KeyEventArgs(Keys.Space))
        Sel("key")
        Console.WriteLine("icon=" & cResultant(1).node.ImageKey)
    End Sub

    Public Sub AttributeEdits(ByVal f As frmWoodlot, ByVal tmp As String)
        Import(f, tmp)
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Resultant
        f.tvwResultants.SelectedNode = cResultant(0).node
        ' Setting Text raises no Validated event, so the validation handler is run after each
        ' entry. Net area traces as 2.5 gross, less 10% excluded (0.25), less 0.5 of roads: 2.5 −
        ' 0.25 − 0.5 = 1.75, printed as "[1.75]".
        f.txtAreaGross.Text = "2.5" : Fire(f, "txtArea_Validated")
        f.chkPartExclude.Checked = True
        f.txtAreaExcluded.Text = "10%" : Fire(f, "txtArea_Validated")
        f.txtAreaRoads.Text = "0.5" : Fire(f, "txtArea_Validated")
        Console.WriteLine("net=" & f.txtAreaNet.Text)
        ' Harvest age 80 and site index 22 go through their own Validated handlers in the same
        ' way.
        f.txtHarvE.Text = "80" : Fire(f, "txtHarvE_Validated")
        f.txtSiteIndexE.Text = "22" : Fire(f, "txtSiteIndexE_Validated")
        ' Choosing Don't Harvest switches polygon 11's icon to notharv.ico.
        f.cmbSilvi.SelectedIndex = eSilv.DontHarvest
        Console.WriteLine("icon=" & cResultant(0).node.ImageKey)
        ' FindString returns the index of the first item whose text starts with "IDF".
        f.cmbBEC.SelectedIndex = f.cmbBEC.FindString("IDF")
        ' Leaving the polygon keeps what the panels show.
        f.tvwResultants.SelectedNode = cResultant(1).node
        ' Read from the data after leaving polygon 11; "2.5,10.0%,0.5,[1.75],80,22.0,IDF" is
        ' expected.
        Dump("res", eColumn.AreaGross, eColumn.AreaExclude, eColumn.AreaRoads, eColumn.AreaNet, eColumn.HarvAge, eColumn.SiteIndex, eColumn.BEC)
        Console.WriteLine("silvi=" & cResultant(0).cStand.cReForest(0).Silvi.ToString)
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Tabular
        Grid(f, "grid")
        ' A polygon added after a split sits at another place among the stands than among the
        ' resultants; split in turn, its stand's panel names it.
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Resultant
        f.tvwResultants.SelectedNode = cResultant(0).node
        ' The split asks two things in turn, the share to split off and then the new piece's name,
        ' so the answers are queued in that order.
        Answer(Sub(d) Reply(d, "50%"))
        Answer(Sub(d) Reply(d, "B"))
        Fire(f, "tsbPolygonSplit_Click")
        ' Polygon 13 is added after polygon 11's split, so it becomes resultant 3 (after 11, 12
        ' and piece B) but stand 2, because a split piece stays in its polygon's stand.
        Answer(Sub(d)
                   DirectCast(d, frmPolygon).txtPolygon.Text = "13"
                   DirectCast(d, frmPolygon).cmdOK.PerformClick()
               End Sub)
        Fire(f, "tsbPolygonAdd_Click")
        ' Resultant 3 is the new polygon 13; it gets 2 ha before it is split in turn.
        PutColumn(3, eColumn.AreaGross, "2")
        f.tvwResultants.SelectedNode = cResultant(3).node
        Answer(Sub(d) Reply(d, "50%"))
        Answer(Sub(d) Reply(d, "B"))
        Fire(f, "tsbPolygonSplit_Click")
        ' A left click on the stand node above resultant 3. Stand 2 and "13 (piece 1) (2 pieces)"
        ' are expected.
        Fire(f, "tvwResultants_NodeMouseClick", New TreeNodeMouseClickEventArgs(cResultant(3).node.Parent, MouseButtons.Left, 1, 0, 0))
        Console.WriteLine("added=" & curStandID & ":" & f.lblMapPolySub.Text)
    End Sub

    Public Sub ManagePolygons(ByVal f As frmWoodlot, ByVal tmp As String)
        Import(f, tmp)
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Resultant
        f.tvwResultants.SelectedNode = cResultant(1).node
        ' Split half of polygon 12 off as piece B.
        Answer(Sub(d) Reply(d, "50%"))
        Answer(Sub(d) Reply(d, "B"))
        ' Polygon 12's 1 ha splits into two 0.5 ha pieces. The original keeps an empty subpolygon,
        ' and the new piece, resultant 2, takes B.
        Fire(f, "tsbPolygonSplit_Click")
        Dump("split", eColumn.Polygon, eColumn.Subpolygon, eColumn.AreaGross)
        Tree(f, "splittree")
        ' A left click on the stand node shows the stand's summary.
        Fire(f, "tvwResultants_NodeMouseClick", New TreeNodeMouseClickEventArgs(cResultant(1).node.Parent, MouseButtons.Left, 1, 0, 0))
        Console.WriteLine("standnode=" & curResID & "," & curStandID & "|" & f.lblMapPolySub.Text & "|" & f.pnlSummary.Visible)
        ' Unlink piece B into a stand of its own, then delete it.
        f.mncTreeview.Tag = 2
        Fire(f, "mnuUnlinkPolygon_Click")
        ' There are now three stands, and piece B's stand is no longer polygon 12's.
        Console.WriteLine("unlink=" & cStand.Length & ":" & (cResultant(2).cStand IsNot cResultant(1).cStand))
        Tree(f, "unlinktree")
        f.mncTreeview.Tag = 2
        ' The deleted piece leaves the tree, but the later ids lines still show an empty slot at
        ' index 2.
        Fire(f, "mnuDeletePoly_Click")
        Tree(f, "deltree")
        ' A new polygon: a name already used keeps the dialog open.
        Answer(Sub(d)
                   Dim p As frmPolygon = DirectCast(d, frmPolygon)
                   ' The mapsheet is chosen through the classifier's own combo, so polygon 11
                   ' collides with the imported polygon 11 of 093A001.
                   grpMapsheet.cmb.SelectedIndex = grpMapsheet.FindID("093A001")
                   p.txtPolygon.Text = "11"
                   ' The message the duplicate raises gets its answer queued before the click that
                   ' raises it, and that answer simply closes it.
                   Answer(Sub(m) m.Close())
                   p.cmdOK.PerformClick()
                   ' Read after the message has closed: the dialog is expected to be still
                   ' visible, with newResID at −1. The name 13 is then accepted.
                   Console.WriteLine("duplicate=" & p.Visible & ":" & p.newResID)
                   p.txtPolygon.Text = "13"
                   p.cmdOK.PerformClick()
               End Sub)
        Fire(f, "tsbPolygonAdd_Click")
        ' Rename it.
        Answer(Sub(d)
                   Dim p As frmPolygon = DirectCast(d, frmPolygon)
                   p.txtPolygon.Text = "14" : p.txtSubPoly.Text = "A"
                   p.cmdOK.PerformClick()
               End Sub)
        ' PerformClick raises the button's own Click event, so the handler gets the real button as
        ' sender. The rename is expected to act on the polygon just added, which the tree then
        ' shows as 14 under R00003.
        f.tsbRenamePolygon.PerformClick()
        Tree(f, "addtree")
        ' Selects the resultants that have no shape; "0,1,0,1" is expected, meaning the split
        ' piece at 1 and the added polygon at 3.
        Fire(f, "tsmSelectNoMapResultants_Click")
        Sel("nomap")
        ' IDs taken from FEATURE_ID leave the shapeless resultants empty; by stand,
        ' "S1R1,S2R1,,S4R1" is expected, with the deleted slot still empty.
        Fire(f, "tsmUnqIDbyFeatureID_Click")
        Console.WriteLine("ids=" & String.Join(",", cResultant.Select(Function(r) r.UniqueID)))
        Fire(f, "tsmUnqIDbyStand_Click")
        Console.WriteLine("ids=" & String.Join(",", cResultant.Select(Function(r) r.UniqueID)))
        ' Polygon 12 is taken out of the landbase in the table, as a new FMLB item, and hidden.
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Tabular
        ' Row 1 is polygon 12, and column 3 is its FMLB cell, as the default grid row
        ' "093A001,11,,FMLB,..." shows. Enter opens the edit list, whose first entry asks for a
        ' new item's name.
        f.grd.CurrentCell = f.grd.Rows(1).Cells(3)
        Fire(f, "grd_KeyDown", New KeyEventArgs(Keys.Enter))
        f.lstEdit.SelectedIndex = 0
        Answer(Sub(m) Reply(m, "Non FMLB (road)"))
        Fire(f, "lstEdit_KeyDown", New KeyEventArgs(Keys.Enter))
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Resultant
        ' Hiding non-FMLB polygons moves polygon 12's group to collapsed, so it prints with
        ' IsExpanded False.
        f.tsmHideNonFMLB.PerformClick()
        Tree(f, "hidden")
        f.cmbClassifier.Focus()
        f.cmbClassifier.SelectedItem = cClassifiers(1)
        Tree(f, "hiddenowner")
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Tabular
        ' The table is then expected to show two rows.
        Console.WriteLine("rows=" & f.grd.Rows.Count)
    End Sub

    Public Sub AddPiece(ByVal f As frmWoodlot, ByVal tmp As String)
        Import(f, tmp)
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Resultant
        ' s and re are kept before the add so the stand and its first reforest entry can be
        ' compared by reference afterwards.
        Dim s As clsStand = cResultant(0).cStand, re As clsReForest = s.cReForest(0)
        ' Piece B of polygon 11 joins its stand, established 1960, which keeps its year and future forest.
        Answer(Sub(d)
                   Dim p As frmPolygon = DirectCast(d, frmPolygon)
                   grpMapsheet.cmb.SelectedIndex = grpMapsheet.FindID("093A001")
                   ' Same mapsheet and polygon 11, with piece B and a unique ID of its own.
                   ' Afterwards stand s is expected to hold two resultants, keep 1960 and keep the
                   ' same reforest object.
                   p.txtPolygon.Text = "11" : p.txtSubPoly.Text = "B" : p.txtUniqueID.Text = "11B"
                   p.cmdOK.PerformClick()
               End Sub)
        Fire(f, "tsbPolygonAdd_Click")
        Console.WriteLine("piece=" & s.cResultants.Length & ":" & s.YearEstablished & ":" & (s.cReForest(0) Is re))
    End Sub

    Public Sub Selection(ByVal f As frmWoodlot, ByVal tmp As String)
        Import(f, tmp)
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Resultant
        f.tvwResultants.SelectedNode = cResultant(0).node
        ' The double-click toggles resultant 0 on: "tree=1,0".
        Fire(f, "tvwResultants_NodeMouseDoubleClick", New TreeNodeMouseClickEventArgs(cResultant(0).node, MouseButtons.Left, 2, 0, 0))
        Sel("tree")
        ' A click on the small map toggles the shown polygon off again: "smallmap=0,0".
        Fire(f, "pnlPolygon_Click")
        Sel("smallmap")
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Map
        Dim p As Drawing.Point = MapPixel(1150, 5050)
        ' The move comes before the right click, as in MapView; together they select polygon 12
        ' alone: "map=0,1".
        Fire(f, "pnlMap_MouseMove", New MouseEventArgs(MouseButtons.None, 0, p.X, p.Y, 0))
        Fire(f, "pnlMap_MouseClick", New MouseEventArgs(MouseButtons.Right, 1, p.X, p.Y, 0))
        Sel("map")
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Tabular
        ' Column index −1 is the row header and 0 is the row. Afterwards both rows are expected to
        ' be selected.
        Fire(f, "grd_RowHeaderMouseDoubleClick", New DataGridViewCellMouseEventArgs(-1, 0, 0, 0, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)))
        Sel("rowheader")
        Fire(f, "tsmSelectNone_Click")
        Sel("none")
        f.grd.ClearSelection()
        ' Only a cell of row 1 is selected in the grid. Making that selection the polygon
        ' selection gives "0,1", and that row is expected to turn LightSkyBlue.
        f.grd.Rows(1).Cells(0).Selected = True
        Fire(f, "MakeSelectedSelectedToolStripMenuItem_Click")
        Sel("make")
        Console.WriteLine("colour=" & f.grd.Rows(1).DefaultCellStyle.BackColor.Name)
    End Sub

    ''' <summary>A click on the classifier's underlined label.</summary>
    Friend Sub EditClassifier(ByVal c As modClassifier.clsClassifier)
        ' lblEditClassifier is a private Shared handler on the type that encloses clsClassifier.
        ' It is found by reflection and invoked with the classifier's label as sender, as a click
        ' on that label would do.
        GetType(modClassifier.clsClassifier).DeclaringType.GetMethod("lblEditClassifier", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, New Object() {c.lbl, EventArgs.Empty})
    End Sub

    Public Sub Classifiers(ByVal f As frmWoodlot, ByVal tmp As String)
        Import(f, tmp)
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Resultant
        f.tvwResultants.SelectedNode = cResultant(1).node
        ' The new classifier is named Site; it lands at index 2, which the last step below uses.
        Answer(Sub(d) Reply(d, "Site"))
        Fire(f, "tsbClassificationAdd_Click")
        Console.WriteLine("added=" & String.Join(",", cClassifiers.Select(Function(c) c.Name)) & "|" & String.Join(",", f.cmbClassifier.Items.Cast(Of Object)))
        Dim owner As modClassifier.clsClassifier = cClassifiers(1)
        ' The underlined label opens the classifier: add Brown, rename Jones, keep Smith.
        Answer(Sub(d)
                   Dim c As frmClassifier = DirectCast(d, frmClassifier)
                   ' Each inner answer is queued just before the button that opens its box: the
                   ' new name for Add, then the changed name for Edit.
                   Answer(Sub(m) Reply(m, "Brown"))
                   c.cmdClassifierAdd.PerformClick()
                   ' FindID's index is used directly as the list index, so this step relies on the
                   ' list showing items in classifier order, "- none -" first.
                   c.lstItems.SelectedIndex = owner.FindID("Jones")
                   Answer(Sub(m) Reply(m, "Jonas"))
                   c.cmdClassifierEdit.PerformClick()
                   c.lstItems.SelectedIndex = owner.FindID("Smith")
                   ' The delete confirmation is closed rather than answered with OK, and Smith
                   ' stays: "- none -,Smith,Jonas,Brown" is expected.
                   Answer(Sub(m)
                              Console.WriteLine("ask=" & m.Text)
                              m.Close()
                          End Sub)
                   c.cmdClassifierDelete.PerformClick()
                   ' The classifier itself is renamed too; its label then reads "Owner name:".
                   c.txtName.Text = "Owner name"
                   c.cmdOK.PerformClick()
               End Sub)
        EditClassifier(owner)
        Console.WriteLine("owner=" & owner.lbl.Text & "|" & String.Join(",", owner.cItems.Select(Function(i) i.Name)))
        ' Another polygon is selected before the dump so the shown panel is left. res0 Smith and
        ' res1 Jonas are expected.
        f.tvwResultants.SelectedNode = cResultant(0).node
        Dump("res", CType(2001, eColumn))
        ' Deleting an item moves its polygons to "- none -", the shown polygon included.
        Answer(Sub(d)
                   Dim c As frmClassifier = DirectCast(d, frmClassifier)
                   c.lstItems.SelectedIndex = owner.FindID("Smith")
                   ' This time the confirmation's OK is pressed, so Smith goes and polygon 11
                   ' falls to "- none -".
                   Answer(Sub(m) Find(Of Button)(m, Function(x) x.Text = "OK").PerformClick())
                   c.cmdClassifierDelete.PerformClick()
                   c.cmdOK.PerformClick()
               End Sub)
        EditClassifier(owner)
        f.tvwResultants.SelectedNode = cResultant(1).node
        Dump("del", CType(2001, eColumn))
        ' The new classifier is deleted: out of the Group By list, its label marked.
        Answer(Sub(d)
                   ' chkDelete marks the classifier deleted: its label gains "(deleted)" and the
                   ' Group By list drops it.
                   DirectCast(d, frmClassifier).chkDelete.Checked = True
                   DirectCast(d, frmClassifier).cmdOK.PerformClick()
               End Sub)
        EditClassifier(cClassifiers(2))
        Console.WriteLine("deleted=" & cClassifiers(2).lbl.Text & "|" & String.Join(",", f.cmbClassifier.Items.Cast(Of Object)))
    End Sub

    Public Sub TabularView(ByVal f As frmWoodlot, ByVal tmp As String)
        Import(f, tmp)
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Tabular
        ' A column filter of mapsheet, polygon, species 1 and owner, exported and imported again.
        Answer(Sub(d)
                   Dim c As frmFilterCols = DirectCast(d, frmFilterCols)
                   Answer(Sub(m) Reply(m, "Mine"))
                   c.cmdNewFilter.PerformClick()
                   For i As Integer = 0 To c.lstAllColumns.Items.Count - 1
                       Dim t As eColumn = DirectCast(c.lstAllColumns.Items(i), clsAllColumns).eColType
                       ' Five column types are selected. After Add, the third of them in lstCols,
                       ' AreaGross, is removed, leaving Mapsheet, Polygon, SpCd1 and c_Owner in
                       ' the exported file.
                       c.lstAllColumns.SetSelected(i, t = eColumn.Mapsheet OrElse t = eColumn.Polygon OrElse t = eColumn.AreaGross OrElse t = eColumn.SpCd1 OrElse t = 2001)
                   Next
                   c.cmdAdd.PerformClick()
                   c.lstCols.SelectedIndex = 2
                   c.cmdRemove.PerformClick()
                   ' The export and import answers are queued from inside this dialog's own
                   ' answer, each ahead of the click that opens its file dialog.
                   ExportImport(c.cmdExport, c.cmdImport, tmp & "mine.wcf")
                   c.cmdOK.PerformClick()
               End Sub)
        Fire(f, "cmdColumnsEdit_Click")
        ' Tabs become commas, so the file's first line reads "*ColFilter,Mine,...".
        Console.WriteLine("wcf=" & IO.File.ReadAllText(tmp & "mine.wcf").Trim.Replace(vbTab, ","))
        ' Two filters named Mine are expected once the exported one has been imported back.
        Console.WriteLine("filter=" & curColFilter.ToString & "|" & cColFilter.Count(Function(c) c.sName = "Mine"))
        Grid(f, "mine")
        ' A row filter of stands established before 1950, exported and imported again.
        Answer(Sub(d)
                   Dim c As frmFilterRows = DirectCast(d, frmFilterRows)
                   Answer(Sub(m) Reply(m, "Old"))
                   c.cmdNewFilter.PerformClick()
                   Answer(Sub(m)
                              Dim r As frmEditRow = DirectCast(m, frmEditRow)
                              ' The filter is YearEstablished < 1950: polygon 11 (1960) fails and
                              ' polygon 12 (1930) passes, so the "old" grid holds only 093A001 12.
                              r.lstColumns.SelectedItem = r.lstColumns.Items.Cast(Of clsAllColumns).First(Function(x) x.eColType = eColumn.YearEstablished)
                              r.cmbOperation.SelectedIndex = eOperator.LessThan
                              r.txtValue.Text = "1950"
                              r.cmdOK.PerformClick()
                          End Sub)
                   c.cmdFilterAdd.PerformClick()
                   ExportImport(c.cmdExport, c.cmdImport, tmp & "old.wrf")
                   c.cmdOK.PerformClick()
               End Sub)
        Fire(f, "cmdRowsEdit_Click")
        ' Both line-ending styles become ";", so the file's records can be matched on one output
        ' line.
        Console.WriteLine("wrf=" & IO.File.ReadAllText(tmp & "old.wrf").Trim.Replace(vbTab, ",").Replace(vbCrLf, ";").Replace(vbLf, ";"))
        Console.WriteLine("rowfilter=" & curRowFilter.ToString & "|" & cRowFilter.Count(Function(c) c.sName = "Old"))
        Grid(f, "old")
        ' Index 0 drops the row filter again; the later grids show both rows.
        f.cmbRowFilter.SelectedIndex = 0
        ' Short headers, codes expanded, selected rows only.
        f.chkFriendlyColHeaders.Checked = Not f.chkFriendlyColHeaders.Checked
        ' With codes expanded and only resultant 1 selected, "short" shows one row containing
        ' "Hybrid spruce".
        f.chkDesc.Checked = True
        IsSelected(1) = True
        f.chkSelectedOnly.Checked = True
        Grid(f, "short")
        f.chkSelectedOnly.Checked = False
        f.chkDesc.Checked = False
        ' Cell edits: a new mapsheet through the list's {NEW}, a species from the list, an owner
        ' typed in.
        f.grd.CurrentCell = f.grd.Rows(0).Cells(0)
        ' Enter on the mapsheet cell opens the edit list "{NEW},- none -,093A001". Index 0 is
        ' {NEW}, which asks for a name, answered with 093A002.
        Fire(f, "grd_KeyDown", New KeyEventArgs(Keys.Enter))
        Console.WriteLine("list=" & String.Join(",", f.lstEdit.Items.Cast(Of Object)))
        f.lstEdit.SelectedIndex = 0
        Answer(Sub(m) Reply(m, "093A002"))
        Fire(f, "lstEdit_KeyDown", New KeyEventArgs(Keys.Enter))
        f.grd.CurrentCell = f.grd.Rows(1).Cells(2)
        Fire(f, "grd_KeyDown", New KeyEventArgs(Keys.Enter))
        ' The list items are clsItem, and the species is picked by its code, FD.
        f.lstEdit.SelectedItem = f.lstEdit.Items.Cast(Of clsItem).First(Function(x) x.code = "FD")
        Fire(f, "lstEdit_KeyDown", New KeyEventArgs(Keys.Enter))
        f.grd.CurrentCell = f.grd.Rows(0).Cells(3)
        ' F2 opens the text editor instead of the list, and Enter commits what was typed.
        Fire(f, "grd_KeyDown", New KeyEventArgs(Keys.F2))
        f.txtEdit.Text = "Brown"
        Fire(f, "txtEdit_KeyDown", New KeyEventArgs(Keys.Enter))
        Grid(f, "edited")
        ' Fill Down and Edit Selected over the owner column; Copy Selected.
        f.grd.ClearSelection()
        ' With both owner cells selected, Fill Down copies the top value, Brown, into the other.
        f.grd.Rows(0).Cells(3).Selected = True
        f.grd.Rows(1).Cells(3).Selected = True
        Fire(f, "mnuFillDown_Click")
        Grid(f, "filled")
        ' Copy puts a header line "Resultant,c_Owner" and one line per selected row on the
        ' clipboard; tabs and line ends are normalised for matching.
        Fire(f, "mnuCopy_Click")
        Console.WriteLine("copy=" & Clipboard.GetText.Trim.Replace(vbTab, ",").Replace(vbCrLf, ";").Replace(vbLf, ";"))
        Answer(Sub(m) Reply(m, "Green"))
        ' Edit Selected asks for one value and writes it into every selected cell, giving Green in
        ' both.
        Fire(f, "mnuEdit_Click")
        Grid(f, "editsel")
        ' Cancel in Edit Selected leaves the cells as they are.
        Answer(Sub(m) Find(Of Button)(m, Function(b) b.Text = "Cancel").PerformClick())
        Fire(f, "mnuEdit_Click")
        Grid(f, "editcancel")
        ' A width set in the grid is kept in the filter and, on leaving the table, by column name.
        f.grd.Columns(2).Width = 150
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Resultant
        Console.WriteLine("width=" & curColFilter.cColumns(2).iWidth & "|" & rgkColumnWidths.GetValue("SpCd1").ToString)
    End Sub

    Public Sub MessageLog(ByVal f As frmWoodlot, ByVal tmp As String)
        Import(f, tmp)
        ' The status label's click shows the message log form, which is then reached through its
        ' My.Forms default instance.
        Fire(f, "lblStatus_Click")
        Dim m As frmMsg = Woodlot4.My.MyProject.Forms.frmMsg
        ' Prints whether the log is visible, how many messages it holds, and whether any message
        ' starts with "2 polygons imported".
        Console.WriteLine("log=" & m.Visible & "|" & m.lstMsg.Items.Count & "|" & m.lstMsg.Items.Cast(Of clsMsg).Any(Function(x) x.msg.StartsWith("2 polygons imported")))
        ' Clear empties the list and cMessages; the status label is then expected to read "Clear
        ' Log".
        m.cmdClear.PerformClick()
        Console.WriteLine("cleared=" & m.lstMsg.Items.Count & "|" & cMessages.Length & "|" & f.lblStatus.Text)
    End Sub
End Module

''' <summary>
''' The polygon jobs, each from the main window on a shapefile pair the probe writes.
''' </summary>
' Takes turns with the other tests that copy a table: the display has one clipboard for all.
<Collection("Started program")>
Public Class PolygonTests
    <Fact>
    Public Sub ShapefilePairImportsTwoPolygonsWithTheirVRIValuesAndAreas()
        ' RunProbe is given the probe as Module.Method, and its returned text is searched for the
        ' lines the probe printed.
        Dim out As String = RunProbe("PolygonProbe.ImportShapes")
        ' Read from the import dialog before any setup: a complete VRI set, the single c_Owner
        ' classifier and 81 columns listed.
        Assert.Contains("dialog=Complete VRI dataset|1 classifiers found: c_Owner|81", out)
        Assert.Contains("rows=Updating: 0   New: 2   Issues: 0   Duplicates: 0", out)
        ' Only the "file=" line is checked: the text is split on LF, trimmed of CR, and the folder
        ' must end in "/".
        Assert.Matches("file=stands.shp .*/$", out.Split({vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("file=")).Trim)
        ' Areas from the shapes (1 ha), not the VRI's 1.2 and 0.9 ha.
        Assert.Contains("res0=093A001,11,[1.0],[1.0],Smith,PL,100,,17.0,1960,SBS", out)
        ' The establishment years equal the projection year 2020 less PROJ_AGE_1: 2020 − 60 = 1960
        ' and 2020 − 90 = 1930.
        Assert.Contains("res1=093A001,12,[1.0],[1.0],Jones,SX,80,PL,20.0,1930,SBS", out)
        ' 12000 and 9000 are POLY_AREA's 1.2 and 0.9 times 10000, and 1500 and 2500 are
        ' LVLTOT_125's 150 and 250 times 10. Site index and height print without trailing zeros.
        Assert.Contains("vri0=101,093A001,11,17,18.5,60,PL,100,12000,1500,11 PL100", out)
        Assert.Contains("vri1=102,093A001,12,20,24,90,SX,80,9000,2500,12 SX80PL20", out)
    End Sub

    <Fact>
    Public Sub ShapeDataHoldsEachRowsValuesSkippingDeletedRecords()
        Dim out As String = RunProbe("PolygonProbe.ShapeData")
        Assert.Contains("fields=NAME:eString,AREA:eDouble,SURVEYED:eDateTime", out)
        Assert.Contains("shape0=Stand A|12.5|2020-05-17", out)
        ' shape1 is the third dbf record because the deleted second one is skipped; its empty
        ' fields read as 0 and Date.MinValue.
        Assert.Contains("shape1=Stand B|0|0001-01-01", out)
    End Sub

    <Fact>
    Public Sub PiecesOfOnePolygonCombineUnlessTheirClassifiersDiffer()
        Dim out As String = RunProbe("PolygonProbe.ImportLinks")
        ' Unlinked, both rows read as one new polygon 11 made of two pieces. Linked, owners Smith
        ' and Jones keep them apart as two new rows, which end as one stand of two resultants.
        Assert.Contains("nolink=093A001 11 (NEW and combine pieces x 2)", out)
        Assert.Contains("rows=Updating: 0   New: 2   Issues: 0   Duplicates: 0|093A001 11 (new),093A001 11 (new)", out)
        Assert.Contains("stands=1:2", out)
        Assert.Contains("res0=11,[1.0],Smith", out)
        Assert.Contains("res1=11,[1.0],Jones", out)
    End Sub

    <Fact>
    Public Sub ImportingAgainWithOverwriteUpdatesThePolygonsInPlace()
        Dim out As String = RunProbe("PolygonProbe.Reimport")
        Assert.Contains("rows=Updating: 2   New: 0   Issues: 0   Duplicates: 0", out)
        Assert.Contains("res0=11,[1.0],19.0", out)
        Assert.Contains("res1=12,[1.0],21.0", out)
        ' There is no third resultant: the overwrite updated the two in place.
        Assert.DoesNotContain("res2=", out)
    End Sub

    <Fact>
    Public Sub MapThemesClassifyEachStandAndTheMouseSelectsAndZooms()
        Dim out As String = RunProbe("PolygonProbe.MapView")
        Assert.Contains("theme1=Species Code 1|Lodgepole pine:1|Hybrid spruce:1|Selected:0", out)
        ' DEAD_PCT 31 falls in the "31 to 40" class and 0 in a class of its own.
        Assert.Contains("theme2=VRI Dead Percent|0:1|31 to 40:1|Selected:0", out)
        For Each t As String In {"0", "1", "2"}
            Assert.Contains("fill" & t & "0=True", out)
            Assert.Contains("fill" & t & "1=True", out)
        Next
        Assert.Contains("label=True", out)
        Assert.Contains("hover=093A001 11", out)
        Assert.Contains("hover=093A001 12", out)
        Assert.Contains("selected=0,1", out)
        ' Zoom extents are in display units, 100 per map unit.
        Assert.Contains("zoomsel=500000,510000", out)
        Assert.Contains("zoomall=100000,120000", out)
        Assert.Contains("wheel=2", out)
        Assert.Contains("drag=5050,5100", out)
    End Sub

    <Fact>
    Public Sub PolygonTreeGroupsByClassifierSortsAndShowsThePolygon()
        Dim out As String = RunProbe("PolygonProbe.PolygonView")
        ' Default grouping is by FMLB, with nodes keyed R00000 and R00001 and every polygon
        ' showing issue.ico.
        Assert.Contains("fmlb=FMLB:True[R00000:093A001 11:issue.ico,R00001:093A001 12:issue.ico]", out)
        Assert.Contains("owner=Smith:True[R00000:093A001 11:issue.ico] Jones:True[R00001:093A001 12:issue.ico]", out)
        ' R00001 comes first because polygon 12 was given 3 ha against polygon 11's 1 ha.
        Assert.Contains("area=093A001:True[R00001:12:issue.ico,R00000:11:issue.ico]", out)
        Assert.Contains("name=093A001:True[R00000:11:issue.ico,R00001:12:issue.ico]", out)
        Assert.Contains("shown=093A001 12|20.0|", out)
        Assert.Contains("vri=True", out)
        Assert.Contains("key=0,1", out)
        Assert.Contains("icon=selected.ico", out)
    End Sub

    <Fact>
    Public Sub PolygonEditsReachTheStandTheTreeAndTheTable()
        Dim out As String = RunProbe("PolygonProbe.AttributeEdits")
        Assert.Contains("net=[1.75]", out)
        Assert.Contains("icon=notharv.ico", out)
        Assert.Contains("res0=2.5,10.0%,0.5,[1.75],80,22.0,IDF", out)
        Assert.Contains("silvi=DontHarvest", out)
        Assert.Contains("|093A001,11,,FMLB,2.5,[1.75],IDF,1960,", out)
        ' curStandID is 2 while the clicked polygon is resultant 3.
        Assert.Contains("added=2:13 (piece 1) (2 pieces)", out)
    End Sub

    <Fact>
    Public Sub SplitHalvesTheAreaAndPolygonsAreAddedRenamedUnlinkedAndDeleted()
        Dim out As String = RunProbe("PolygonProbe.ManagePolygons")
        Assert.Contains("split1=12,,0.5", out)
        Assert.Contains("split2=12,B,0.5", out)
        ' After the split, polygon 12 becomes stand node S00001 with pieces 0 and 1 as children.
        Assert.Contains("splittree=FMLB:True[R00000:093A001 11:issue.ico,S00001:093A001 12:[R00001:0:issue.ico,R00002:1:issue.ico]]", out)
        Assert.Contains("standnode=-1,1|093A001 12 (piece 1) (2 pieces)|True", out)
        Assert.Contains("unlink=3:True", out)
        Assert.Contains("unlinktree=FMLB:True[R00000:093A001 11:issue.ico,R00001:093A001 12:issue.ico,R00002:093A001 12:issue.ico]", out)
        Assert.Contains("deltree=FMLB:True[R00000:093A001 11:issue.ico,R00001:093A001 12:issue.ico]", out)
        ' The rejected duplicate keeps the dialog visible and leaves newResID at −1.
        Assert.Contains("duplicate=True:-1", out)
        Assert.Contains("addtree=FMLB:True[R00000:093A001 11:issue.ico,R00001:093A001 12:issue.ico,R00003:093A001 14:issue.ico]", out)
        ' Split pieces lose their shapes; the deleted piece is left alone.
        Assert.Contains("nomap=0,1,0,1", out)
        Assert.Contains("ids=101,102,,", out)
        Assert.Contains("ids=S1R1,S2R1,,S4R1", out)
        ' Polygons 14 and 12 show selected.ico because the no-map step selected them.
        Assert.Contains("hidden=FMLB:True[R00000:093A001 11:issue.ico,R00003:093A001 14:selected.ico] Non FMLB (road):False[R00001:093A001 12:selected.ico]", out)
        Assert.Contains("hiddenowner=- none -:True[R00003:093A001 14:selected.ico] Smith:True[R00000:093A001 11:issue.ico] - Not FMLB -:False[R00001:093A001 12:selected.ico]", out)
        Assert.Contains("rows=2", out)
    End Sub

    <Fact>
    Public Sub APieceAddedToAPolygonKeepsItsStand()
        Dim out As String = RunProbe("PolygonProbe.AddPiece")
        Assert.Contains("piece=2:1960:True", out)
    End Sub

    <Fact>
    Public Sub PolygonsAreSelectedFromTreeMapAndTable()
        Dim out As String = RunProbe("PolygonProbe.Selection")
        ' The double-click turns 11 on, the small map click turns it off, and the map click turns
        ' 12 on. The row-header double-click then adds 11, Select None clears both, and the grid
        ' selection of row 1 leaves only 12 selected.
        Assert.Contains("tree=1,0", out)
        Assert.Contains("smallmap=0,0", out)
        Assert.Contains("map=0,1", out)
        Assert.Contains("rowheader=1,1", out)
        Assert.Contains("none=0,0", out)
        Assert.Contains("make=0,1", out)
        Assert.Contains("colour=LightSkyBlue", out)
    End Sub

    <Fact>
    Public Sub ClassifierItemEditsReachTheStands()
        Dim out As String = RunProbe("PolygonProbe.Classifiers")
        ' cClassifiers holds Ownership, Owner and the new Site. The Group By list shows FMLB and
        ' Mapsheet first and does not list Ownership.
        Assert.Contains("added=Ownership,Owner,Site|FMLB,Mapsheet,Owner,Site", out)
        Assert.Contains("ask=Delete Item", out)
        Assert.Contains("owner=Owner name:|- none -,Smith,Jonas,Brown", out)
        Assert.Contains("res0=Smith", out)
        Assert.Contains("res1=Jonas", out)
        ' Smith's deletion moved polygon 11 to "- none -", while polygon 12 keeps Jonas.
        Assert.Contains("del0=- none -", out)
        Assert.Contains("del1=Jonas", out)
        Assert.Contains("deleted=Site: (deleted)|FMLB,Mapsheet,Owner name", out)
    End Sub

    <Fact>
    Public Sub RowFilterSelectsTheExpectedRowsAndTheTableIsEdited()
        ' CR is removed so the expectations anchored on vbLf hold whichever line ending the output
        ' used.
        Dim out As String = RunProbe("PolygonProbe.TabularView").Replace(vbCr, "")
        Assert.Contains("wcf=*ColFilter,Mine,", out)
        Assert.Contains("mine.wcf,Mapsheet,Polygon,SpCd1,c_Owner" & vbLf, out)
        Assert.Contains("filter=Mine|2", out)
        Assert.Contains("mine=Mapsheet Number:100|Polygon Number:100|Species Code 1:100|Owner:100|093A001,11,PL,Smith|093A001,12,SX,Jones" & vbLf, out)
        ' The row filter's record: YearEstab, 1950 and the operator <.
        Assert.Contains(";*Row,True,YearEstab,1950,<,0", out)
        Assert.Contains("rowfilter=Old|2", out)
        Assert.Contains("old=Mapsheet Number:100|Polygon Number:100|Species Code 1:100|Owner:100|093A001,12,SX,Jones" & vbLf, out)
        Assert.Contains("short=Mapsheet:100|Polygon:100|SpCd1:100|c_Owner:100|093A001,12,Hybrid spruce,Jones" & vbLf, out)
        Assert.Contains("list={NEW},- none -,093A001", out)
        Assert.Contains("edited=Mapsheet:100|Polygon:100|SpCd1:100|c_Owner:100|093A002,11,PL,Brown|093A001,12,FD,Jones", out)
        Assert.Contains("filled=Mapsheet:100|Polygon:100|SpCd1:100|c_Owner:100|093A002,11,PL,Brown|093A001,12,FD,Brown", out)
        Assert.Contains("copy=Resultant,c_Owner;093A002 11,Brown;093A001 12,Brown", out)
        Assert.Contains("editsel=Mapsheet:100|Polygon:100|SpCd1:100|c_Owner:100|093A002,11,PL,Green|093A001,12,FD,Green", out)
        ' Identical to editsel, because Cancel changed nothing.
        Assert.Contains("editcancel=Mapsheet:100|Polygon:100|SpCd1:100|c_Owner:100|093A002,11,PL,Green|093A001,12,FD,Green", out)
        Assert.Contains("width=150|150", out)
    End Sub

    <Fact>
    Public Sub MessageLogListsTheImportAndClears()
        Dim out As String = RunProbe("PolygonProbe.MessageLog")
        Assert.Contains("log=True|", out)
        Assert.Contains("|True" & vbLf, out.Replace(vbCr, ""))
        ' Zero list items and zero stored messages after Clear, with the status label reading
        ' "Clear Log".
        Assert.Contains("cleared=0|0|Clear Log", out)
    End Sub
End Class
