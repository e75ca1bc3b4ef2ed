' Defines two plain data holders: one for an output column's identity, units, width and three
' header lines, and one for a span header with a name and two header lines.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Module modBTPoutput
    Public Class clsSpanHeader
        Friend name As String = ""
        Friend hrd1 As String = ""
        Friend hrd2 As String = ""
    End Class
    Public Class clsColumnOut
        Friend ID As Integer = 0
        Friend Name As String = ""
        Friend Units As String = ""
        Friend Width As String = ""
        Friend hrd1 As String = ""
        Friend hrd2 As String = ""
        Friend hrd3 As String = ""
        ''' <summary>
        ''' No instance is created here, so this stays Nothing until assigned and must be checked
        ''' before its fields are read.
        ''' </summary>
        Friend cSpanHrd As clsSpanHeader
    End Class

End Module
