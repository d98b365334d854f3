' Stand-in for Add-in Express's ribbon controls (AddinExpress.MSO.ADXRibbon*): each control keeps
' what the add-in sets on it, and the host reads them to show the ribbon and hand on typing and clicks.

Namespace AddinExpress.MSO

    ''' <summary>
    ''' Only the Excel workbook ribbon is defined in this stub, while the Add-in Express enumeration
    ''' also names the ribbons of the other Office applications.
    ''' </summary>
    Public Enum ADXRibbons
        msrExcelWorkbook = 1
    End Enum

    ''' <summary>
    ''' This stub has only Vertical, while Add-in Express also offers a Horizontal box style.
    ''' </summary>
    Public Enum ADXRibbonXBoxStyle
        Vertical
    End Enum

    ''' <summary>
    ''' This stub has only Large, while Add-in Express also offers the Regular control size.
    ''' </summary>
    Public Enum ADXRibbonXControlSize
        Large
    End Enum

    ''' <summary>The control that Office hands to a callback.</summary>
    Public Interface IRibbonControl
        ReadOnly Property Id As String
    End Interface

    ''' <summary>What every ribbon control has; it adds itself to the container it is made with.</summary>
    Public MustInherit Class ADXRibbonCustomControl
        Inherits Component
        Implements IRibbonControl

        Public Property Caption As String
        Public Property Id As String Implements IRibbonControl.Id
        Public Property Ribbons As ADXRibbons

        Protected Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub
    End Class

    Public Class ADXRibbonTab
        Inherits ADXRibbonCustomControl
        Public ReadOnly Property Controls As New List(Of ADXRibbonCustomControl)
        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXRibbonGroup
        Inherits ADXRibbonCustomControl
        Public ReadOnly Property Controls As New List(Of ADXRibbonCustomControl)
        Public Property ImageTransparentColor As Color
        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXRibbonBox
        Inherits ADXRibbonCustomControl
        Public ReadOnly Property Controls As New List(Of ADXRibbonCustomControl)
        Public Property BoxStyle As ADXRibbonXBoxStyle
        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXRibbonLabel
        Inherits ADXRibbonCustomControl
        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXRibbonEditBox
        Inherits ADXRibbonCustomControl
        ''' <summary>What the user typed.</summary>
        Public Property Text As String = ""
        Public Property MaxLength As Integer
        Public Property ShowCaption As Boolean = True
        Public Property SizeString As String
        Public Property ImageTransparentColor As Color
        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXRibbonButton
        Inherits ADXRibbonCustomControl
        Public Property Glyph As Image
        Public Property Size As ADXRibbonXControlSize
        Public Property ImageTransparentColor As Color

        Public Event OnClick(ByVal sender As Object, ByVal control As IRibbonControl, ByVal pressed As Boolean)

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        ''' <summary>What the host calls when the user clicks the button.</summary>
        Public Sub PerformClick()
            RaiseEvent OnClick(Me, Me, False)
        End Sub
    End Class

    Public Class ADXRibbonDropDown
        Inherits ADXRibbonCustomControl
        Public ReadOnly Property Items As New List(Of ADXRibbonItem)
        Public Property SelectedItemIndex As Integer
        Public Property ImageTransparentColor As Color
        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXRibbonItem
        Inherits ADXRibbonCustomControl
        Public Property ImageTransparentColor As Color
        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

End Namespace
