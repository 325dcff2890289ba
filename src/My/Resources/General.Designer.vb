Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class General

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Folders_V1.General", GetType(General).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property Admin_EntryString() As String
            Get
                Return ResourceManager.GetString("Admin_EntryString", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Admin_Password() As String
            Get
                Return ResourceManager.GetString("Admin_Password", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LicenseKeyNotValid() As String
            Get
                Return ResourceManager.GetString("LicenseKeyNotValid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SaveLicenseFileName() As String
            Get
                Return ResourceManager.GetString("SaveLicenseFileName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StringAppName() As String
            Get
                Return ResourceManager.GetString("StringAppName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StringAppVersion() As String
            Get
                Return ResourceManager.GetString("StringAppVersion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StringIOFolder() As String
            Get
                Return ResourceManager.GetString("StringIOFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StringRibbonGroupFolder() As String
            Get
                Return ResourceManager.GetString("StringRibbonGroupFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Update_CheckLink() As String
            Get
                Return ResourceManager.GetString("Update_CheckLink", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Update_TempFileName() As String
            Get
                Return ResourceManager.GetString("Update_TempFileName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Update_VersionString() As String
            Get
                Return ResourceManager.GetString("Update_VersionString", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
