' Supplies the form's screen enumeration and two IComparer classes used for sorting. The resultant
' comparer orders tree nodes by the clsResultant in each node's Tag, checking the first curSortAmt
' keys in turn. It falls back to text keys where usetxtsort allows, so both must be set before a
' sort runs. The priority comparer orders clsHarvest objects by CalcPriority, highest first.
Option Strict On
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Partial Public Class frmWoodlot
    Inherits System.Windows.Forms.Form

#Region " WINDOWS FORM DESIGNER GENERATED CODE "

#End Region

    ''' <summary>
    ''' isNothing is -1 so it stays apart from the screens numbered 0 to 4.
    ''' </summary>
    Public Enum eScreen
        isNothing = -1
        Project = 0
        Resultant = 1
        Tabular = 2
        Map = 3
        Calculation = 4


    End Enum

    'This is for sorting the nodes in the Treeview on the resultant page.
    Public Class icomparerSortResultants
        Implements System.Collections.IComparer


        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim tnX As TreeNode
            Dim tnY As TreeNode
            Dim clsX As clsResultant
            Dim clsY As clsResultant


            tnX = CType(x, TreeNode)
            tnY = CType(y, TreeNode)

            ' A node without a Tag compares equal to any other node, so it keeps no fixed place in
            ' the order.
            If tnX.Tag Is Nothing Then
                Return 0
            End If

            If tnY.Tag Is Nothing Then
                Return 0
            End If

            clsX = CType(tnX.Tag, clsResultant)
            clsY = CType(tnY.Tag, clsResultant)

            For i As Integer = 0 To curSortAmt - 1
                'this code is correct - it now sorts by numbers before text.
                If clsX.tmpTreeSort(i) <> clsY.tmpTreeSort(i) Then
                    ' The difference gives the order directly: keys 3 and 5 return -2, which
                    ' places x first.
                    Return clsX.tmpTreeSort(i) - clsY.tmpTreeSort(i)
                ElseIf usetxtsort(i) Then
                    Dim comp As Integer
                    'the primary one is numeric.
                    comp = String.Compare(clsX.tmpTreeSortText(i), clsY.tmpTreeSortText(i), False)
                    If comp <> 0 Then Return comp
                End If
            Next
            Return 0
        End Function
    End Class

    Public Class compPriority
        Implements System.Collections.IComparer
        'For sorting the clsHarvest Priority.
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim clsX As clsHarvest
            Dim clsY As clsHarvest
            Dim d1 As Double
            Dim d2 As Double

            clsX = CType(x, clsHarvest)
            clsY = CType(y, clsHarvest)

            d1 = clsX.CalcPriority
            d2 = clsY.CalcPriority

            ' The signs are reversed so that higher priority sorts first: 7.5 against 2.0 returns
            ' -1.
            If d1 > d2 Then
                Return -1
            ElseIf d1 = d2 Then
                Return 0
            Else
                Return 1
            End If


        End Function
    End Class


End Class
