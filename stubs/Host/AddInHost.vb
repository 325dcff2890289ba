' Stand-in for the VSTO runtime's loader in Outlook: creates ThisAddIn and starts it in the runtime's order,
' keeps the one IRibbonUI that Office gives the add-in, and shuts the add-in down.
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Outlook
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports Outlook = Microsoft.Office.Interop.Outlook

Public Class AddInHost
    Implements IRibbonUI, IServiceProvider

    ''' <summary>The ribbons Outlook asks the add-in for.</summary>
    Public Shared ReadOnly RibbonIDs As String() = {"Microsoft.Outlook.Explorer", "Microsoft.Outlook.Mail.Read", "Microsoft.Outlook.Mail.Compose"}

    Private mApp As Outlook.Application
    Private mAddIn As IEntryPoint
    Private mRibbon As IRibbonExtensibility
    Private mMarkup As New Dictionary(Of String, String)
    Private mBars As New List(Of RibbonBar)

    Public Sub New(ByVal app As Outlook.Application)
        ' Mono's KeysConverter throws when My.Settings saves a Keys value (Windows' does not); the
        ' enum's own converter stands in for it.
        System.ComponentModel.TypeDescriptor.AddAttributes(GetType(Keys), New System.ComponentModel.TypeConverterAttribute(GetType(System.ComponentModel.EnumConverter)))
        mApp = app
    End Sub

    Public ReadOnly Property Application As Outlook.Application
        Get
            Return mApp
        End Get
    End Property

    ''' <summary>The add-in (Folders_V1.ThisAddIn) once Start has run.</summary>
    Public ReadOnly Property AddIn As Object
        Get
            Return mAddIn
        End Get
    End Property

    ''' <summary>Construct, Initialize, CreateRibbonExtensibility, GetCustomUI for each ribbon, onLoad with the
    ''' host's IRibbonUI, InitializeDataBindings, FinishInitialization (the add-in's Startup runs here).</summary>
    Public Sub Start()
        mAddIn = New Folders_V1.ThisAddIn(New StandInFactory, Me)
        mAddIn.Initialize()
        mRibbon = mAddIn.CreateRibbonExtensibility()
        If mRibbon IsNot Nothing Then
            For Each id In RibbonIDs
                mMarkup(id) = mRibbon.GetCustomUI(id)
            Next
            For Each id In RibbonIDs
                If String.IsNullOrEmpty(mMarkup(id)) Then Continue For
                Dim onLoad = CStr(XDocument.Parse(mMarkup(id)).Root.Attribute("onLoad"))
                If onLoad IsNot Nothing Then mRibbon.GetType().GetMethod(onLoad).Invoke(mRibbon, New Object() {Me})
            Next
        End If
        mAddIn.InitializeDataBindings()
        mAddIn.FinishInitialization()
    End Sub

    ''' <summary>Outlook closes: the add-in's Shutdown runs.</summary>
    Public Sub Shutdown()
        mAddIn.OnShutdown()
    End Sub

    ''' <summary>A ribbon bar for a window, drawn from the markup the add-in gave for that ribbon.</summary>
    Public Function CreateRibbonBar(ByVal ribbonID As String) As RibbonBar
        Dim markup As String = Nothing
        mMarkup.TryGetValue(ribbonID, markup)
        Dim bar As New RibbonBar(mRibbon, markup)
        SyncLock mBars
            mBars.Add(bar)
        End SyncLock
        AddHandler bar.Disposed, Sub()
                                     SyncLock mBars
                                         mBars.Remove(bar)
                                     End SyncLock
                                 End Sub
        Return bar
    End Function

    Private Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
        If serviceType Is GetType(Outlook.Application) Then Return mApp
        Return Nothing
    End Function

    ''' <summary>May come from any thread: every open ribbon bar asks all its callbacks again on its own thread.</summary>
    Private Sub Invalidate() Implements IRibbonUI.Invalidate
        Dim bars As RibbonBar()
        SyncLock mBars
            bars = mBars.ToArray()
        End SyncLock
        For Each bar In bars
            Try
                If bar.IsHandleCreated AndAlso bar.InvokeRequired Then
                    bar.BeginInvoke(New MethodInvoker(AddressOf bar.Reload))
                ElseIf Not bar.IsDisposed Then
                    bar.Reload()
                End If
            Catch ex As InvalidOperationException
                ' the window closed meanwhile
            End Try
        Next
    End Sub
End Class
