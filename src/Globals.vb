''' <summary>
''' Settings shared by the windows: language, folders, the editor, the rotation direction, the NC
''' unit and the overlay display.
''' </summary>
Module Globals
    Public English As Boolean, LangButton As Boolean
    Public Curdr As String, UseEditor As String, DirName As String, NcFile As String
    Public AxisFlag As Integer, Tani As Integer, NCO As Integer
    Public Tanni As Double
    Public DispNC1 As Boolean, DispNC2 As Boolean
    ' Left Empty: the rotation windows read DispNC.ini only while these are Empty.
    Public ColorNC1 As Color, ColorNC2 As Color
End Module
