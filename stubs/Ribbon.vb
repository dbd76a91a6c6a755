' Stand-in for the VSTO ribbon types (Microsoft.Office.Tools.Ribbon) and Office's core enums
' (Microsoft.Office.Core): plain objects that hold what the add-in's ribbon designer sets, so a host
' can show the tab, groups and buttons and raise a button's Click.
Imports System.ComponentModel

Namespace Microsoft.Office.Core
    Public Enum RibbonControlSize
        RibbonControlSizeRegular = 0
        RibbonControlSizeLarge = 1
    End Enum
End Namespace

Namespace Microsoft.Office.Tools.Excel
    ''' <summary>What Globals.Factory is in a VSTO add-in: it hands out the ribbon factory.</summary>
    Public Class Factory
        Private ReadOnly _ribbonFactory As New Ribbon.RibbonFactory()
        Public Function GetRibbonFactory() As Ribbon.RibbonFactory
            Return _ribbonFactory
        End Function
    End Class
End Namespace

Namespace Microsoft.Office.Tools.Ribbon
    Public Delegate Sub RibbonControlEventHandler(sender As Object, e As RibbonControlEventArgs)
    Public Delegate Sub RibbonUIEventHandler(sender As Object, e As RibbonUIEventArgs)

    Public Class RibbonControlEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Enum RibbonControlIdType
        Custom = 0
        Office = 1
    End Enum

    Public Class RibbonControlId
        Public Property ControlIdType As RibbonControlIdType
    End Class

    ''' <summary>Name, label and the layout calls the designer makes; layout is a no-op here.</summary>
    Public Class RibbonComponent
        Public Property Name As String
        Public Property Label As String
        Public Sub SuspendLayout()
        End Sub
        Public Sub ResumeLayout(Optional performLayout As Boolean = True)
        End Sub
        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonTab
        Inherits RibbonComponent
        Public ReadOnly Property ControlId As New RibbonControlId()
        Public ReadOnly Property Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent
        Public ReadOnly Property Items As New List(Of RibbonComponent)
        Public Property DialogLauncher As RibbonDialogLauncher
    End Class

    Public Class RibbonDialogLauncher
        Inherits RibbonComponent
    End Class

    Public Class RibbonButton
        Inherits RibbonComponent
        Public Property ControlSize As Microsoft.Office.Core.RibbonControlSize
        Public Property Image As System.Drawing.Image
        Public Property ScreenTip As String
        Public Property ShowImage As Boolean
        Public Event Click As RibbonControlEventHandler

        ''' <summary>What Office does when the user clicks the button.</summary>
        Public Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs())
        End Sub
    End Class

    Public Class RibbonFactory
        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab()
        End Function
        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup()
        End Function
        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton()
        End Function
        Public Function CreateRibbonDialogLauncher() As RibbonDialogLauncher
            Return New RibbonDialogLauncher()
        End Function
    End Class

    Public Class RibbonBase
        Inherits Component

        Public ReadOnly Property Factory As RibbonFactory
        Public ReadOnly Property Tabs As New List(Of RibbonTab)
        Public Property Name As String
        Public Property RibbonType As String
        Public Event Load As RibbonUIEventHandler

        Public Sub New(factory As RibbonFactory)
            Me.Factory = factory
        End Sub

        Public Sub SuspendLayout()
        End Sub
        Public Sub ResumeLayout(performLayout As Boolean)
        End Sub

        ''' <summary>What Office does once the ribbon is loaded.</summary>
        Public Sub PerformLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs())
        End Sub
    End Class

    ''' <summary>Builds each ribbon type once, on first request.</summary>
    Public Class RibbonCollectionBase
        Private ReadOnly _ribbons As New Dictionary(Of Type, RibbonBase)

        Public Sub New(factory As RibbonFactory)
        End Sub

        Protected Function GetRibbon(Of T As {RibbonBase, New})() As T
            If Not _ribbons.ContainsKey(GetType(T)) Then _ribbons(GetType(T)) = New T()
            Return CType(_ribbons(GetType(T)), T)
        End Function
    End Class
End Namespace

Namespace Microsoft.TeamFoundation.Build.Workflow.Activities
    ''' <summary>Stand-in for the build workflow's StringList: a list of strings.</summary>
    Public Class StringList
        Inherits List(Of String)
    End Class
End Namespace
