''' <summary>
''' One file of a same-size set. -1 marks a value not yet known.
''' </summary>
Public Class clsFile
    Public Filename As String
    Public Version As Integer
    Public Filedate As Date
    Public FileLOF As Long
    Public QuickChkSum As Double
    Public ChkSum As Double
End Class
