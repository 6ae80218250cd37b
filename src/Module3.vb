' Module-level fields keep their values between calls for the program's lifetime, so every
' procedure in Module3 shares these counters, strings and fixed-size tables.
Partial Module Module3
    Dim exed As Integer = 0
    ''' <summary>
    ''' The bound is an inclusive upper index, so this holds 11 strings, 0 through 10.
    ''' </summary>
    Dim execom1(10) As String
    Dim mdim1 As Integer = 0
    Dim l11, f3a As String
    ''' <summary>
    ''' 101 rows by 4 columns.
    ''' </summary>
    Dim Cgo(100, 3) As Integer
    Dim f2 As String
    ''' <summary>
    ''' Integer fields with no initializer start at 0.
    ''' </summary>
    Dim i6, i6a, i5, i7, fo1, i1 As Integer
    Dim f1 As String
    Dim l1, pl9, c2, c1, c4, c5, c3, indl As Integer
    Dim indl1 As Integer = 0
    Dim i1a As String
    Dim i3 As Integer
    Dim newf1 As String
    Dim r As String
    Dim i4 As Integer
    Dim r11 As String
    Dim i11 As String
    Dim l1a As String
    Dim temp As String = ""
    Dim temp1 As String = ""
    Dim Me1 As Integer = 2
    Dim pl1 As Integer = 0, pl4 As Integer
    Dim pl11, pl41 As String
    Dim pl1a As Integer = 0
    Dim qla As Integer = 10
    Dim lineN1 As String
    Dim pl3, fo, pl2, ql11 As Integer
    Dim on1, l24, l23 As Integer
    Dim dfn1 As Integer = 0
    ''' <summary>
    ''' 11 rows by 3 columns.
    ''' </summary>
    Dim Dfn(10, 2) As String
    Dim isQBG As Integer
    Dim l41 As String
    Dim ins1 As Integer = 0
    ''' <summary>
    ''' Holds 21 strings, 0 through 20.
    ''' </summary>
    Dim ins(20) As String
    Dim i2 As Integer
    Dim i22 As String
    Dim com2 As Integer = 0
    Dim com1 As Integer = 0
    Dim play1 As String
    Dim sline, l20 As Integer
    Dim l3a As String


End Module
