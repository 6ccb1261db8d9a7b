' Stand-in for the VSTO runtime that Excel hosts (Microsoft.Office.Tools, Microsoft.Office.Tools.Ribbon,
' Microsoft.Office.Tools.Excel) and for Microsoft.Office.Core.RibbonControlSize. It holds only what
' the add-in's ribbon designer code and ThisAddIn use; the host example raises Startup, Load, Click
' and Shutdown through it.
Imports System.ComponentModel

Namespace Microsoft.Office.Core
    Public Enum RibbonControlSize
        RibbonControlSizeRegular = 0
        RibbonControlSizeLarge = 1
    End Enum
End Namespace

Namespace Microsoft.Office.Tools
    ''' <summary>The add-in base: holds the factory and raises Startup and Shutdown for the host.</summary>
    Public MustInherit Class AddInBase
        Inherits Component

        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        Public Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        Public Sub OnShutdown()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The ribbons that the add-in hands to the host, which raises their Load.</summary>
        Public Overridable Function CreateRibbonObjects() As Ribbon.RibbonBase()
            Return New Ribbon.RibbonBase() {}
        End Function
    End Class
End Namespace

Namespace Microsoft.Office.Tools.Excel
    Public Class ApplicationFactory
        Public Function GetRibbonFactory() As Ribbon.RibbonFactory
            Return New Ribbon.RibbonFactory()
        End Function
    End Class
End Namespace

Namespace Microsoft.Office.Tools.Ribbon
    Public Enum RibbonControlIdType
        Custom = 0
        Office = 1
    End Enum

    Public Class RibbonControlId
        Public Property ControlIdType As RibbonControlIdType
    End Class

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonControlEventArgs
        Inherits EventArgs
        Public Sub New(control As RibbonControl)
            Me.Control = control
        End Sub
        Public ReadOnly Property Control As RibbonControl
    End Class

    Public Delegate Sub RibbonUIEventHandler(sender As Object, e As RibbonUIEventArgs)
    Public Delegate Sub RibbonControlEventHandler(sender As Object, e As RibbonControlEventArgs)

    Public Class RibbonComponent
        Inherits Component
        Public Property Name As String
        Public Property Label As String
        Public ReadOnly Property ControlId As New RibbonControlId
        Public Sub SuspendLayout()
        End Sub
        Public Sub ResumeLayout(Optional performLayout As Boolean = True)
        End Sub
        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonControl
        Inherits RibbonComponent
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Property ScreenTip As String
        Public Property SuperTip As String
    End Class

    Public Class RibbonButton
        Inherits RibbonControl
        Public Property Description As String
        Public Property Image As System.Drawing.Image
        Public Property ShowImage As Boolean
        Public Property ControlSize As Microsoft.Office.Core.RibbonControlSize

        Public Event Click As RibbonControlEventHandler

        ''' <summary>What the host does when the control is clicked.</summary>
        Public Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    ''' <summary>
    ''' In this stub a split button derives from RibbonButton, so it takes Click, PerformClick and a
    ''' cast to RibbonButton; in VSTO, RibbonSplitButton derives from RibbonControl, not from
    ''' RibbonButton.
    ''' </summary>
    Public Class RibbonSplitButton
        Inherits RibbonButton
        Public ReadOnly Property Items As New List(Of RibbonControl)
        Public Property ItemSize As Microsoft.Office.Core.RibbonControlSize
    End Class

    Public Class RibbonGroup
        Inherits RibbonControl
        Public ReadOnly Property Items As New List(Of RibbonControl)
    End Class

    Public Class RibbonTab
        Inherits RibbonControl
        Public ReadOnly Property Groups As New List(Of RibbonGroup)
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
        Public Function CreateRibbonSplitButton() As RibbonSplitButton
            Return New RibbonSplitButton()
        End Function
    End Class

    Public Class RibbonBase
        Inherits RibbonComponent

        Public Sub New(factory As RibbonFactory)
            Me.Factory = factory
        End Sub

        Public ReadOnly Property Factory As RibbonFactory
        Public ReadOnly Property Tabs As New List(Of RibbonTab)
        Public Property RibbonType As String

        Public Event Load As RibbonUIEventHandler

        ''' <summary>What the host does once the ribbon is created.</summary>
        Public Sub PerformLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs())
        End Sub
    End Class
End Namespace
