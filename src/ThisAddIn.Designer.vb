'------------------------------------------------------------------------------
' The add-in's VSTO-generated part: ThisAddIn's base class and Application, and Globals.
'------------------------------------------------------------------------------
Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    Friend WithEvents Application As Microsoft.Office.Interop.Excel.Application

    ''' <summary>Made by the host, which hands in its factory and its Application.</summary>
    Public Sub New(ByVal factory As Microsoft.Office.Tools.Excel.ApplicationFactory, ByVal application As Microsoft.Office.Interop.Excel.Application)
        Globals.Factory = factory
        Me.Application = application
        Globals.ThisAddIn = Me
    End Sub

    Public Overrides Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
        Globals.Ribbons = New ThisRibbonCollection With {.HotroExcel = New HotroExcel()}
        Return New Microsoft.Office.Tools.Ribbon.RibbonBase() {Globals.Ribbons.HotroExcel}
    End Function
End Class

Friend NotInheritable Class ThisRibbonCollection
    Friend Property HotroExcel As HotroExcel
End Class

Friend NotInheritable Partial Class Globals
    Private Sub New()
    End Sub

    Friend Shared Property ThisAddIn As ThisAddIn
    Friend Shared Property Factory As Microsoft.Office.Tools.Excel.ApplicationFactory
    Friend Shared Property Ribbons As ThisRibbonCollection
End Class
