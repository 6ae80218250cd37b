''' <summary>
''' Declares program-wide shared strings and integer arrays, with no logic of its own.
''' </summary>
Module Module1
    Public File As String
    Public FileTitle As String
    Public pl99() As Integer
    Public ql() As Integer
    Public ql1() As Integer
    Public ql2(,) As Long
    Public ql3() As Integer

End Module
