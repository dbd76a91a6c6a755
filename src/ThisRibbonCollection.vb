' Gives typed access to the add-in's ribbons: the property fetches the MandaYildizRibbon1 instance
' from the base collection through GetRibbon, and the constructor only hands the ribbon factory to
' the base class.
Option Strict On
Option Explicit On

Imports System
Imports Microsoft.Office.Tools.Ribbon

<System.Diagnostics.DebuggerNonUserCodeAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0")>
Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend ReadOnly Property MandaYildizRibbon1() As MandaYildizRibbon1
        Get
            Return Me.GetRibbon(Of MandaYildizRibbon1)()
        End Get
    End Property

    Friend Sub New(ByVal factory As Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub
End Class
