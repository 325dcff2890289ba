' Stand-in for Office's ribbon interfaces (Microsoft.Office.Core in office.dll): only what the add-in calls.
' The host program implements IRibbonUI and IRibbonControl; the add-in implements IRibbonExtensibility.
Namespace Microsoft.Office.Core

    Public Interface IRibbonExtensibility
        Function GetCustomUI(ByVal RibbonID As String) As String
    End Interface

    Public Interface IRibbonUI
        ''' <summary>Asks the host to call every callback of the ribbon again.</summary>
        Sub Invalidate()
    End Interface

    Public Interface IRibbonControl
        ReadOnly Property Id As String
        ReadOnly Property Tag As String
    End Interface

End Namespace
