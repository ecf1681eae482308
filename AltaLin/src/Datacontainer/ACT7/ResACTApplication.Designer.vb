Option Strict Off
Option Explicit On

Imports System

Namespace Datacontainer.ACT7
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Class ResACTApplication
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResACTApplication", GetType(ResACTApplication).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please add the user &apos;{0}&apos; to the group &apos;{1}&apos; and start ACT! by Sage again.
        '''</summary>
        Friend Shared ReadOnly Property AddUserToSystemmonitoruser() As String
            Get
                Return ResourceManager.GetString("AddUserToSystemmonitoruser", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Can&apos;t open company list view.
        '''</summary>
        Friend Shared ReadOnly Property CantCreateCompanyLookup() As String
            Get
                Return ResourceManager.GetString("CantCreateCompanyLookup", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Can&apos;t open contact list view.
        '''</summary>
        Friend Shared ReadOnly Property CantCreateContactLookup() As String
            Get
                Return ResourceManager.GetString("CantCreateContactLookup", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Can&apos;t open group list view.
        '''</summary>
        Friend Shared ReadOnly Property CantCreateGroupLookup() As String
            Get
                Return ResourceManager.GetString("CantCreateGroupLookup", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Can&apos;t open opportunity list view.
        '''</summary>
        Friend Shared ReadOnly Property CantCreateOpportunityLookup() As String
            Get
                Return ResourceManager.GetString("CantCreateOpportunityLookup", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Can&apos;t find an ACT! Application for the current user.
        '''</summary>
        Friend Shared ReadOnly Property CantFindACTApplicationForCurrentUser() As String
            Get
                Return ResourceManager.GetString("CantFindACTApplicationForCurrentUser", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No ACT APplication is running.
        '''</summary>
        Friend Shared ReadOnly Property CantFindACTProcess() As String
            Get
                Return ResourceManager.GetString("CantFindACTProcess", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ACT!Remote is not loaded at the application.
        '''</summary>
        Friend Shared ReadOnly Property ErrorRemotePluginNotFound() As String
            Get
                Return ResourceManager.GetString("ErrorRemotePluginNotFound", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The ACT!Remote Plugin is not running..
        '''</summary>
        Friend Shared ReadOnly Property ErrorRemotePluginNotInUse() As String
            Get
                Return ResourceManager.GetString("ErrorRemotePluginNotInUse", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Whrend der Zugriff auf den ACT!-Process kam es zu dem Fehler:.
        '''</summary>
        Friend Shared ReadOnly Property ErrorWhileACTProcessAccess() As String
            Get
                Return ResourceManager.GetString("ErrorWhileACTProcessAccess", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Whrend des Zugriff zu ACT!Remote kam es zu folgendem Fehler:.
        '''</summary>
        Friend Shared ReadOnly Property ErrorWhileACTRemoteAccess() As String
            Get
                Return ResourceManager.GetString("ErrorWhileACTRemoteAccess", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fehler bei der Suche nach dem ACT-ProcessId: .
        '''</summary>
        Friend Shared ReadOnly Property ErrorWhileGetProcessID() As String
            Get
                Return ResourceManager.GetString("ErrorWhileGetProcessID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Whrend des Zugriffes auf die aktuell geffnete ACT!-Datenbank kam es zum Fehler: {0}.
        '''</summary>
        Friend Shared ReadOnly Property ErrorWhileValidatinCurrentACTDatabase() As String
            Get
                Return ResourceManager.GetString("ErrorWhileValidatinCurrentACTDatabase", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Während des Zugriffes auf die ACT!-Datenbank kam es zu folgendem Fehler {0}, Detail {1}.
        '''</summary>
        Friend Shared ReadOnly Property ErrorWhileWMIQuery() As String
            Get
                Return ResourceManager.GetString("ErrorWhileWMIQuery", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Es ist keine ACT!-Datenbank geffnet..
        '''</summary>
        Friend Shared ReadOnly Property NoACTDatabaseOpen() As String
            Get
                Return ResourceManager.GetString("NoACTDatabaseOpen", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to There is no ACT Installation..
        '''</summary>
        Friend Shared ReadOnly Property NoACTInstallationFound() As String
            Get
                Return ResourceManager.GetString("NoACTInstallationFound", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The ACT!Plugin is not running..
        '''</summary>
        Friend Shared ReadOnly Property NoACTPlugin() As String
            Get
                Return ResourceManager.GetString("NoACTPlugin", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Keine Verbindung zu ACT! mit Hilfe von ACT!Remote.
        '''</summary>
        Friend Shared ReadOnly Property NoACTRemoteConnection() As String
            Get
                Return ResourceManager.GetString("NoACTRemoteConnection", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to  No running ACT!.
        '''</summary>
        Friend Shared ReadOnly Property NoRunningACT() As String
            Get
                Return ResourceManager.GetString("NoRunningACT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The Script&apos;s will be executed in the companies list view. Plese change to the companies list view and start again.
        '''</summary>
        Friend Shared ReadOnly Property PleaseChangeToACTCompanyListView() As String
            Get
                Return ResourceManager.GetString("PleaseChangeToACTCompanyListView", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The Script&apos;s will be executed in the contacts list view. Plese change to the contacts list view and start again.
        '''</summary>
        Friend Shared ReadOnly Property PleaseChangeToACTContactListView() As String
            Get
                Return ResourceManager.GetString("PleaseChangeToACTContactListView", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The Script&apos;s will be executed in the groups list view. Plese change to the groups list view and start again.
        '''</summary>
        Friend Shared ReadOnly Property PleaseChangeToACTGroupListView() As String
            Get
                Return ResourceManager.GetString("PleaseChangeToACTGroupListView", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The Script&apos;s will be executed in the opportunities list view. Plese change to the opportunities list view and start again.
        '''</summary>
        Friend Shared ReadOnly Property PleaseChangeToACTOpportunityView() As String
            Get
                Return ResourceManager.GetString("PleaseChangeToACTOpportunityView", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Try to open a connection with the ACT!Remote Plugin..
        '''</summary>
        Friend Shared ReadOnly Property ShouldTryACTRemoteConnection() As String
            Get
                Return ResourceManager.GetString("ShouldTryACTRemoteConnection", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
