Partial Public Class frmEditTemplate
    Inherits System.Windows.Forms.Form

    Private WithEvents cmbYAxis As System.Windows.Forms.ComboBox
    Private WithEvents cmbSeriesLineStyle As System.Windows.Forms.ComboBox
    Private WithEvents cmbSeriesColor As System.Windows.Forms.ComboBox
    Private WithEvents cmbDivisor As System.Windows.Forms.ComboBox

  ''' <summary>
  ''' OK and Cancel share this handler, and it only closes the form, so nothing here tells the two
  ''' buttons apart.
  ''' </summary>
  Private Sub cmdOkCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click, cmdOk.Click
    Me.Close()
  End Sub
  ''' <summary>
  ''' Call before the lists are used. It can run again without duplicating items: the symbol list is
  ''' cleared first, and the style, font and colour boxes are overwritten in place.
  ''' </summary>
  Friend Sub Setup()

    ' ReDim takes the upper bound, so this makes five slots. Every box grouped here gets the same
    ' full list, so their order in the array does not matter.
    ReDim cmbColor(4)
    cmbColor(0) = cmbColorTitle
    cmbColor(1) = cmbColorAG
    cmbColor(2) = cmbColorAS
    cmbColor(3) = cmbColorAT
    cmbColor(4) = cmbSeriesColor

    ReDim cmbFont(2)
    cmbFont(0) = cmbFontAS
    cmbFont(1) = cmbFontAT
    cmbFont(2) = cmbFontTitle

    ReDim cmbLineStyles(1)
    cmbLineStyles(0) = cmbLineStyleAG
    cmbLineStyles(1) = cmbSeriesLineStyle

    'create the allowable symbol types 
    cmbSymbol.Items.Clear()
    ' A template stores the position in this list, so keep the order fixed and add new symbols
    ' only at the end.
    cmbSymbol.Items.Add(7)
    cmbSymbol.Items.Add(11)
    cmbSymbol.Items.Add(19)
    cmbSymbol.Items.Add(35)
    cmbSymbol.Items.Add(67)
    cmbSymbol.Items.Add(131)
    cmbSymbol.Items.Add(259)
    cmbSymbol.Items.Add(515)
    cmbSymbol.Items.Add(5)
    cmbSymbol.Items.Add(9)
    cmbSymbol.Items.Add(17)
    cmbSymbol.Items.Add(33)
    cmbSymbol.Items.Add(65)
    cmbSymbol.Items.Add(129)
    cmbSymbol.Items.Add(257)
    cmbSymbol.Items.Add(513)
    cmbSymbol.Items.Add(6)
    cmbSymbol.Items.Add(10)
    cmbSymbol.Items.Add(18)
    cmbSymbol.Items.Add(34)
    cmbSymbol.Items.Add(66)
    cmbSymbol.Items.Add(130)
    cmbSymbol.Items.Add(258)
    cmbSymbol.Items.Add(514)

    'populate graph type 
    ReDim GraphType(2)
    GraphType(0).eType = eGraphType.RecordID
    GraphType(0).name = "Record ID"
    GraphType(1).eType = eGraphType.LinearXAxis
    GraphType(1).name = "Linear X"
    GraphType(2).eType = eGraphType.BarSeries
    GraphType(2).name = "Bar"
    lstGraphTemplateType.DataSource = GraphType

    'populate series types 
    ReDim SeriesTypes(4)
    SeriesTypes(0).name = "none"
    SeriesTypes(1).name = "Point"
    SeriesTypes(2).name = "Line"
    SeriesTypes(3).name = "Line + Point"
    SeriesTypes(4).name = "Bar"
    SeriesTypes(0).eType = eSeriesType.none
    SeriesTypes(1).eType = eSeriesType.points
    SeriesTypes(2).eType = eSeriesType.lines
    SeriesTypes(3).eType = eSeriesType.linespoints
    SeriesTypes(4).eType = eSeriesType.bars
    cmbSeriesType.DataSource = SeriesTypes

    ' These loops walk cmbLineStyles, cmbFont and cmbColor, so the arrays must be filled above
    ' first.
    UpdateLineStyles()
    UpdateFonts()
    UpdateColors()

  End Sub


  Private Sub UpdateLineStyles()
    'the line style boxes are populated not by data binding but rather 
    'by addition - so that the index of the items will match the 
    'line style enumerations

    Dim c, l As Integer
    For c = 0 To cmbLineStyles.GetUpperBound(0)
      For l = 0 To LineStyle.GetUpperBound(0)
        ' Replacing an existing slot instead of appending keeps item l at index l. Items past the
        ' end of LineStyle are left as they were.
        If cmbLineStyles(c).Items.Count > l Then
          cmbLineStyles(c).Items(l) = LineStyle(l)
        Else
          cmbLineStyles(c).Items.Add(LineStyle(l))
        End If
      Next
    Next

  End Sub
  Private Sub UpdateFonts()
    'the edit boxes are different letter fonts are 
    'populated not by data binding but rather 
    'by addition - so that the index of the items will match the 
    'font color enumerations
    Dim c, f As Integer
    For c = 0 To cmbFont.GetUpperBound(0)
      For f = 0 To Fonts.GetUpperBound(0)
        ' Same in-place rule as the line styles: slot f always holds Fonts(f).
        If cmbFont(c).Items.Count > f Then
          cmbFont(c).Items(f) = Fonts(f)
        Else
          cmbFont(c).Items.Add(Fonts(f))
        End If
      Next
    Next
  End Sub
  Private Sub UpdateColors()
    'the color boxes are 
    'populated not by data binding but rather 
    'by addition - so that the index of the items will match the 
    'color enumerations
    Dim c, l As Integer
    For c = 0 To cmbColor.GetUpperBound(0)
      For l = 0 To Colours.GetUpperBound(0)
        ' Slot l always holds Colours(l), so a selected index can be stored directly as the colour
        ' value.
        If cmbColor(c).Items.Count > l Then
          cmbColor(c).Items(l) = Colours(l)
        Else
          cmbColor(c).Items.Add(Colours(l))
        End If
      Next
    Next
  End Sub

End Class
