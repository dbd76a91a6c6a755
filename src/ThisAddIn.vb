' The add-in's own start. The host (Excel) hands in its running Application; Start makes this the
' add-in that Globals names, builds the ribbon MandaYildizRibbon1 through ThisRibbonCollection and
' the ribbon factory, and raises the ribbon's Load.
Imports Excel = Microsoft.Office.Interop.Excel

Public Class ThisAddIn
    Public ReadOnly Property Application As Excel.Application
    Public Property Ribbon As MandaYildizRibbon1

    Public Sub New(application As Excel.Application)
        Me.Application = application
    End Sub

    Public Sub Start()
        Globals.ThisAddIn = Me
        Ribbon = New ThisRibbonCollection(Globals.Factory.GetRibbonFactory()).MandaYildizRibbon1
        Ribbon.PerformLoad()
    End Sub
End Class

Friend NotInheritable Class Globals
    Friend Shared Property ThisAddIn As ThisAddIn
    Friend Shared ReadOnly Property Factory As New Microsoft.Office.Tools.Excel.Factory()
End Class
