''' <summary>
''' Declares a public class that adds no members or behavior of its own.
''' </summary>
Public Class frmChartfx

End Class
