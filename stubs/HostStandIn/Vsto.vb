' Stand-in for the VSTO runtime (Microsoft.Office.Tools*, Microsoft.VisualStudio.Tools.Applications.Runtime):
' just enough for ThisAddIn.Designer.vb and Globals.vb to compile, and for a host to create and start the
' add-in in the order the VSTO runtime does (IEntryPoint below).
Imports System.Collections.Generic

Namespace Microsoft.VisualStudio.Tools.Applications.Runtime

    <AttributeUsage(AttributeTargets.Class)>
    Public Class StartupObjectAttribute
        Inherits Attribute
        Public Sub New(ByVal index As Integer)
        End Sub
    End Class

    ''' <summary>What the host calls on the add-in, in this order: Initialize, CreateRibbonExtensibility,
    ''' InitializeDataBindings, FinishInitialization; OnShutdown when it closes.</summary>
    Public Interface IEntryPoint
        Sub Initialize()
        Function CreateRibbonExtensibility() As Microsoft.Office.Core.IRibbonExtensibility
        Sub InitializeDataBindings()
        Sub FinishInitialization()
        Sub OnShutdown()
    End Interface

End Namespace

Namespace Microsoft.Office.Tools

    Public Interface ICachedDataProvider
        ReadOnly Property IsCacheInitialized As Boolean
        Sub FillCachedData(ByVal host As Object)
        Sub StartCaching(ByVal host As Object, ByVal name As String)
        Sub StopCaching(ByVal host As Object, ByVal name As String)
        Function IsCached(ByVal host As Object, ByVal name As String) As Boolean
        Function NeedsFill(ByVal host As Object, ByVal name As String) As Boolean
    End Interface

    Public Class CustomTaskPaneCollection
        Implements IDisposable
        Public Sub BeginInit()
        End Sub
        Public Sub EndInit()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public MustInherit Class AddInBase
        Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint

        Private mServiceProvider As IServiceProvider

        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        Protected Sub New(ByVal serviceProvider As IServiceProvider)
            mServiceProvider = serviceProvider
        End Sub

        Protected Overridable Sub Initialize()
        End Sub
        Protected Overridable Sub FinishInitialization()
        End Sub
        Protected Overridable Sub InitializeDataBindings()
        End Sub
        Protected Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub
        Protected Overridable Sub OnShutdown()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub
        Protected Overridable Function CreateRibbonExtensibilityObject() As Microsoft.Office.Core.IRibbonExtensibility
            Return Nothing
        End Function

        ''' <summary>The host hands its objects (the Outlook Application) through the service provider.</summary>
        Protected Function GetHostItem(Of T)(ByVal type As Type, ByVal name As String) As T
            Return CType(mServiceProvider.GetService(type), T)
        End Function

        Protected ReadOnly Property DataHost As ICachedDataProvider
            Get
                Return Nothing
            End Get
        End Property

        Public Sub BeginInit()
        End Sub
        Public Sub EndInit()
        End Sub

        Private Sub EntryInitialize() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.Initialize
            Initialize()
        End Sub
        Private Function EntryCreateRibbon() As Microsoft.Office.Core.IRibbonExtensibility Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.CreateRibbonExtensibility
            Return CreateRibbonExtensibilityObject()
        End Function
        Private Sub EntryInitializeDataBindings() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.InitializeDataBindings
            InitializeDataBindings()
        End Sub
        Private Sub EntryFinishInitialization() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.FinishInitialization
            FinishInitialization()
        End Sub
        Private Sub EntryOnShutdown() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.OnShutdown
            OnShutdown()
        End Sub
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Ribbon

    Public Interface RibbonFactory
    End Interface

    Public MustInherit Class RibbonCollectionBase
        Protected Sub New(ByVal factory As RibbonFactory)
        End Sub
        Protected Function GetRibbonContextCollection(Of T)(ByVal context As Object) As T
            Return Nothing
        End Function
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Outlook

    Public Interface IFormRegion
    End Interface

    Public Interface Factory
        Function CreateCustomTaskPaneCollection(ByVal a As Object, ByVal b As Object, ByVal primaryCookie As String, ByVal identifier As String, ByVal owner As Object) As Microsoft.Office.Tools.CustomTaskPaneCollection
        Function GetRibbonFactory() As Microsoft.Office.Tools.Ribbon.RibbonFactory
    End Interface

    ''' <summary>The factory a host hands to the add-in's constructor.</summary>
    Public Class StandInFactory
        Implements Factory, Microsoft.Office.Tools.Ribbon.RibbonFactory
        Public Function CreateCustomTaskPaneCollection(ByVal a As Object, ByVal b As Object, ByVal primaryCookie As String, ByVal identifier As String, ByVal owner As Object) As Microsoft.Office.Tools.CustomTaskPaneCollection Implements Factory.CreateCustomTaskPaneCollection
            Return New Microsoft.Office.Tools.CustomTaskPaneCollection
        End Function
        Public Function GetRibbonFactory() As Microsoft.Office.Tools.Ribbon.RibbonFactory Implements Factory.GetRibbonFactory
            Return Me
        End Function
    End Class

    Public MustInherit Class FormRegionCollectionBase
        Protected Sub New(ByVal list As IList(Of IFormRegion))
        End Sub
    End Class

    Public MustInherit Class OutlookAddInBase
        Inherits Microsoft.Office.Tools.AddInBase

        Protected Sub New(ByVal factory As Factory, ByVal serviceProvider As IServiceProvider, ByVal primaryCookie As String, ByVal identifier As String)
            MyBase.New(serviceProvider)
        End Sub

        Public Function GetFormRegions() As IList(Of IFormRegion)
            Return New List(Of IFormRegion)
        End Function
        Public Function GetFormRegions(ByVal explorer As Microsoft.Office.Interop.Outlook.Explorer, ByVal type As Type) As IList(Of IFormRegion)
            Return New List(Of IFormRegion)
        End Function
        Public Function GetFormRegions(ByVal inspector As Microsoft.Office.Interop.Outlook.Inspector, ByVal type As Type) As IList(Of IFormRegion)
            Return New List(Of IFormRegion)
        End Function
    End Class

End Namespace
