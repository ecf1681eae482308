' Wraps one Act framework session for bulk CRM work: logon, record access, deleting companies,
' activities and histories, reading one field from every record, and importing histories,
' activities and field values. Bulk methods loop over GUIDs, call a per-item method that clears
' and sets the inherited error state, count outcomes via HasAnError, and report to an optional
' protocol box and status panel. A test-mode flag, True from construction, gates the writes
' checked against it; a cancel flag set during message pumping stops several loops. Import methods
' share counters reset per call, and nested classes flatten lookup criteria trees.
Imports System.Text
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Activities
Imports Act.Shared.Collections
Imports System.Runtime.InteropServices
Imports AltaLin.Datacontainer
Imports System.Threading
Imports AltaLin.My.Resources
Imports Act.Framework.Lookups
Imports DalraRel.ACTRemote.Remote
Imports System.Reflection
Imports AltaLin.Util
Imports APDataObjects
Imports Microsoft.Win32

Namespace Datacontainer.ACT7
    ''' <summary> Wraps the ACT!7 Framework in one Component
    ''' </summary>
    Public Class ACTFrameworker
        Inherits BaseErrorMessage

#Region "private Members"

        ''' <summary>
        ''' Path of the PAD file used by the parameterless Connect; it stays empty until the
        ''' three-argument Connect stores one, and Connect refuses to run while it is empty.
        ''' </summary>
        Private m_sPADFile As String = String.Empty

        Private m_sUserName As String = String.Empty

        Private m_sUserPassword As String = String.Empty

        ''' <summary>
        ''' Optional protocol box; while it is Nothing, as after the parameterless constructor,
        ''' PrintProtocol writes nothing and every report line is dropped.
        ''' </summary>
        Private m_txbProtocol As System.Windows.Forms.RichTextBox = Nothing

        ''' <summary>
        ''' Optional status panel; PrintStatus does nothing while this is Nothing.
        ''' </summary>
        Private m_plStatus As System.Windows.Forms.StatusBarPanel = Nothing

        ''' <summary>
        ''' Starts as True, so a fresh instance only simulates: each write guarded by this flag is
        ''' skipped until TestMode is set to False or ImportData passes False.
        ''' </summary>
        Private m_bIsTestMode As Boolean = True

        ''' <summary>
        ''' Set by Cancel and polled inside SetAccessors, the GUID-array RemoveActivities overloads
        ''' and RemoveHistories; it can change mid-loop because PrintProtocol and PrintStatus call
        ''' Application.DoEvents, which lets a button handler that calls Cancel run.
        ''' </summary>
        Private m_bCancel As Boolean = False

        'ImportData
        Private m_lImportChangedValues As Integer
        ''' <summary>
        ''' Import counters and message shared by ImportHistory, ImportActivity, CreateNewRecord and
        ''' ImportData; each of those resets them through ClearImportMessage on entry, so they
        ''' describe only the last import call, and the field-level helpers add to them.
        ''' </summary>
        Private m_lImportErrors As Integer
        Private m_lImportNotChangedValues As Integer
        Private m_sImportErrorMessage As String

        ''' <summary>
        ''' The framework session; Nothing until a Connect creates it and again after Disconnect.
        ''' Many members use it without a check, so they need a prior successful Connect.
        ''' </summary>
        Private WithEvents m_ACTFramework As ActFramework
        ''' <summary>
        ''' Filled once per instance by a registry read during construction; FilterCountryCode
        ''' compares found dialing codes against it. It is 0 when the registry has no current
        ''' telephony location.
        ''' </summary>
        Private m_lCurrentCountryCode As Integer = GetCurrentCountryCode()

#End Region

#Region "Create"

        ''' <summary>
        ''' Starts with empty import counters and a cleared error state; no protocol or status
        ''' target is set, so this instance reports only through ErrorMessage and the import
        ''' properties.
        ''' </summary>
        Public Sub New()

            ClearImportMessage()
            ClearError()
        End Sub

        ''' <summary>
        ''' Chains to the parameterless constructor first so counters and error state are reset
        ''' before the controls are stored, then writes the first protocol line.
        ''' </summary>
        Public Sub New(ByVal Protocol As System.Windows.Forms.RichTextBox, ByVal Status As System.Windows.Forms.StatusBarPanel)

            Me.New()
            m_txbProtocol = Protocol
            m_plStatus = Status
            PrintProtocol(ResACTFrameworker.ACTFrameworkerInitialized)

        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Order matters: User is 0 and Team is 1, and SelectEntityAccess compares each list item's
        ''' ImageIndex against these values, so the dialog's image list must hold user and team
        ''' icons at those indexes.
        ''' </summary>
        Public Enum AccessorType
            User
            Team
        End Enum

        ''' <summary>
        ''' Selects which entity collection a method works on; most Select Case blocks handle these
        ''' four, and any other value leads to an error message or to no action, depending on the
        ''' method.
        ''' </summary>
        Public Enum DataDomain
            Contact
            Group
            Company
            Opportunity
        End Enum

        ''' <summary>
        ''' Only SucheErsetzen has a branch in getLookup; the other two values make getLookup return
        ''' Nothing.
        ''' </summary>
        Private Enum enmACTSuchModus
            SucheErsetzen
            SucheHinzufügen
            SucheEingrenzen
        End Enum

#End Region

#Region "Framework Wraper-Properties"

        ''' <summary>
        ''' Writes through to the same flag ImportData overwrites, so a later ImportData call
        ''' decides the mode for all following operations.
        ''' </summary>
        Public Property TestMode() As Boolean
            Get
                Return m_bIsTestMode
            End Get
            Set(ByVal value As Boolean)
                m_bIsTestMode = value
            End Set
        End Property

        ''' <summary>
        ''' Only sets the flag; it takes effect at the next check inside a loop that reads it, and
        ''' SetAccessors and the three-argument RemoveActivities and RemoveHistories clear it again
        ''' when they start.
        ''' </summary>
        Public Sub Cancel()

            m_bCancel = True

        End Sub

        ''' <summary>
        ''' Stores the PAD path and credentials in the fields and delegates to the parameterless
        ''' Connect, which leaves its errors in ErrorMessage without printing them to the protocol.
        ''' </summary>
        Public Sub Connect(ByVal PADFile As String, ByVal Username As String, ByVal Password As String)

            m_sPADFile = PADFile

            m_sUserName = Username

            m_sUserPassword = Password

            Connect()

        End Sub

        ''' <summary>
        ''' Logs on by host and database name instead of a PAD file. Any open session is closed
        ''' first; with WithLoginForm the dialog may replace the stored user name and password.
        ''' Failures set two errors and jump to endproc, which copies ErrorMessage into the
        ''' protocol; success prints the connected database, host and user.
        ''' </summary>
        Public Sub Connect(ByVal sDatabaseHost As String, ByVal sDatabaseName As String, ByVal sUsername As String, ByVal sPassword As String, ByVal WithLoginForm As Boolean)

            m_sUserName = sUsername

            m_sUserPassword = sPassword

            ClearError()

            If IsConnected Then

                Disconnect()

            End If

            If WithLoginForm Then

                Dim Form As New FormACTFrameworkerLogin(Me)

                With Form
                    .lbDatabaseInfo.Text = String.Format("Host: {0} Database: {1}", sDatabaseHost, sDatabaseName)
                    .txbUserName.Text = m_sUserName
                    .txbUserPassword.Text = m_sUserPassword
                    .ShowDialog()

                    ' Cancelling the dialog records the connection failure, then the cancel
                    ' reason, and closes any session before leaving through endproc.
                    If .DialogResult = System.Windows.Forms.DialogResult.Cancel Then

                        SetError(ResACTFrameworker.CantConnectToACTDatabase)

                        SetError(ResACTFrameworker.ProcedureCanceled)

                        Disconnect()

                        GoTo endproc

                    End If

                    ' Credentials typed in the dialog replace the ones passed in and stay in the
                    ' fields for later calls.
                    m_sUserName = .txbUserName.Text

                    m_sUserPassword = .txbUserPassword.Text

                End With

                Form = Nothing

            End If

            'hostname enthält möglicherweise Instanzname; nur host muss verbunden werden
            sDatabaseHost = sDatabaseHost.ToUpper.Replace("\ACT7", "")

            ' Before this status line the host was upper-cased and the text \ACT7 removed wherever
            ' it appears, so "server\act7" becomes "SERVER"; a host without that part only changes
            ' case.
            PrintStatus(ResACTFrameworker.StatusConnecting)

            Try

                ' Creating the framework object is kept apart from LogOn so the protocol can tell
                ' a framework that cannot be constructed from a logon that fails.
                m_ACTFramework = New ActFramework

            Catch ex As System.Exception

                SetError(ResACTFrameworker.CantConnectToACTDatabase)

                SetError(String.Concat(ResACTFrameworker.CantCreateACTFramework, vbCrLf, ex.Message))

                GoTo endproc

            End Try

            Try

                ' Exception type and message are both added to the error text, which endproc then
                ' prints.
                m_ACTFramework.LogOn(m_sUserName, m_sUserPassword, sDatabaseHost, sDatabaseName)

            Catch ex1 As System.Exception

                SetError(ResACTFrameworker.CantConnectToACTDatabase)

                SetError(String.Format(ResACTFrameworker.CantLogOnACTDatabase, sDatabaseName) & vbCrLf & ex1.GetType.ToString & ": " & ex1.Message)

                GoTo endproc

            End Try

            ' Reads database, host and display name back from the live session rather than echoing
            ' the arguments.
            PrintProtocol(String.Format(ResACTFrameworker.ProtocolConnected, m_ACTFramework.CurrentDatabase, m_ACTFramework.CurrentHost, m_ACTFramework.CurrentUser.DisplayName))

            Exit Sub

' Shared exit for every failure path of this overload; it prints whatever ErrorMessage holds at
' that point.
endproc:
            PrintProtocol(ErrorMessage)
        End Sub

        ''' <summary>
        ''' Connects with the PAD file and credentials already in the fields. An empty path or a
        ''' file that does not exist stops before any framework object is created; each failure
        ''' records a general and a specific error and returns, possibly leaving a framework object
        ''' that is not logged on.
        ''' </summary>
        Public Sub Connect()

            ClearError()

            If IsConnected Then

                Disconnect()

            End If

            PrintStatus(ResACTFrameworker.StatusConnecting)

            ' Only the length is checked here; a path of spaces passes on to the File.Exists test
            ' below.
            If m_sPADFile.Length = 0 Then

                SetError(ResACTFrameworker.CantConnectToACTDatabase)

                SetError(ResACTFrameworker.PADFileIsMissing)

                Exit Sub

            End If

            If Not IO.File.Exists(m_sPADFile) Then

                SetError(ResACTFrameworker.CantConnectToACTDatabase)

                SetError(String.Format(ResACTFrameworker.PADFileNotFound, m_sPADFile))

                Exit Sub

            End If

            Try

                m_ACTFramework = New ActFramework

            Catch ex As System.Exception

                SetError(ResACTFrameworker.CantConnectToACTDatabase)

                SetError(String.Concat(ResACTFrameworker.CantCreateACTFramework, vbCrLf, ex.Message))

                Exit Sub

            End Try

            Try

                ' This LogOn overload takes the PAD path first, unlike the host overload, which
                ' puts the credentials first.
                m_ACTFramework.LogOn(m_sPADFile, m_sUserName, m_sUserPassword)

            Catch ex As System.Exception

                SetError(ResACTFrameworker.CantConnectToACTDatabase)

                SetError(String.Concat(String.Format(ResACTFrameworker.CantLogOnACTDatabase, m_sPADFile), vbCrLf, ex.Message))

                Exit Sub

            End Try

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolConnected, m_ACTFramework.CurrentDatabase, m_ACTFramework.CurrentHost, m_ACTFramework.CurrentUser.DisplayName))

        End Sub

        ''' <summary>
        ''' LogOff runs only for a logged-on session; the reference is dropped in every case, so a
        ''' half-created framework from a failed Connect is discarded too.
        ''' </summary>
        Public Sub Disconnect()

            If IsConnected Then

                PrintStatus(ResACTFrameworker.StatusDisconnecting)

                m_ACTFramework.LogOff()

            End If

            m_ACTFramework = Nothing

        End Sub

        ''' <summary>
        ''' True only when connected, logged on, and the current user's role ID compares equal to
        ''' the framework's administrator role ID; every other state returns False rather than
        ''' throwing.
        ''' </summary>
        Public ReadOnly Property IsAdministrator() As Boolean
            Get

                If IsConnected Then

                    If m_ACTFramework.IsLoggedOn Then

                        If m_ACTFramework.CurrentUser.Role.RoleID.CompareTo(m_ACTFramework.Roles.Role_Administrator.RoleID) = 0 Then

                            Return True

                        End If

                    End If

                End If

                Return False

            End Get
        End Property

        ''' <summary>
        ''' Hashes the password with SHA-1 over its UTF-16 little-endian bytes and returns the 20
        ''' hash bytes as uppercase hexadecimal text.
        ''' </summary>
        Public Function GetEncodedPassword(ByVal Password As String) As String
            Dim oUnicode As New System.Text.UnicodeEncoding

            Dim Data() As Byte = oUnicode.GetBytes(Password)

            Dim sha1 As System.Security.Cryptography.SHA1 = New System.Security.Cryptography.SHA1CryptoServiceProvider

            Dim result() As Byte = sha1.ComputeHash(Data)

            Dim out As String = ""
            Dim i As Integer
            ' Each byte uses "{0:X}" without padding, so 0x0A becomes "A" and 0xFF becomes "FF";
            ' the result therefore has between 20 and 40 characters depending on the hash.
            For i = 0 To result.Length - 1
                out += String.Format("{0:X}", result(i))
            Next

            Return out
        End Function

        ''' <summary>
        ''' Empty string when not connected, so protocol headers still format without a session.
        ''' </summary>
        Public ReadOnly Property DatabaseName() As String
            Get

                If IsConnected Then

                    Return m_ACTFramework.CurrentDatabase

                End If

                Return ""
            End Get
        End Property

        ''' <summary>
        ''' Same pattern as DatabaseName: the live host from the session, or an empty string when
        ''' not connected.
        ''' </summary>
        Public ReadOnly Property HostName() As String
            Get

                If IsConnected Then

                    Return m_ACTFramework.CurrentHost

                End If

                Return ""
            End Get
        End Property


#End Region

#Region "Wraper-Methoden"


        ''' <summary>
        ''' False when no framework object exists or it reports not logged on; Connect uses this to
        ''' close a previous session first, and the read-only session properties use it to guard
        ''' their reads.
        ''' </summary>
        Public ReadOnly Property IsConnected() As Boolean
            Get

                If m_ACTFramework Is Nothing Then

                    Return False

                Else

                    If m_ACTFramework.IsLoggedOn Then

                        Return True

                    Else

                        Return False

                    End If

                End If

            End Get
        End Property

#End Region

#Region "EntityAccess"

        ''' <summary>
        ''' Applies one access choice to many records. The dialog from SelectEntityAccess runs
        ''' first; cancelling it ends the call before any protocol output. Each GUID goes through
        ''' SetAccessor, whose ClearError at its start makes HasAnError describe only that record,
        ''' so successes and failures are counted apart and each failure is printed with its running
        ''' number.
        ''' </summary>
        Public Sub SetAccessors(ByVal Domain As ACTFrameworker.DataDomain, ByVal DomainGuids() As System.Guid)

            Dim oEntityAccess As EntityAccess = SelectEntityAccess(Domain)

            'User hat Abbruch gedrückt
            If oEntityAccess Is Nothing Then Exit Sub

            ' Reset after the dialog, so a Cancel left over from an earlier run does not stop this
            ' one at the first record.
            m_bCancel = False

            ClearError()

            Dim lCount As Integer = DomainGuids.Length
            Dim lCurrentIndex As Integer = 0
            Dim lErrors As Integer = 0
            Dim StartTime As DateTime = Now()

            PrintProtocol("")

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolProcedure, ResACTFrameworker.ProcedureSettingAccessForEntity) & IIf(m_bIsTestMode, " - TEST !", ""))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolDatabase, DatabaseName))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolHost, HostName))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolStartTime, StartTime.ToString))

            Dim sDataDomain As String

            ' Only chooses the plural label for protocol lines; the actual per-domain branching
            ' happens in SetAccessor.
            Select Case Domain
                Case DataDomain.Contact
                    sDataDomain = ResACTFrameworker.Contacts
                Case DataDomain.Company
                    sDataDomain = ResACTFrameworker.Companies
                Case DataDomain.Group
                    sDataDomain = ResACTFrameworker.Groups
                Case DataDomain.Opportunity
                    sDataDomain = ResACTFrameworker.Opportunities
                Case Else
                    sDataDomain = "Unknwon"
            End Select

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountToChange, sDataDomain, lCount.ToString))

            Dim i As Integer
            ' With an empty DomainGuids array the loop body never runs and the summary reports
            ' zero changed and zero unchanged.
            For i = 0 To lCount - 1

                'Accessors werden auf die Guid bezogen, also bei meheren Versionen werden auch alle verändert.

                SetAccessor(Domain, DomainGuids(i), oEntityAccess)

                If Not HasAnError Then

                    lCurrentIndex += 1

                Else

                    lErrors += 1

                    ' Line breaks inside the error text are flattened to spaces so each failure
                    ' stays on one protocol line after its numbered header.
                    PrintProtocol(ControlChars.CrLf & String.Format("({0}) ", lErrors) & String.Format(ResACTFrameworker.ErrorWhileSettingAccessForEntities, DomainGuids(i).ToString) & ControlChars.CrLf & ErrorMessage.Replace(ControlChars.CrLf, " "))

                End If

                ' Shows i + 1 of lCount, so the third of ten records reads "(3/10)" whether or not
                ' it failed.
                PrintStatus(ResACTFrameworker.StatusSettingAccessForEntities & IIf(m_bIsTestMode, " (Test)", "") & String.Format(" ({0}/{1})", i + 1, lCount))

                ' Checked after the current record is finished, so a cancel never interrupts a
                ' record halfway.
                If m_bCancel Then

                    PrintProtocol(ResACTFrameworker.ProcedureCanceled)

                    Exit For

                End If

            Next

            PrintProtocol(ControlChars.CrLf)

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountChanged, sDataDomain, lCurrentIndex.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountNoChanged, sDataDomain, lErrors.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolDuration, Now.Subtract(StartTime).ToString))

            PrintStatus("")

        End Sub

        ''' <summary>
        ''' Handles one record: finds it by GUID in the collection for Domain, turns a private
        ''' record public, then either grants access to all users or sets the explicit accessor list
        ''' chosen in the dialog. ClearError runs first so the caller's HasAnError check reflects
        ''' this record alone; each failure sets an error and returns early.
        ''' </summary>
        Private Sub SetAccessor(ByVal Domain As ACTFrameworker.DataDomain, ByVal DomainGuid As System.Guid, ByVal oEntityAccess As EntityAccess)

            ClearError()

            Dim oEntity As MutableEntity

            Select Case Domain

                Case DataDomain.Contact

                    ' A one-element GUID array is passed and only the first entry of the returned
                    ' list is used; an empty or missing list is reported together with the note
                    ' that the record may be private to another user.
                    Dim oContactList As Act.Framework.Contacts.ContactList = m_ACTFramework.Contacts.GetContactsByID(Nothing, New Guid() {DomainGuid})

                    If oContactList Is Nothing OrElse oContactList.Count = 0 Then

                        SetError(String.Format(ResACTFrameworker.CantFindContactID, DomainGuid) & " " & ResACTFrameworker.CanBePrivateEntityFromOtherACTUser)

                        Exit Sub

                    Else

                        oEntity = oContactList(0)

                    End If

                Case DataDomain.Company

                    Dim oCompanyList As Act.Framework.Companies.CompanyList = m_ACTFramework.Companies.GetCompaniesByID(Nothing, New Guid() {DomainGuid})

                    If oCompanyList Is Nothing OrElse oCompanyList.Count = 0 Then

                        SetError(String.Format(ResACTFrameworker.CantFindCompanyID, DomainGuid) & " " & ResACTFrameworker.CanBePrivateEntityFromOtherACTUser)

                        Exit Sub

                    Else

                        oEntity = oCompanyList(0)

                    End If

                Case DataDomain.Group

                    Dim oGroupList As Act.Framework.Groups.GroupList = m_ACTFramework.Groups.GetGroupsByID(Nothing, New Guid() {DomainGuid})

                    If oGroupList Is Nothing OrElse oGroupList.Count = 0 Then

                        SetError(String.Format(ResACTFrameworker.CantFindGroupID, DomainGuid) & " " & ResACTFrameworker.CanBePrivateEntityFromOtherACTUser)

                        Exit Sub

                    Else

                        oEntity = oGroupList(0)

                    End If

                Case DataDomain.Opportunity

                    Dim oOpportunityList As Act.Framework.Opportunities.OpportunityList = m_ACTFramework.Opportunities.GetOpportunitiesByID(Nothing, New Guid() {DomainGuid})

                    If oOpportunityList Is Nothing OrElse oOpportunityList.Count = 0 Then

                        SetError(String.Format(ResACTFrameworker.CantFindOpportunityID, DomainGuid) & " " & ResACTFrameworker.CanBePrivateEntityFromOtherACTUser)

                        Exit Sub

                    Else

                        oEntity = oOpportunityList(0)

                    End If

                Case Else

                    SetError(String.Format(ResACTFrameworker.ErrorDataDomainNotSupported, Domain) & " " & ResACTFrameworker.CanBePrivateEntityFromOtherACTUser)

                    Exit Sub

            End Select

            'Private AccessType muss public gemacht werden

            If oEntity.AccessType = AccessType.Private Then

                ' Private records are switched to public and saved with Update before accessors
                ' are touched, and an exception here returns before the accessor step; in test
                ' mode the switch and the Update are skipped.
                Try

                    If Not m_bIsTestMode Then

                        oEntity.AccessType = AccessType.Public

                        oEntity.Update()

                    End If

                Catch ex As System.Exception

                    SetError(ResACTFrameworker.ErrorCantChangeAccessTypeFromPrivateToPublic)

                    Exit Sub

                End Try

            End If

            ' IsPublic comes from the dialog's public radio button; in that case the accessor
            ' lists in oEntityAccess stay empty and are not consulted.
            If oEntityAccess.IsPublic Then

                Try

                    Select Case Domain

                        Case DataDomain.Contact
                            m_ACTFramework.Contacts.SetAccessorAllUsers(oEntity)

                        Case DataDomain.Company
                            m_ACTFramework.Companies.SetAccessorAllUsers(oEntity)

                        Case DataDomain.Group
                            m_ACTFramework.Groups.SetAccessorAllUsers(oEntity)

                        Case DataDomain.Opportunity
                            m_ACTFramework.Opportunities.SetAccessorAllUsers(oEntity)

                    End Select

                Catch ex As System.Exception

                    SetError(ResACTFrameworker.ErrorCantSetAccessToAllUsers)

                    Exit Sub

                End Try

            Else

                ' Explicit access: the IDs gathered by EntityAccess.AccessorIDs are turned back
                ' into the collection's accessor objects and written to the record; each domain
                ' repeats the same steps on its own collection.
                Dim Accessors() As Act.Framework.MutableEntities.Accessor

                Select Case Domain

                    Case DataDomain.Contact

                        Accessors = m_ACTFramework.Contacts.GetAccessors(oEntityAccess.AccessorIDs)

                        ' In test mode the accessors are still looked up, but SetAccessors is not
                        ' called.
                        If Not m_bIsTestMode Then

                            Try

                                m_ACTFramework.Contacts.SetAccessors(oEntity, Accessors)

                            Catch ex As System.Exception

                                SetError(String.Format(ResACTFrameworker.ErrorWhileSettingAccessForEntities, oEntity.ID) & " " & ex.Message)

                            End Try

                        End If

                    Case DataDomain.Company

                        Accessors = m_ACTFramework.Companies.GetAccessors(oEntityAccess.AccessorIDs)

                        If Not m_bIsTestMode Then

                            Try

                                m_ACTFramework.Companies.SetAccessors(oEntity, Accessors)

                            Catch ex As System.Exception

                                SetError(String.Format(ResACTFrameworker.ErrorWhileSettingAccessForEntities, oEntity.ID) & " " & ex.Message)

                            End Try

                        End If

                    Case DataDomain.Group

                        Accessors = m_ACTFramework.Groups.GetAccessors(oEntityAccess.AccessorIDs)

                        If Not m_bIsTestMode Then

                            Try

                                m_ACTFramework.Groups.SetAccessors(oEntity, Accessors)

                            Catch ex As System.Exception

                                SetError(String.Format(ResACTFrameworker.ErrorWhileSettingAccessForEntities, oEntity.ID) & " " & ex.Message)

                            End Try

                        End If

                    Case DataDomain.Opportunity

                        Accessors = m_ACTFramework.Opportunities.GetAccessors(oEntityAccess.AccessorIDs)

                        If Not m_bIsTestMode Then

                            Try

                                m_ACTFramework.Opportunities.SetAccessors(oEntity, Accessors)

                            Catch ex As System.Exception

                                SetError(String.Format(ResACTFrameworker.ErrorWhileSettingAccessForEntities, oEntity.ID) & " " & ex.Message)

                            End Try

                        End If

                End Select

            End If

        End Sub

        ''' <summary>
        ''' Holds the choices made in the access dialog: whether access is public and, if not, the
        ''' user and team accessors that were listed.
        ''' </summary>
        Private Class EntityAccess
            ''' <summary>
            ''' Default True matches the public case; SelectEntityAccess overwrites it from the
            ''' radio button.
            ''' </summary>
            Public IsPublic As Boolean = True
            Private m_UserList As New List(Of Accessor)
            Private m_TeamList As New List(Of Accessor)
            Public ReadOnly Property UserList() As List(Of Accessor)
                Get
                    Return m_UserList
                End Get
            End Property
            Public ReadOnly Property TeamList() As List(Of Accessor)
                Get
                    Return m_TeamList
                End Get
            End Property
            ''' <summary>
            ''' Builds one GUID array with all user IDs first, then all team IDs; with two users and
            ''' one team the result has three entries, the team at index 2.
            ''' </summary>
            Public ReadOnly Property AccessorIDs() As System.Guid()
                Get
                    ' The upper bound is the total count minus one, so with no users and no teams
                    ' this declares a zero-length array rather than failing.
                    Dim IDArray(m_UserList.Count + m_TeamList.Count - 1) As System.Guid
                    Dim n As Integer
                    Dim TotalCount As Integer = 0
                    For n = 0 To m_UserList.Count - 1
                        IDArray(TotalCount) = GetIDFromAccessor(m_UserList(n))
                        TotalCount += 1
                    Next
                    For n = 0 To m_TeamList.Count - 1
                        IDArray(TotalCount) = GetIDFromAccessor(m_TeamList(n))
                        TotalCount += 1
                    Next
                    Return IDArray
                End Get
            End Property

            ''' <summary>
            ''' Reads the accessor's GUID by reflection, looking up a member named "guid" on the
            ''' runtime type: first as a field, then as a property, with binding flags that accept
            ''' any visibility, static or instance, and any casing.
            ''' </summary>
            Private Function GetIDFromAccessor(ByVal oAccessor As Act.Framework.MutableEntities.Accessor) As System.Guid
                'Wegen ACT! V11
                Dim oFieldInfo As System.Reflection.FieldInfo = oAccessor.GetType.GetField("guid", System.Reflection.BindingFlags.NonPublic Or _
                                                                                      System.Reflection.BindingFlags.Instance Or _
                                                                                      System.Reflection.BindingFlags.IgnoreCase Or _
                                                                                      System.Reflection.BindingFlags.Public Or _
                                                                                      System.Reflection.BindingFlags.Static)
                ' A field that exists and holds a value wins; otherwise the property attempt
                ' follows.
                If Not oFieldInfo Is Nothing Then
                    Dim uValue As Object = oFieldInfo.GetValue(oAccessor)
                    If Not uValue Is Nothing Then Return CType(uValue, System.Guid)
                End If

                'Wegen ACT! V12
                Dim oPropertyInfo As System.Reflection.PropertyInfo = oAccessor.GetType.GetProperty("guid", System.Reflection.BindingFlags.NonPublic Or _
                                                                                      System.Reflection.BindingFlags.Instance Or _
                                                                                      System.Reflection.BindingFlags.IgnoreCase Or _
                                                                                      System.Reflection.BindingFlags.Public Or _
                                                                                      System.Reflection.BindingFlags.Static)
                If Not oPropertyInfo Is Nothing Then
                    Dim uValue As Object = oPropertyInfo.GetValue(oAccessor, New Object() {})
                    If Not uValue Is Nothing Then Return CType(uValue, System.Guid)
                End If

                ' Reached only when neither lookup produced a value; the message box names the
                ' accessor so the user can see which one failed.
                MsgBox(String.Format("Es konnte nicht die GUID vom Accessor '{0}' bestimmt werden. Die Methode GetIDFromAccessor ist fehlgeschlagen.", oAccessor.Name))

            End Function

        End Class

        ''' <summary>
        ''' Shows the access dialog filled with every accessor of the chosen collection and turns
        ''' its result into an EntityAccess. Cancel returns Nothing, which SetAccessors treats as
        ''' the user aborting.
        ''' </summary>
        Private Function SelectEntityAccess(ByVal Domain As ACTFrameworker.DataDomain) As EntityAccess

            Dim oForm As New FormACTFrameworkerAccessSettings(Me)

            Select Case Domain

                Case DataDomain.Contact

                    ' Each branch passes the whole framework and the collection's full accessor
                    ' list; a DataDomain outside these four leaves the lists uninitialised before
                    ' the dialog opens.
                    oForm.InitAccessLists(m_ACTFramework, m_ACTFramework.Contacts.GetAccessors)

                Case DataDomain.Company

                    oForm.InitAccessLists(m_ACTFramework, m_ACTFramework.Companies.GetAccessors)

                Case DataDomain.Group

                    oForm.InitAccessLists(m_ACTFramework, m_ACTFramework.Groups.GetAccessors)

                Case DataDomain.Opportunity

                    oForm.InitAccessLists(m_ACTFramework, m_ACTFramework.Opportunities.GetAccessors)

            End Select

            If oForm.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Return Nothing

            Dim oAccess As New EntityAccess

            oAccess.IsPublic = oForm.RadioButtonSetPublicAccess.Checked

            If Not oAccess.IsPublic Then

                Dim oListViewItem As System.Windows.Forms.ListViewItem

                For Each oListViewItem In oForm.ListViewAccessor.Items

                    ' ImageIndex 0 maps to AccessorType.User and 1 to AccessorType.Team; items
                    ' with any other index are ignored and never reach the accessor lists.
                    Select Case oListViewItem.ImageIndex

                        Case AccessorType.User

                            ' The item's Tag must hold an Accessor; CType throws if it holds
                            ' anything else.
                            oAccess.UserList.Add(CType(oListViewItem.Tag, Act.Framework.MutableEntities.Accessor))

                        Case AccessorType.Team

                            oAccess.TeamList.Add(CType(oListViewItem.Tag, Act.Framework.MutableEntities.Accessor))

                    End Select

                Next

            End If

            Return oAccess

        End Function

#End Region

#Region "GetListOfFieldValues"

        ''' <summary>
        ''' Pairs a record GUID with one field value; GetAllValuesOfMainEntityField returns a list
        ''' of these.
        ''' </summary>
        Public Class IDValuePair
            Private m_oID As System.Guid
            Private m_oValue As Object
            ''' <summary>
            ''' Without arguments the pair gets a freshly generated GUID and a Nothing value.
            ''' </summary>
            Public Sub New()
                m_oID = System.Guid.NewGuid
                m_oValue = Nothing
            End Sub
            Public Sub New(ByVal ID As System.Guid, ByVal Value As Object)
                m_oID = ID
                m_oValue = Value
            End Sub
            Public ReadOnly Property ID() As System.Guid
                Get
                    Return m_oID
                End Get
            End Property
            Public ReadOnly Property Value() As Object
                Get
                    Return m_oValue
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Reads one field from every record of a domain and returns pairs of record GUID and
        ''' value. If FieldDisplayName names the domain's key field, the record ID itself becomes
        ''' the value; otherwise the field descriptor is looked up by display name. Errors stop the
        ''' work and return what was collected so far.
        ''' </summary>
        Public Function GetAllValuesOfMainEntityField(ByVal ACTDomain As ACTFrameworker.DataDomain, ByVal FieldDisplayName As String) As List(Of ACTFrameworker.IDValuePair)
            Dim lCount As Integer
            Dim i As Integer
            Dim oEntity As MutableEntity
            Dim oEntityFieldDescriptor As MutableEntityFieldDescriptor = Nothing
            Dim oEntityList As MutableEntityList
            Dim oListOfFieldValues As List(Of ACTFrameworker.IDValuePair) = Nothing

            ClearError()

            ' Created before any early exit, so callers always receive a list, possibly empty,
            ' never Nothing.
            oListOfFieldValues = New List(Of ACTFrameworker.IDValuePair)

            ' The key field name for each domain comes from a resource and is compared ignoring
            ' case.
            Dim bIsEntityIDField As Boolean = IsEntityIDField(ACTDomain, FieldDisplayName)

            If Not bIsEntityIDField Then

                'Den entsprechenden DescriptorValue des Feldes bestimmen

                oEntityFieldDescriptor = GetFieldFromDisplayName(FieldDisplayName, ACTDomain)

                ' GetFieldFromDisplayName sets an error only for an unsupported domain; a display
                ' name that simply does not exist returns Nothing and is reported by the next
                ' check.
                If HasAnError Then

                    GoTo endproc

                End If

                If oEntityFieldDescriptor Is Nothing Then

                    SetError(String.Format(ResACTFrameworker.CantFindField, FieldDisplayName))

                    GoTo endproc

                End If

            End If

            oEntityList = GetEntityListFromDataDomain(ACTDomain)

            ' Or evaluates both sides; both are plain reads here, so no short-circuit is needed.
            If HasAnError Or oEntityList Is Nothing Then GoTo endproc

            lCount = oEntityList.Count

            'Das Kontroll durchlaufen und die Werte des entsprechenden Feldes festhalten.. 

            For i = 0 To lCount - 1

                oEntity = oEntityList.GetMutableEntity(i)

                If bIsEntityIDField Then

                    oListOfFieldValues.Add(New IDValuePair(oEntity.ID, oEntity.ID))

                Else

                    oListOfFieldValues.Add(New IDValuePair(oEntity.ID, oEntityFieldDescriptor.GetValue(oEntity)))

                End If

                ' Progress is shown at indexes 0, 125, 250 and so on; DoEvents at the same points
                ' keeps the window responsive without pumping messages for every record.
                If i Mod 125 = 0 Then

                    PrintStatus(String.Format(ResACTFrameworker.StatusReadingDataFromField, FieldDisplayName, ACTDomain.ToString, i, lCount))

                    System.Windows.Forms.Application.DoEvents()

                End If

            Next

            ' The status is cleared only on the normal path; error exits jump past it and leave
            ' the last progress text visible.
            PrintStatus(String.Empty)

endproc:
            Return oListOfFieldValues

        End Function

        ''' <summary>
        ''' Returns the unfiltered list of all records in the domain, passing Nothing for the first
        ''' argument of each Get call; an unsupported domain sets an error and returns Nothing.
        ''' </summary>
        Private Function GetEntityListFromDataDomain(ByVal ACTDomain As ACTFrameworker.DataDomain) As MutableEntityList

            Select Case ACTDomain

                Case DataDomain.Contact

                    Return m_ACTFramework.Contacts.GetContacts(Nothing)

                Case DataDomain.Company

                    Return m_ACTFramework.Companies.GetCompanies(Nothing)

                Case DataDomain.Opportunity

                    Return m_ACTFramework.Opportunities.GetOpportunities(Nothing)

                Case DataDomain.Group

                    Return m_ACTFramework.Groups.GetGroups(Nothing)

                Case Else

                    SetError(String.Format("Bad ACT! DataDoamin '{0}'.", ACTDomain))

            End Select

            Return Nothing

        End Function

        ''' <summary>
        ''' Tells whether a field name refers to the record itself rather than to a column; the
        ''' comparison ignores case and the expected name per domain comes from ResACTDomain.
        ''' </summary>
        Private Function IsEntityIDField(ByVal ACTDomain As ACTFrameworker.DataDomain, ByVal sFieldName As String) As Boolean

            Select Case ACTDomain

                Case DataDomain.Contact

                    Return String.Compare(sFieldName, ResACTDomain.kfContact, True) = 0

                Case DataDomain.Company

                    Return String.Compare(sFieldName, ResACTDomain.kfCompany, True) = 0

                Case DataDomain.Opportunity

                    Return String.Compare(sFieldName, ResACTDomain.kfOpportunity, True) = 0

                Case DataDomain.Group

                    Return String.Compare(sFieldName, ResACTDomain.kfGroup, True) = 0

                Case Else

                    SetError(String.Format("Bad ACT! DataDoamin '{0}'.", ACTDomain))

            End Select

            Return False

        End Function

#End Region

#Region "Read"

        ''' <summary>
        ''' Maps each company field descriptor to a FieldItem of internal name and display name, in
        ''' descriptor order; Nothing when not connected.
        ''' </summary>
        Public ReadOnly Property CompanyFields() As FieldItem()
            Get
                If IsConnected Then

                    ' GetLength(0) of the descriptor array gives the count, and FieldItems is
                    ' sized to match, so index i in both refers to the same field.
                    Dim iLength As Integer = m_ACTFramework.Companies.GetCompanyFieldDescriptors.GetLength(0)
                    Dim FieldItems(iLength - 1) As FieldItem
                    For i As Integer = 0 To iLength - 1
                        Dim oCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = CType(m_ACTFramework.Companies.GetCompanyFieldDescriptors.GetValue(i), Act.Framework.Companies.CompanyFieldDescriptor)
                        FieldItems(i) = New FieldItem(oCompanyFieldDescriptor.Name, oCompanyFieldDescriptor.DisplayName)
                    Next
                    Return FieldItems
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Empty body: the Disconnect event changes no state here, and IsConnected asks the
        ''' framework on every call instead of tracking the event.
        ''' </summary>
        Private Sub m_ACTFramework_Disconnect(ByVal sender As Object, ByVal e As Act.Framework.ConnectionEventArgs) Handles m_ACTFramework.Disconnect
        End Sub

#End Region

#Region "DeleteCompany"
        ''' <summary>
        ''' Deletes one company by GUID, skipping the delete in test mode. ClearError at the start
        ''' lets RemoveCompanies read HasAnError per company; a missing connection, a Nothing list
        ''' and a failed delete each set an error naming the GUID.
        ''' </summary>
        Public Sub RemoveCompany(ByVal CompanyGuid As System.Guid)

            Dim oCompanyGuids(0) As System.Guid

            ClearError()

            If Not IsConnected Then

                SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingCompanyID, CompanyGuid.ToString) & ControlChars.CrLf & ResACTFrameworker.NoDatabaseConnection)

                Exit Sub

            End If

            oCompanyGuids(0) = CompanyGuid

            Dim oCompanyList As Act.Framework.Companies.CompanyList

            oCompanyList = m_ACTFramework.Companies.GetCompaniesByID(Nothing, oCompanyGuids)

            If oCompanyList Is Nothing Then

                SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingCompanyID, CompanyGuid.ToString) & ControlChars.CrLf & String.Format(ResACTFrameworker.CantFindCompanyID, CompanyGuid.ToString))

                Exit Sub

            End If

            Try

                ' In test mode the lookup above still runs, so a Nothing result is still reported;
                ' only DeleteCompany is skipped.
                If Not m_bIsTestMode Then

                    m_ACTFramework.Companies.DeleteCompany(CType(oCompanyList(0), Act.Framework.Companies.Company))

                End If

            Catch ex As System.Exception

                SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingCompanyID, CompanyGuid.ToString) & ControlChars.CrLf & ex.Message)

                Exit Sub

            End Try
        End Sub

        ''' <summary>
        ''' Deletes companies given as parallel arrays: aCompanyName(n) labels the protocol line for
        ''' aCompanyGuid(n), so the name array needs at least as many entries as the GUID array.
        ''' Prints a header, each failure, the deleted and not-deleted counts and the elapsed time.
        ''' </summary>
        Public Sub RemoveCompanies(ByVal aCompanyGuid() As System.Guid, ByVal aCompanyName() As String)

            ClearError()

            Dim lCount As Integer = aCompanyGuid.Length
            Dim lCurrentIndex As Integer = 0
            Dim lErrors As Integer = 0
            Dim StartTime As DateTime = Now()

            PrintProtocol("")

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolProcedure, ResACTFrameworker.ProcedureDeletingCompanies) & IIf(m_bIsTestMode, " - TEST !", ""))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolDatabase, DatabaseName))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolHost, HostName))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolStartTime, StartTime.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountToDelete, ResACTFrameworker.Companies, lCount.ToString))

            Dim n As Integer
            For n = 0 To lCount - 1

                ' RemoveCompany clears the error state itself, so HasAnError below reflects only
                ' this company.
                RemoveCompany(aCompanyGuid(n))

                If Not HasAnError Then

                    lCurrentIndex += 1

                Else

                    lErrors += 1

                    ' This loop reads no cancel flag, so it runs through the whole array.
                    PrintProtocol(String.Format(ResACTFrameworker.ErrorWhileDeletingCompany, aCompanyName(n)) & ControlChars.CrLf & ErrorMessage)

                End If

                PrintStatus(ResACTFrameworker.StatusRemovingCompanies & IIf(m_bIsTestMode, " (Test)", "") & String.Format(" ({0}/{1})", n + 1, lCount))

            Next

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountDeleted, ResACTFrameworker.Companies, lCurrentIndex.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountNotDeleted, ResACTFrameworker.Companies, lErrors.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolDuration, Now.Subtract(StartTime).ToString))

            PrintStatus("")

        End Sub

        ''' <summary>
        ''' Deletes every company whose field equals CriteriaValue. It resolves the descriptor by
        ''' the field's internal name, builds a one-item equals criterion, runs a replace lookup
        ''' over companies, collects IDs and names, and hands them to the array overload, which
        ''' prints the protocol. Each setup failure sets an error and returns before anything is
        ''' deleted.
        ''' </summary>
        Public Sub RemoveCompanies(ByVal CompanyField As FieldItem, ByVal CriteriaValue As String)

            ClearError()

            PrintStatus(ResACTFrameworker.StatusLookingUpCompanies & IIf(m_bIsTestMode, "(Test)", ""))

            Dim oCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
            Try

                oCompanyFieldDescriptor = m_ACTFramework.Companies.GetCompanyFieldDescriptor(CompanyField.Name)

            Catch ex As System.Exception

                SetError(String.Format(ResACTFrameworker.CantFindField, CompanyField.DisplayName) & ControlChars.CrLf & ex.Message)

                Exit Sub

            End Try

            Dim oSortCriteria(0) As Act.Shared.Collections.SortCriteria

            oSortCriteria(0) = New Act.Shared.Collections.SortCriteria(oCompanyFieldDescriptor, System.ComponentModel.ListSortDirection.Ascending)

            Dim oLookupCriteriaItem As LookupCriteriaUnit
            Try

                ' The single-string constructor creates one item with OperatorEnum.Equals, so
                ' buildLookupCriteria later yields exactly one criterion carrying And, with one
                ' opening and one closing parenthesis.
                oLookupCriteriaItem = New LookupCriteriaUnit( _
                                           CriteriaValue, _
                                           OperatorEnum.Equals, _
                                           oCompanyFieldDescriptor)

            Catch ex As System.Exception

                SetError(String.Format(ResACTFrameworker.CantCreateObject, "LookupCriteria") & ControlChars.CrLf & ex.Message)

                Exit Sub

            End Try

            Dim oACTLookup As Lookup
            Try

                ' SucheErsetzen on Company maps to LookupCompaniesReplace in getLookup.
                oACTLookup = getLookup(DataDomain.Company, enmACTSuchModus.SucheErsetzen, oLookupCriteriaItem.buildLookupCriteria(m_ACTFramework))

            Catch ex As System.Exception

                SetError(String.Format(ResACTFrameworker.CantCreateObject, "ACTLookup") & ControlChars.CrLf & ex.Message)

                Exit Sub

            End Try

            Dim oCompanyList As Act.Framework.Companies.CompanyList
            Try

                ' getListFromLookup calls GetCompanies because the lookup's runtime type name is
                ' the company lookup.
                oCompanyList = CType(getListFromLookup(oACTLookup), Act.Framework.Companies.CompanyList)

            Catch ex As Exception

                SetError(String.Concat(ResACTFrameworker.CantCreateACTLookup, ControlChars.CrLf, ex.Message))

                Exit Sub

            End Try

            Dim lCount As Integer = oCompanyList.Count

            ' An empty match ends the call quietly: no protocol header and no counts are printed.
            If oCompanyList.Count = 0 Then Exit Sub

            Dim aIDs(lCount - 1) As System.Guid
            Dim aNames(lCount - 1) As String

            For i As Integer = 0 To lCount - 1

                aIDs(i) = oCompanyList(i).ID

                aNames(i) = oCompanyList(i).Name

                ' This status counts through the collected IDs, not deletions; the array overload
                ' reports deletion progress afterwards.
                PrintStatus(ResACTFrameworker.StatusLookingUpCompanies & IIf(m_bIsTestMode, " (Test)", "") & String.Format(" ({0}/{1})", i + 1, lCount))

            Next

            RemoveCompanies(aIDs, aNames)

            oCompanyList = Nothing
            oACTLookup = Nothing
            oLookupCriteriaItem = Nothing
            oCompanyFieldDescriptor = Nothing

        End Sub


#End Region

#Region "Activities"

        ''' <summary>
        ''' Counts how many activities in a date range have each of several flags and prints the
        ''' totals; nothing is changed. A failed list fetch prints the error and stops.
        ''' </summary>
        Public Sub SearchActivities(ByVal StartDate As DateTime, ByVal EndDate As DateTime)

            Dim lLogCount As Integer = 0

            Dim lIsCleared As Integer = 0
            Dim lIsDeleted As Integer = 0
            Dim lIsRecurEndless As Integer = 0
            Dim lIsRecurringEvent As Integer = 0
            Dim lIsFirstOccurrence As Integer = 0
            Dim lIsPrivate As Integer = 0
            Dim lIsEvent As Integer = 0
            Dim lExistInDB As Integer = 0
            Dim lHasExternalID As Integer = 0
            Dim lHasRecurFreq As Integer = 0
            Dim lEndDateEqualRecurEndDate As Integer = 0


            ClearError()

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolSearchingActivitiesBetween, StartDate.ToString, EndDate.ToString))

            ' GetActivityList reports failure only through the error state and a Nothing result,
            ' so HasAnError must be checked before oActivityList is used.
            Dim oActivityList As Act.Framework.Activities.ActivityList = GetActivityList(StartDate, EndDate)

            If HasAnError Then

                PrintProtocol(ErrorMessage)

                Exit Sub

            End If

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountOfActivities, oActivityList.Count.ToString))

            Dim oActivity As Act.Framework.Activities.Activity
            For Each oActivity In oActivityList

                lLogCount += 1

                If oActivity.IsCleared Then
                    lIsCleared += 1
                End If
                If oActivity.IsDeleted Then
                    lIsDeleted += 1
                End If
                If oActivity.IsRecurEndless Then
                    lIsRecurEndless += 1
                End If
                If oActivity.IsRecurringEvent Then
                    lIsRecurringEvent += 1
                End If
                If oActivity.IsFirstOccurrence Then
                    lIsFirstOccurrence += 1
                End If
                If oActivity.IsPrivate Then
                    lIsPrivate += 1
                End If
                If oActivity.IsEvent Then
                    lIsEvent += 1
                End If
                If oActivity.ExistsInDB Then
                    lExistInDB += 1
                End If
                ' ExternalId.Length is read directly, so this count requires ExternalId to be a
                ' string that is never Nothing.
                If oActivity.ExternalId.Length <> 0 Then
                    lHasExternalID += 1
                End If
                If oActivity.RecurFreq > 0 Then
                    lHasRecurFreq += 1
                End If
                ' Counts activities whose EndTime equals RecurEndDate exactly, to the tick; the
                ' same comparison drives a filter in the date-range RemoveActivities.
                If oActivity.EndTime = oActivity.RecurEndDate Then
                    lEndDateEqualRecurEndDate += 1
                End If

                ' Status every 100 activities, at the 100th, 200th and so on, since lLogCount is
                ' raised before this test.
                If lLogCount Mod 100 = 0 Then

                    PrintStatus(String.Format(ResACTFrameworker.StatusProcessingActivities, lLogCount.ToString, oActivityList.Count.ToString))

                End If

            Next

            PrintProtocol( _
                String.Format( _
                "Davon sind:" & vbCrLf & _
                "{0}" & vbTab & "Cleared" & vbCrLf & _
                "{1}" & vbTab & "Deleted" & vbCrLf & _
                "{2}" & vbTab & "RecurEndless" & vbCrLf & _
                "{3}" & vbTab & "RecurringEvent" & vbCrLf & _
                "{4}" & vbTab & "IsFirstOccurrence" & vbCrLf & _
                "{5}" & vbTab & "IsPrivate" & vbCrLf & _
                "{6}" & vbTab & "IsGlobal" & vbCrLf & _
                "{7}" & vbTab & "ExistInDB" & vbCrLf & _
                "{8}" & vbTab & "ExternalID" & vbCrLf & _
                "{9}" & vbTab & "HasRecurFreq" & vbCrLf & _
                "{10}" & vbTab & "EndDate=RecurEndDate" & vbCrLf & _
                "- - - - - - - - - - - - - - - - - - ", _
                lIsCleared, _
                lIsDeleted, _
                lIsRecurEndless, _
                lIsRecurringEvent, _
                lIsFirstOccurrence, _
                lIsPrivate, _
                lIsEvent, _
                lExistInDB, _
                lHasExternalID, _
                lHasRecurFreq, _
                lEndDateEqualRecurEndDate))

            PrintStatus(String.Empty)

        End Sub

        ''' <summary>
        ''' Deletes activities in a date range that match all five flag filters exactly. Outside
        ''' test mode the user confirms once in a message box, and answering No ends the call before
        ''' anything is touched. Matching activities go to the private RemoveActivity, and the
        ''' protocol gets the deleted count, worded apart for test mode, and the error count.
        ''' </summary>
        Public Sub RemoveActivities(ByVal StartDate As DateTime, ByVal EndDate As DateTime, ByVal bIsCleared As Boolean, ByVal bIsRecurEndless As Boolean, ByVal bIsFirstOccurrence As Boolean, ByVal bHasRecurFreq As Boolean, ByVal bEndDateEqualRecurEndDate As Boolean, ByVal bDeleteAll As Boolean)

            Dim lLogCount As Integer = 0

            Dim lFound As Integer
            Dim lDeleted As Integer = 0
            Dim lDeletedErrors As Integer = 0

            ClearError()

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolSearchingActivitiesBetween, StartDate.ToString, EndDate.ToString))

            Dim oActivityList As Act.Framework.Activities.ActivityList = GetActivityList(StartDate, EndDate)

            If HasAnError Then

                PrintProtocol(ErrorMessage)

                Exit Sub

            End If

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountOfActivities, oActivityList.Count.ToString))

            If Not m_bIsTestMode Then

                If MsgBox(ResACTFrameworker.MsgShureToDeleteActivities & vbCrLf & ResACTFrameworker.MsgNoUndoForThisProcess, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub

            End If

            Dim oActivity As Act.Framework.Activities.Activity
            For Each oActivity In oActivityList

                lLogCount += 1

                ' Every condition must hold: each flag equals its parameter, RecurFreq > 0 equals
                ' bHasRecurFreq, and the Xor term is False when the date equality and
                ' bEndDateEqualRecurEndDate agree. Example: equal dates with True passes, equal
                ' dates with False fails. And evaluates all terms without short-circuiting.
                If oActivity.IsCleared = bIsCleared And _
                   oActivity.IsFirstOccurrence = bIsFirstOccurrence And _
                   oActivity.IsRecurEndless = bIsRecurEndless And _
                   (oActivity.RecurFreq > 0) = bHasRecurFreq And _
                   Not (oActivity.EndTime = oActivity.RecurEndDate Xor bEndDateEqualRecurEndDate) Then

                    lFound += 1

                    ' The Boolean result is ignored here; success is judged from the error state
                    ' instead.
                    RemoveActivity(oActivity, bDeleteAll)

                    If HasAnError Then

                        lDeletedErrors += 1

                        PrintProtocol(ErrorMessage)

                    Else

                        lDeleted += 1

                    End If

                End If

                ' Status updates on every activity, showing scanned, total and deleted counts.
                PrintStatus(String.Format(ResACTFrameworker.StatusDeletingActivities, lLogCount.ToString, oActivityList.Count.ToString, lDeleted.ToString))

            Next
            If m_bIsTestMode Then
                PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountOfDeletedActivitiesTestMode, lDeleted.ToString))
            Else
                PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountOfDeletedActivities, lDeleted.ToString))
            End If

            If lDeletedErrors > 0 Then

                PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountOfErrorsWhileDeleting, lDeletedErrors.ToString))

            End If

            PrintProtocol("- - - - - - - - - - - - - - - - - - ")

            PrintStatus("")

        End Sub

        ''' <summary>
        ''' Deletes activities by GUID, passing DeleteAll through to RemoveActivity for each.
        ''' Counts, protocol lines and status mirror the other bulk removals, and the loop stops
        ''' after the current activity when m_bCancel is set.
        ''' </summary>
        Public Sub RemoveActivities(ByVal Activities() As System.Guid, ByVal DeleteAll As Boolean)

            ClearError()

            Dim lCount As Integer = Activities.Length
            Dim lCurrentIndex As Integer = 0
            Dim lErrors As Integer = 0
            Dim StartTime As DateTime = Now()

            PrintProtocol(String.Empty)

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolProcedure, ResACTFrameworker.ProcedureDeletingActivities) & IIf(m_bIsTestMode, " - TEST !", ""))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolDatabase, DatabaseName))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolHost, HostName))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolStartTime, StartTime.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountToDelete, ResACTFrameworker.Activities, lCount.ToString))

            For i As Integer = 0 To lCount - 1

                ' The public GUID overload of RemoveActivity clears the error state at its start,
                ' so each iteration judges only its own activity.
                RemoveActivity(Activities(i), DeleteAll)

                If Not HasAnError Then

                    lCurrentIndex += 1

                Else

                    lErrors += 1

                    PrintProtocol(ControlChars.CrLf & String.Format("({0}) ", lErrors) & String.Format(ResACTFrameworker.ErrorWhileDeletingActivity, Activities(i).ToString) & ControlChars.CrLf & ErrorMessage)

                End If

                PrintStatus(ResACTFrameworker.StatusDeletingActivities & IIf(m_bIsTestMode, " (Test)", "") & String.Format(" ({0}/{1})", i + 1, lCount))

                If m_bCancel Then

                    PrintProtocol(ResACTFrameworker.ProcedureCanceled)

                    Exit For

                End If

            Next

            PrintProtocol(String.Empty)

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountDeleted, ResACTFrameworker.Activities, lCurrentIndex.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountNotDeleted, ResACTFrameworker.Activities, lErrors.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolDuration, Now.Subtract(StartTime).ToString))

            PrintStatus("")

        End Sub

        ''' <summary>
        ''' Deletes activities by GUID with DeleteAll always True, with the same counting and
        ''' protocol as the two-argument overload; m_bCancel is reset first so only a cancel during
        ''' this run stops the loop.
        ''' </summary>
        Public Sub RemoveActivities(ByVal ActivityGuids() As System.Guid, ByVal Domain As ACTFrameworker.DataDomain, ByVal DomainGuids() As System.Guid)

            m_bCancel = False

            ClearError()

            Dim lCount As Integer = ActivityGuids.Length
            Dim lCurrentIndex As Integer = 0
            Dim lErrors As Integer = 0
            Dim StartTime As DateTime = Now()

            PrintProtocol("")

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolProcedure, ResACTFrameworker.ProcedureDeletingActivities) & IIf(m_bIsTestMode, " - TEST !", ""))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolDatabase, DatabaseName))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolHost, HostName))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolStartTime, StartTime.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountToDelete, ResACTFrameworker.Activities, lCount.ToString))

            For i As Integer = 0 To lCount - 1

                RemoveActivity(ActivityGuids(i), True)

                If Not HasAnError Then

                    lCurrentIndex += 1

                Else

                    lErrors += 1

                    PrintProtocol(ControlChars.CrLf & String.Format("({0}) ", lErrors) & String.Format(ResACTFrameworker.ErrorWhileDeletingActivity, ActivityGuids(i).ToString) & ControlChars.CrLf & ErrorMessage)

                End If

                PrintStatus(ResACTFrameworker.StatusRemovingActivites & IIf(m_bIsTestMode, " (Test)", "") & String.Format(" ({0}/{1})", i + 1, lCount))

                If m_bCancel Then

                    PrintProtocol(ResACTFrameworker.ProcedureCanceled)

                    Exit For

                End If

            Next

            PrintProtocol(ControlChars.CrLf)

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountDeleted, ResACTFrameworker.Activities, lCurrentIndex.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountNotDeleted, ResACTFrameworker.Activities, lErrors.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolDuration, Now.Subtract(StartTime).ToString))

            PrintStatus("")

        End Sub

        ''' <summary>
        ''' Deletes one activity by ID, handling series. It fetches all instances of the ID: none
        ''' means not found, one is checked and deleted directly, several are treated as a series
        ''' whose first occurrence is checked and deleted after every cleared instance is uncleared.
        ''' When any instance had to be uncleared, fetch and delete repeat until a pass finds none
        ''' cleared.
        ''' </summary>
        Public Sub RemoveActivity(ByVal ActivityGuid As System.Guid, ByVal DeleteAll As Boolean)

            Dim oActivityIDs(0) As System.Guid

            ClearError()

            If Not IsConnected Then

                SetError(ResACTFrameworker.NoDatabaseConnection)

                Exit Sub

            End If

            oActivityIDs(0) = ActivityGuid

            Dim bRepeat As Boolean
            Dim bIsFirstPass As Boolean = True

            Do

                bRepeat = False

                Dim i As Integer
                Dim lFirstOccurrence As Integer
                ' Fetched again on each pass so later passes see the state left by the previous
                ' delete.
                Dim oActivityList As Act.Framework.Activities.ActivityList = m_ACTFramework.Activities.GetActivityInstancesByActivityId(oActivityIDs)

                Select Case oActivityList.Count

                    ' Zero instances is an error only on the first pass; on a later pass it means
                    ' the earlier delete removed everything, and the loop ends because bRepeat
                    ' stays False.
                    Case 0

                        If bIsFirstPass Then

                            SetError(ResACTFrameworker.CantFindActivityID)

                            Exit Sub

                        End If

                    Case 1

                        If Not IsActvityPhysicalDeletable(oActivityList(0)) Then

                            SetError(ResACTFrameworker.ErrorActivityIsNotPhysicalDeleteable)

                            Exit Sub

                        End If

                        ' The private overload sets its own error when it returns False, so this
                        ' method only stops.
                        If Not RemoveActivity(oActivityList(0), DeleteAll) Then Exit Sub

                        bIsFirstPass = False

                    Case Else

                        'Serientermin: erstes Vorkommen suchen
                        lFirstOccurrence = -1

                        ' Only the first instance flagged IsFirstOccurrence is used; a series with
                        ' no such flag is rejected rather than deleting an arbitrary instance.
                        For i = 0 To oActivityList.Count - 1

                            If oActivityList(i).IsFirstOccurrence Then

                                lFirstOccurrence = i

                                Exit For

                            End If

                        Next

                        If lFirstOccurrence < 0 Then

                            SetError(ResACTFrameworker.ErrorRecurringActivityMissingFirstOccurrence)

                            Exit Sub

                        End If

                        If Not IsActvityPhysicalDeletable(oActivityList(lFirstOccurrence)) Then

                            SetError(ResACTFrameworker.ErrorActivityIsNotPhysicalDeleteable)

                            Exit Sub

                        End If

                        ' Every cleared instance in the series is uncleared, not only the first
                        ' occurrence; the first failure stops the whole method.
                        For i = 0 To oActivityList.Count - 1

                            If oActivityList(i).IsCleared Then

                                ' bRepeat is set for any cleared instance, so even a successful
                                ' unclear triggers another pass. Example: a series of four
                                ' instances with one cleared gets a second pass that re-fetches
                                ' and finds either nothing or only uncleared instances, which then
                                ' ends the loop.
                                bRepeat = True

                                If Not UnClearActivity(oActivityList(i)) Then Exit Sub

                            End If

                        Next

                        If Not RemoveActivity(oActivityList(lFirstOccurrence), DeleteAll) Then Exit Sub

                        bIsFirstPass = False

                End Select

            Loop While bRepeat

        End Sub

        ''' <summary>
        ''' Returns True when the activity was not cleared to begin with or is uncleared afterwards;
        ''' otherwise it sets an error and returns False. The unclear runs with the current user as
        ''' delegation grantor.
        ''' </summary>
        Private Function UnClearActivity(ByVal oActivity As Act.Framework.Activities.Activity) As Boolean

            Dim bResult As Boolean = False

            If oActivity.IsCleared Then

                Try

                    m_ACTFramework.Activities.UnClearActivity(oActivity, m_ACTFramework.CalendarDelegates.UserAsDelegationGrantor())

                    ' The sequence is unclear, pump messages, wait 100 ms, save, wait 100 ms;
                    ' success is judged by IsCleared afterwards, not only by the absence of an
                    ' exception.
                    System.Windows.Forms.Application.DoEvents()

                    System.Threading.Thread.Sleep(100)

                    oActivity.Update()

                    System.Threading.Thread.Sleep(100)

                Catch ex As System.Exception

                    SetError(ResACTFrameworker.ErrorCouldNotUnClearActivity & vbCrLf & ex.Message)

                    GoTo endproc

                End Try

                If oActivity.IsCleared Then

                    SetError(ResACTFrameworker.ErrorCouldNotUnClearActivity)

                    GoTo endproc

                End If

            End If

            bResult = True

endproc:
            Return bResult

        End Function

        ''' <summary>
        ''' Deletes one activity instance with the first calendar-delegate grantor holding full
        ''' access as the acting accessor. No grantor, or an activity already marked deleted, sets
        ''' an error and returns False; a cleared activity is uncleared first. Only a completed
        ''' path, including a skipped delete in test mode, returns True.
        ''' </summary>
        Private Function RemoveActivity(ByVal oActivity As Act.Framework.Activities.Activity, ByVal DeleteAll As Boolean) As Boolean

            Dim bUnCleared As Boolean
            Dim oAccessor As Act.Framework.ActivityAccessors.ActivityAccessor
            Dim oGrantors() As Act.Framework.CalendarDelegates.CalendarDelegateGrantor
            Dim bResult As Boolean = False

            bUnCleared = False

            oGrantors = m_ACTFramework.CalendarDelegates.GetCalendarDelegateGrantorsByActivity(oActivity, Act.Framework.CalendarDelegates.CalendarAccessLevel.Full)

            If oGrantors.Length <= 0 Then

                SetError(ResACTFrameworker.NoGrantorsForThisActivity)

            Else

                ' Only the first grantor is used, even when several hold full access.
                oAccessor = oGrantors(0)

                If oActivity.IsDeleted Then

                    SetError(String.Format(ResACTFrameworker.ErrorActivityIsMarkedAsDeletedAndTheOrganizerIs, oActivity.Organizer.Name))

                Else

                    If oActivity.IsCleared Then

                        If Not UnClearActivity(oActivity) Then GoTo endproc

                        bUnCleared = True

                    End If

                    Try

                        If Not m_bIsTestMode Then

                            m_ACTFramework.Activities.DeleteActivity(oActivity, oAccessor, DeleteAll)

                            System.Windows.Forms.Application.DoEvents()

                            System.Threading.Thread.Sleep(50)

                        End If

                    Catch ex As System.Exception

                        SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingActivity, GetActivityInfo(oActivity)) & vbCrLf & ex.Message)

                        ' Adds a second error saying the activity was uncleared before the delete
                        ' failed, since the unclear has already been applied and is not reversed.
                        If bUnCleared Then

                            SetError(String.Format(ResACTFrameworker.ErrorActivityUnclearedBefore) & vbCrLf & ex.Message)

                        End If

                        GoTo endproc

                    End Try

                    bResult = True

                End If

            End If

endproc:
            Return bResult

        End Function

        ''' <summary>
        ''' Decides whether the current session may delete this activity, setting a descriptive
        ''' error when not. It needs a full-access grantor, an activity not marked deleted, and
        ''' session permission to create, edit and delete own activities. A single activity must
        ''' also be the organizer's instance with full calendar access; a series also checks, when
        ''' the activity's accessor is not the current user, that the grantor is the organizer.
        ''' </summary>
        Private Function IsActvityPhysicalDeletable(ByVal oActivity As Act.Framework.Activities.Activity) As Boolean

            Dim bResult As Boolean = False
            Dim oAccessor As Act.Framework.ActivityAccessors.ActivityAccessor
            Dim oGrantors() As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = m_ACTFramework.CalendarDelegates.GetCalendarDelegateGrantorsByActivity(oActivity, Act.Framework.CalendarDelegates.CalendarAccessLevel.Full)

            If oGrantors.Length <= 0 Then

                SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingActivity, GetActivityInfo(oActivity)) & vbCrLf & ResACTFrameworker.NoGrantorsForThisActivity)

            Else

                oAccessor = oGrantors(0)

                ' The checks run in order and the first failing one sets the error, so one reason
                ' is reported; a recurrence period of None marks a single activity.
                If oActivity.IsDeleted Then

                    SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingActivity, GetActivityInfo(oActivity)) & vbCrLf & String.Format(ResACTFrameworker.ErrorActivityIsMarkedAsDeletedAndTheOrganizerIs, oActivity.Organizer))

                ElseIf Not IsCurrentSessionAllowedToCreateEditDeleteActivities() Then

                    SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingActivity, GetActivityInfo(oActivity)) & vbCrLf & ResACTFrameworker.ErrorCurrentSessionIsNotAllowedDeleteingActivities)

                ElseIf oActivity.PreEditRecurSpec.Period = Act.Framework.Activities.ActivityRecurPeriod.None Then

                    'Einzeltermin
                    If Not oActivity.IsOrganizersInstance Then

                        SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingActivity, GetActivityInfo(oActivity)) & vbCrLf & String.Format(ResACTFrameworker.ErrorActivityIsNotOrganizersInstance, oActivity.Organizer.Name))

                    ElseIf oActivity.CalendarAccessLevel <> Act.Framework.CalendarDelegates.CalendarAccessLevel.Full Then

                        SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingActivity, GetActivityInfo(oActivity)) & vbCrLf & String.Format(ResACTFrameworker.ErrorActivityCalenderAccessLevelIs, oActivity.CalendarAccessLevel.ToString))

                    Else

                        bResult = True

                    End If

                Else

                    'Serientermin
                    If oActivity.AccessorId <> m_ACTFramework.CurrentUser.ID Then

                        ' Keys of grantor and organizer are compared; when they differ,
                        ' IsAccessorOnActivity only chooses which of two error texts is set, and
                        ' both paths end with False.
                        If oAccessor.Key = oActivity.Organizer.Key Then

                            bResult = True

                        Else

                            If Not IsAccessorOnActivity(oActivity, oAccessor) Then

                                SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingActivity, GetActivityInfo(oActivity)) & vbCrLf & String.Format(ResACTFrameworker.ErrorAccessorIsNotOnActivity, oAccessor.Name))

                                GoTo endproc

                            End If

                            SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingActivity, GetActivityInfo(oActivity)) & vbCrLf & String.Format(ResACTFrameworker.ErrorAccessorIsNotOrganizer, oAccessor.Name, oActivity.Organizer.Name))

                            GoTo endproc

                        End If

                    End If

                    If Not oActivity.IsOrganizersInstance Then

                        SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingActivity, GetActivityInfo(oActivity)) & vbCrLf & ResACTFrameworker.ErrorActivityIsNotOrganizersInstance)

                    ElseIf oActivity.CalendarAccessLevel <> Act.Framework.CalendarDelegates.CalendarAccessLevel.Full Then

                        SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingActivity, GetActivityInfo(oActivity)) & vbCrLf & String.Format(ResACTFrameworker.ErrorActivityCalenderAccessLevelIs, oActivity.CalendarAccessLevel.ToString))

                    Else

                        bResult = True

                    End If

                End If

            End If

endproc:
            Return bResult

        End Function

        ''' <summary>
        ''' Asks the session manager, through a reflected method named IsAllowed taking a Feature,
        ''' whether the feature for creating, editing and deleting own activities is allowed. A
        ''' reflection failure, a missing method or a Nothing result sets an error and yields False.
        ''' </summary>
        Private Function IsCurrentSessionAllowedToCreateEditDeleteActivities() As Boolean

            Dim bResult As Boolean = False
            Dim oMethodInfo As System.Reflection.MethodInfo
            Dim oValue As Object
            Dim sMethodName As String = "IsAllowed"

            Try

                ' The method is looked up with an exact parameter list of one Feature, public or
                ' not, so an overload with other parameters is not picked.
                oMethodInfo = m_ACTFramework.SessionManager.GetType.GetMethod(sMethodName, _
                                                                              System.Reflection.BindingFlags.Instance Or _
                                                                              System.Reflection.BindingFlags.Public Or _
                                                                              System.Reflection.BindingFlags.NonPublic, _
                                                                              Nothing, _
                                                                              New System.Type() {GetType(Act.Framework.Features.Feature)}, _
                                                                              Nothing)

            Catch ex As System.Exception

                SetError(String.Format(ResACTFrameworker.ErrorWhileGettingMethodFromObject, sMethodName, m_ACTFramework.SessionManager.GetType.ToString) & vbCrLf & ex.Message)

                GoTo endproc

            End Try

            If oMethodInfo Is Nothing Then

                SetError(String.Format(ResACTFrameworker.ErrorWhileGettingMethodFromObject, sMethodName, m_ACTFramework.SessionManager.GetType.ToString))

            Else

                Try

                    oValue = oMethodInfo.Invoke(m_ACTFramework.SessionManager, New Object() {Act.Framework.Features.FeatureManager.Activity_CreateEditDeleteMyActivities})

                Catch ex As System.Exception

                    SetError(String.Format(ResACTFrameworker.ErrorWhileGettingMethodFromObject, sMethodName, m_ACTFramework.SessionManager.GetType.ToString) & vbCrLf & ex.Message)

                    GoTo endproc

                End Try

                If oValue Is Nothing Then

                    SetError(String.Format(ResACTFrameworker.ErrorWhileGettingMethodFromObject, sMethodName, m_ACTFramework.SessionManager.GetType.ToString))

                Else

                    ' CBool converts the boxed return value into the result.
                    bResult = CBool(oValue)

                End If

            End If

endproc:
            Return bResult

        End Function

        ''' <summary>
        ''' Calls a non-public session-manager method named AccessorIsOnActivity with the activity,
        ''' the accessor and the full access level, returning its Boolean result; failures set an
        ''' error and return False.
        ''' </summary>
        Private Function IsAccessorOnActivity(ByVal oActivity As Act.Framework.Activities.Activity, ByVal oAccessor As Act.Framework.ActivityAccessors.ActivityAccessor) As Boolean

            Dim bResult As Boolean = False
            Dim oMethodInfo As System.Reflection.MethodInfo
            Dim oValue As Object
            Dim sMethodName As String = "AccessorIsOnActivity"

            Try

                ' Lookup by name only; if several overloads shared the name, GetMethod would throw
                ' an ambiguity exception, which the Catch turns into an error.
                oMethodInfo = m_ACTFramework.SessionManager.GetType.GetMethod(sMethodName, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)

            Catch ex As System.Exception

                SetError(String.Format(ResACTFrameworker.ErrorWhileGettingMethodFromObject, sMethodName, m_ACTFramework.SessionManager.GetType.ToString) & vbCrLf & ex.Message)

                GoTo endproc

            End Try

            If oMethodInfo Is Nothing Then

                SetError(String.Format(ResACTFrameworker.ErrorWhileGettingMethodFromObject, sMethodName, m_ACTFramework.SessionManager.GetType.ToString))

            Else

                Try

                    oValue = oMethodInfo.Invoke(m_ACTFramework.SessionManager, New Object() {oActivity, oAccessor, Act.Framework.CalendarDelegates.CalendarAccessLevel.Full})

                Catch ex As System.Exception

                    SetError(String.Format(ResACTFrameworker.ErrorWhileGettingMethodFromObject, sMethodName, m_ACTFramework.SessionManager.GetType.ToString) & vbCrLf & ex.Message)

                    GoTo endproc

                End Try

                If oValue Is Nothing Then

                    SetError(String.Format(ResACTFrameworker.ErrorWhileGettingMethodFromObject, sMethodName, m_ACTFramework.SessionManager.GetType.ToString))

                Else

                    bResult = CBool(oValue)

                End If

            End If

endproc:
            Return bResult

        End Function

        ''' <summary>
        ''' Collects the ActivityId of each list entry in order and hands the array to the public
        ''' GUID overload, which prints the full protocol.
        ''' </summary>
        Private Sub RemoveActivities(ByVal Activities As ActivityList, ByVal DeleteAll As Boolean)

            Dim i As Integer
            Dim lCount As Integer = Activities.Count

            ' An empty list gives a zero-length array, and the GUID overload then prints a header
            ' with zero to delete.
            Dim oID(lCount - 1) As System.Guid

            For i = 0 To lCount - 1

                oID(i) = Activities(i).ActivityId

            Next

            RemoveActivities(oID, DeleteAll)

        End Sub

        ''' <summary>
        ''' Short label for error messages: occurrence time, type name and scheduled-with text,
        ''' joined by hyphens.
        ''' </summary>
        Private Function GetActivityInfo(ByVal oActivity As Act.Framework.Activities.Activity) As String
            Return oActivity.OccurTime & "-" & oActivity.TypeName & "-" & oActivity.ScheduledWith
        End Function

        ''' <summary>
        ''' Fetches activities between StartDate and EndDate, sorted ascending by start date, with a
        ''' filter that also requires a start date on or after StartDate. A framework exception sets
        ''' an error and returns Nothing.
        ''' </summary>
        Private Function GetActivityList(ByVal StartDate As DateTime, ByVal EndDate As DateTime) As Act.Framework.Activities.ActivityList
            Dim SortCriterias As ActivitySortCriteria
            Dim oFilterCriterias(0) As Act.Framework.Activities.IActivityFilterCriteria

            Dim oActivityFieldDescriptor As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.StartDate)
            SortCriterias = New ActivitySortCriteria(oActivityFieldDescriptor, System.ComponentModel.ListSortDirection.Ascending)
            ' The same descriptor drives both the sort and the filter, so both act on the start
            ' date.
            oFilterCriterias(0) = New ActivityComparisonFilterCriteria(oActivityFieldDescriptor, ComparisonFilterCriteria.Operation.GreaterThanOrEqualTo, StartDate)

            Try

                Return m_ACTFramework.Activities.GetActivityList(SortCriterias, oFilterCriterias, StartDate, EndDate)

            Catch ex As System.Exception

                SetError("Fehler beim Ermitteln der ActivityList." + vbCrLf + ex.Message)

                Return Nothing

            End Try

        End Function

#End Region

#Region "Histories"

        ''' <summary>
        ''' Deletes histories given as parallel arrays: HistoryGuids(i) is looked up among the
        ''' histories of record DomainGuids(i) in Domain, so both arrays need matching order and
        ''' DomainGuids at least as many entries. Cancel is reset first and checked after each
        ''' history.
        ''' </summary>
        Public Sub RemoveHistories(ByVal HistoryGuids() As System.Guid, ByVal Domain As ACTFrameworker.DataDomain, ByVal DomainGuids() As System.Guid)

            m_bCancel = False

            ClearError()

            Dim lCount As Integer = HistoryGuids.Length
            Dim lCurrentIndex As Integer = 0
            Dim lErrors As Integer = 0
            Dim StartTime As DateTime = Now()

            PrintProtocol("")

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolProcedure, ResACTFrameworker.ProcedureDeletingHistories) & IIf(m_bIsTestMode, " - TEST !", ""))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolDatabase, DatabaseName))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolHost, HostName))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolStartTime, StartTime.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountToDelete, ResACTFrameworker.Histories, lCount.ToString))

            For i As Integer = 0 To lCount - 1

                ' RemoveHistory clears the error state at its start, making HasAnError specific to
                ' this history.
                RemoveHistory(HistoryGuids(i), Domain, DomainGuids(i))

                If Not HasAnError Then

                    lCurrentIndex += 1

                Else

                    lErrors += 1

                    PrintProtocol(ControlChars.CrLf & String.Format("({0}) ", lErrors) & String.Format(ResACTFrameworker.ErrorWhileDeletingHistory, HistoryGuids(i).ToString) & ControlChars.CrLf & ErrorMessage)

                End If

                PrintStatus(ResACTFrameworker.StatusRemovingHistories & IIf(m_bIsTestMode, " (Test)", "") & String.Format(" ({0}/{1})", i + 1, lCount))

                If m_bCancel Then

                    PrintProtocol(ResACTFrameworker.ProcedureCanceled)

                    Exit For

                End If

            Next

            PrintProtocol(ControlChars.CrLf)

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountDeleted, ResACTFrameworker.Histories, lCurrentIndex.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolCountNotDeleted, ResACTFrameworker.Histories, lErrors.ToString))

            PrintProtocol(String.Format(ResACTFrameworker.ProtocolDuration, Now.Subtract(StartTime).ToString))

            PrintStatus("")

        End Sub

        ''' <summary>
        ''' Deletes one history by loading the owning record, then that record's history list, and
        ''' finding the history by key. A missing owner, a missing history or a failed delete sets
        ''' an error; in test mode the search still runs but nothing is deleted.
        ''' </summary>
        Public Sub RemoveHistory(ByVal HistoryGuid As System.Guid, ByVal Domain As ACTFrameworker.DataDomain, ByVal DomainGuid As System.Guid)

            Dim oDomainIDs(0) As System.Guid

            ClearError()

            Dim lIndex As Integer
            Dim oCopanyList As Act.Framework.Companies.CompanyList
            Dim oCopany As Act.Framework.Companies.Company
            Dim oContact As Act.Framework.Contacts.Contact
            Dim oContactList As Act.Framework.Contacts.ContactList
            Dim oGroup As Act.Framework.Groups.Group
            Dim oGroupList As Act.Framework.Groups.GroupList
            Dim oHistoryList As Act.Framework.Histories.HistoryList = Nothing

            oDomainIDs(0) = DomainGuid

            Select Case Domain

                Case DataDomain.Contact

                    ' Nothing and empty results are checked separately but produce the same
                    ' message.
                    oContactList = m_ACTFramework.Contacts.GetContactsByID(Nothing, oDomainIDs)

                    If oContactList Is Nothing Then

                        SetError(String.Format(ResACTFrameworker.CantFindContactID, DomainGuid.ToString))

                        Exit Sub

                    End If

                    If oContactList.Count = 0 Then

                        SetError(String.Format(ResACTFrameworker.CantFindContactID, DomainGuid.ToString))

                        Exit Sub

                    End If

                    oContact = oContactList(0)

                    oHistoryList = m_ACTFramework.Histories.GetHistories(Nothing, oContact)

                Case DataDomain.Company

                    oCopanyList = m_ACTFramework.Companies.GetCompaniesByID(Nothing, oDomainIDs)

                    If oCopanyList Is Nothing Then

                        SetError(String.Format(ResACTFrameworker.CantFindCompanyID, DomainGuid.ToString))

                        Exit Sub

                    End If

                    If oCopanyList.Count = 0 Then

                        SetError(String.Format(ResACTFrameworker.CantFindCompanyID, DomainGuid.ToString))

                        Exit Sub

                    End If

                    oCopany = oCopanyList(0)

                    ' Company and group histories are requested with AggregationType.InHistory and
                    ' extra arguments, while contact and opportunity use the two-argument call.
                    oHistoryList = m_ACTFramework.Histories.GetHistories(Nothing, oCopany, Act.Framework.ComponentModel.AggregationType.InHistory, Nothing, False)

                Case DataDomain.Group

                    oGroupList = m_ACTFramework.Groups.GetGroupsByID(Nothing, oDomainIDs)

                    If oGroupList Is Nothing Then

                        SetError(String.Format(ResACTFrameworker.CantFindGroupID, DomainGuid.ToString))

                        Exit Sub

                    End If

                    If oGroupList.Count = 0 Then

                        SetError(String.Format(ResACTFrameworker.CantFindGroupID, DomainGuid.ToString))

                        Exit Sub

                    End If

                    oGroup = oGroupList(0)

                    oHistoryList = m_ACTFramework.Histories.GetHistories(Nothing, oGroup, Act.Framework.ComponentModel.AggregationType.InHistory, Nothing, False)

                Case DataDomain.Opportunity

                    Dim oOpportunityList As Act.Framework.Opportunities.OpportunityList = m_ACTFramework.Opportunities.GetOpportunitiesByID(Nothing, oDomainIDs)

                    If oOpportunityList Is Nothing Then

                        SetError(String.Format(ResACTFrameworker.CantFindOpportunityID, DomainGuid.ToString))

                        Exit Sub

                    End If

                    If oOpportunityList.Count = 0 Then

                        SetError(String.Format(ResACTFrameworker.CantFindOpportunityID, DomainGuid.ToString))

                        Exit Sub

                    End If

                    Dim oOpportunity As Act.Framework.Opportunities.Opportunity = oOpportunityList(0)

                    oHistoryList = m_ACTFramework.Histories.GetHistories(Nothing, oOpportunity)

            End Select

            ' IndexOfKey returns a negative index when the GUID is not among this owner's
            ' histories, so a history belonging to another record is reported as not found.
            lIndex = oHistoryList.IndexOfKey(HistoryGuid)

            If lIndex < 0 Then

                SetError(String.Format(ResACTFrameworker.CantFindHistoryID, HistoryGuid.ToString))

                Exit Sub

            End If

            Dim oHistory As Act.Framework.Histories.History = oHistoryList(lIndex)

            Try

                If Not m_bIsTestMode Then

                    m_ACTFramework.Histories.DeleteHistory(oHistory)

                End If

            Catch ex As System.Exception

                SetError(String.Format(ResACTFrameworker.ErrorWhileDeletingHistory, GetHistoryInfo(oHistory)) & ControlChars.CrLf & ex.Message)

                Exit Sub

            End Try

        End Sub

        ''' <summary>
        ''' Label of start time, regarding text and history type name, used in the delete error
        ''' message.
        ''' </summary>
        Private Function GetHistoryInfo(ByVal oHistory As Act.Framework.Histories.History) As String
            Return String.Format("{0}-{1}-{2}", oHistory.StartTime, oHistory.Regarding, oHistory.HistoryType.Name)
        End Function

#End Region

#Region "Printing and Logging"

        ''' <summary>
        ''' Appends one line and pumps messages; besides refreshing the box this lets pending UI
        ''' events, such as a cancel click, run during long loops.
        ''' </summary>
        Public Sub PrintProtocol(ByVal Message As String)

            If Not m_txbProtocol Is Nothing Then

                m_txbProtocol.AppendText(Message & ControlChars.CrLf)

                System.Windows.Forms.Application.DoEvents()

            End If

        End Sub

        ''' <summary>
        ''' Replaces the panel text and pumps messages, with the same effect on pending UI events as
        ''' PrintProtocol.
        ''' </summary>
        Public Sub PrintStatus(ByVal Message As String)

            If Not m_plStatus Is Nothing Then

                m_plStatus.Text = Message

                System.Windows.Forms.Application.DoEvents()

            End If

        End Sub
#End Region

#Region "Hilfsfunktionen"
        ''' <summary>
        ''' Runs a replace-type lookup for contacts, groups or companies with the given criteria.
        ''' Opportunities and the other two search modes have no branch and return Nothing.
        ''' </summary>
        Private Function getLookup(ByVal lSuchOrt As ACTFrameworker.DataDomain, ByVal lSuchArt As ACTFrameworker.enmACTSuchModus, ByVal LookupCriteria() As Act.Framework.Lookups.Criteria) As Lookup
            Dim oLookup As Lookup = Nothing

            Select Case lSuchOrt
                Case DataDomain.Contact
                    Select Case lSuchArt
                        Case enmACTSuchModus.SucheErsetzen
                            ' The two True arguments are passed only for contacts; the group and
                            ' company calls take the criteria alone.
                            oLookup = m_ACTFramework.Lookups.LookupContactsReplace(LookupCriteria, True, True)
                    End Select
                Case DataDomain.Group
                    Select Case lSuchArt
                        Case enmACTSuchModus.SucheErsetzen
                            oLookup = m_ACTFramework.Lookups.LookupGroupsReplace(LookupCriteria)
                    End Select
                Case DataDomain.Company
                    Select Case lSuchArt
                        Case enmACTSuchModus.SucheErsetzen
                            oLookup = m_ACTFramework.Lookups.LookupCompaniesReplace(LookupCriteria)
                    End Select
            End Select

            Return oLookup

        End Function
        ''' <summary>
        ''' Dispatches on the exact runtime type name, so any other lookup type, including a
        ''' subclass with another name, gives Nothing.
        ''' </summary>
        Private Function getListFromLookup(ByVal lookup As Act.Framework.Lookups.Lookup) As Act.Framework.MutableEntities.MutableEntityList
            If lookup.GetType.ToString = "Act.Framework.Lookups.ContactLookup" Then
                Return CType(lookup, Act.Framework.Lookups.ContactLookup).GetContacts(Nothing)
            ElseIf lookup.GetType.ToString = "Act.Framework.Lookups.GroupLookup" Then
                Return CType(lookup, Act.Framework.Lookups.GroupLookup).GetGroups(Nothing)
            ElseIf lookup.GetType.ToString = "Act.Framework.Lookups.CompanyLookup" Then
                Return CType(lookup, Act.Framework.Lookups.CompanyLookup).GetCompanies(Nothing)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' A tree of lookup criteria: a node holds either an array of single comparisons (items) or
        ''' an array of child nodes (units), plus the logical operator joining its members.
        ''' buildLookupCriteria flattens the tree into the framework's flat Criteria array, turning
        ''' nesting into parenthesis counts.
        ''' </summary>
        Private Class LookupCriteriaUnit
            Private m_Parent As LookupCriteriaUnit

            Public Property Parent() As LookupCriteriaUnit
                Get
                    Return m_Parent
                End Get
                Set(ByVal Value As LookupCriteriaUnit)
                    m_Parent = Value
                End Set
            End Property

            ''' <summary>
            ''' Selects which array is meaningful: True for ItemArray, False for UnitArray; the
            ''' typed constructors set the other array to Nothing or leave it unset.
            ''' </summary>
            Private m_bIsItemArray As Boolean
            Private m_ItemArray() As LookupCriteriaItem

            Private m_UnitArray() As LookupCriteriaUnit

            Public Property bIsItemArray() As Boolean
                Get
                    Return m_bIsItemArray
                End Get
                Set(ByVal Value As Boolean)
                    m_bIsItemArray = Value
                End Set
            End Property

            Public Property ItemArray() As LookupCriteriaItem()
                Get
                    Return m_ItemArray
                End Get
                Set(ByVal Value As LookupCriteriaItem())
                    m_ItemArray = Value
                End Set
            End Property

            Public Property UnitArray() As LookupCriteriaUnit()
                Get
                    Return m_UnitArray
                End Get
                Set(ByVal Value As LookupCriteriaUnit())
                    m_UnitArray = Value
                End Set
            End Property

            Private m_LogicalOperator As LogicalOperator
            Public Property LogicalOperator() As LogicalOperator
                Get
                    Return m_LogicalOperator
                End Get
                Set(ByVal Value As LogicalOperator)
                    m_LogicalOperator = Value
                End Set
            End Property

            ''' <summary>
            ''' Cached count of non-Nothing items under this node; buildSubCriteria relies on it, so
            ''' refreshItemCount must run on the root first, which refreshes every child
            ''' recursively.
            ''' </summary>
            Private m_LastItemCount As Integer
            Public ReadOnly Property LastItemCount() As Integer
                Get
                    Return m_LastItemCount
                End Get
            End Property

            ''' <summary>
            ''' Counts non-Nothing items: directly in an item array, or as the sum of each child's
            ''' refreshed count. Example: a unit holding a child with items {a, Nothing, b} and a
            ''' child with {c} returns 3 and caches 2 and 1 in the children.
            ''' </summary>
            Public Function refreshItemCount() As Integer
                If Me Is Nothing Then
                    m_LastItemCount = 0
                    Return 0
                End If

                Dim count As Integer
                Dim i As Integer
                If m_bIsItemArray Then
                    count = 0
                    For i = 0 To m_ItemArray.Length - 1
                        If m_ItemArray(i) Is Nothing Then
                        Else
                            count += 1
                        End If
                    Next
                Else
                    count = 0
                    For i = 0 To m_UnitArray.Length - 1
                        If m_UnitArray(i) Is Nothing Then
                        Else
                            count += m_UnitArray(i).refreshItemCount
                        End If
                    Next
                End If

                m_LastItemCount = count

                Return count
            End Function

            Public Sub New()
            End Sub
            Public Sub New(ByRef NewParent As LookupCriteriaUnit)
                m_Parent = NewParent
            End Sub
            Public Sub New(ByVal NewItemArray() As LookupCriteriaItem, ByVal NewLogicalOperator As LogicalOperator)
                m_bIsItemArray = True
                m_ItemArray = NewItemArray
                m_UnitArray = Nothing
                m_LogicalOperator = NewLogicalOperator
            End Sub
            Public Sub New(ByVal NewItemArray() As LookupCriteriaItem, ByVal NewLogicalOperator As LogicalOperator, ByRef NewParent As LookupCriteriaUnit)
                m_bIsItemArray = True
                m_ItemArray = NewItemArray
                m_UnitArray = Nothing
                m_LogicalOperator = NewLogicalOperator
                m_Parent = NewParent
            End Sub
            ''' <summary>
            ''' ByRef on the array parameter only affects the caller's variable; the node keeps a
            ''' reference to the same array, so later changes to its elements show through.
            ''' </summary>
            Public Sub New(ByRef NewUnitArray() As LookupCriteriaUnit, ByVal NewLogicalOperator As LogicalOperator)
                m_bIsItemArray = False
                m_ItemArray = Nothing
                m_UnitArray = NewUnitArray
                m_LogicalOperator = NewLogicalOperator
            End Sub
            Public Sub New(ByRef NewUnitArray() As LookupCriteriaUnit, ByVal NewLogicalOperator As LogicalOperator, ByRef NewParent As LookupCriteriaUnit)
                m_bIsItemArray = False
                m_ItemArray = Nothing
                m_UnitArray = NewUnitArray
                m_LogicalOperator = NewLogicalOperator
                m_Parent = NewParent
            End Sub
            ''' <summary>
            ''' Shortcut for one field compared with one string: a single item joined with Or, which
            ''' buildLookupCriteria emits as one criterion.
            ''' </summary>
            Public Sub New(ByVal SearchString As String, _
                            ByVal LookupOperator As OperatorEnum, _
                            ByVal Field As MutableEntityFieldDescriptor)
                m_bIsItemArray = True
                m_LogicalOperator = LogicalOperator.Or
                m_ItemArray = New LookupCriteriaItem(0) {}
                m_ItemArray(0) = New LookupCriteriaItem(Field, LookupOperator, SearchString)
            End Sub
            ''' <summary>
            ''' Builds one item per search string on the same field; for the Empty and NotEmpty
            ''' operators the strings are ignored and exactly one item without a value is created.
            ''' </summary>
            Public Sub New(ByVal SearchStringArray() As String, _
                            ByVal LookupOperator As OperatorEnum, _
                            ByVal Field As MutableEntityFieldDescriptor, _
                            ByVal NewLogicalOperator As LogicalOperator)
                m_bIsItemArray = True
                m_LogicalOperator = NewLogicalOperator
                ' And evaluates both comparisons; matching either operator sends the call to the
                ' single-item branch, where LookupCriteriaItem stores ValueEnum.Empty.
                If LookupOperator <> OperatorEnum.Empty And LookupOperator <> OperatorEnum.NotEmpty Then
                    m_ItemArray = New LookupCriteriaItem(SearchStringArray.Length - 1) {}
                    For i As Integer = 0 To SearchStringArray.Length - 1
                        m_ItemArray(i) = New LookupCriteriaItem(Field, LookupOperator, SearchStringArray(i))
                    Next
                Else
                    m_ItemArray = New LookupCriteriaItem(0) {}
                    m_ItemArray(0) = New LookupCriteriaItem(Field, LookupOperator, Nothing)
                End If
            End Sub
            Public Sub New(ByVal SearchStringArray() As String, _
                            ByVal LookupOperator As OperatorEnum, _
                            ByVal Field As MutableEntityFieldDescriptor, _
                            ByVal NewLogicalOperator As LogicalOperator, _
                            ByRef NewParent As LookupCriteriaUnit)
                m_bIsItemArray = True
                m_LogicalOperator = NewLogicalOperator
                m_Parent = NewParent
                If LookupOperator <> OperatorEnum.Empty And LookupOperator <> OperatorEnum.NotEmpty Then
                    m_ItemArray = New LookupCriteriaItem(SearchStringArray.Length - 1) {}
                    For i As Integer = 0 To SearchStringArray.Length - 1
                        m_ItemArray(i) = New LookupCriteriaItem(Field, LookupOperator, SearchStringArray(i))
                    Next
                Else
                    m_ItemArray = New LookupCriteriaItem(0) {}
                    m_ItemArray(0) = New LookupCriteriaItem(Field, LookupOperator, Nothing)
                End If
            End Sub
            ''' <summary>
            ''' One item per field, each comparing against the same string, joined by
            ''' NewLogicalOperator.
            ''' </summary>
            Public Sub New(ByVal SearchString As String, ByVal LookupOperator As OperatorEnum, ByVal FieldArray() As MutableEntityFieldDescriptor, ByVal NewLogicalOperator As LogicalOperator)
                m_bIsItemArray = True
                m_LogicalOperator = NewLogicalOperator
                m_ItemArray = New LookupCriteriaItem(FieldArray.Length - 1) {}
                For i As Integer = 0 To FieldArray.Length - 1
                    m_ItemArray(i) = New LookupCriteriaItem(FieldArray(i), LookupOperator, SearchString)
                Next
            End Sub
            Public Sub New(ByVal SearchString As String, ByVal LookupOperator As OperatorEnum, ByVal FieldArray() As MutableEntityFieldDescriptor, ByVal NewLogicalOperator As LogicalOperator, ByRef NewParent As LookupCriteriaUnit)
                m_bIsItemArray = True
                m_LogicalOperator = NewLogicalOperator
                m_Parent = NewParent
                m_ItemArray = New LookupCriteriaItem(FieldArray.Length - 1) {}
                For i As Integer = 0 To FieldArray.Length - 1
                    m_ItemArray(i) = New LookupCriteriaItem(FieldArray(i), LookupOperator, SearchString)
                Next
            End Sub
            ''' <summary>
            ''' Cross product of fields and strings, grouped by field. The index is the number of
            ''' strings times the field index plus the string index: with two strings and three
            ''' fields there are six items, and field 1 with string 0 lands at index 2.
            ''' </summary>
            Public Sub New(ByVal SearchStringArray() As String, ByVal LookupOperator As OperatorEnum, ByVal FieldArray() As MutableEntityFieldDescriptor, ByVal NewLogicalOperator As LogicalOperator)
                m_bIsItemArray = True
                m_LogicalOperator = NewLogicalOperator
                m_ItemArray = New LookupCriteriaItem(SearchStringArray.Length * FieldArray.Length - 1) {}
                For i As Integer = 0 To FieldArray.Length - 1
                    For k As Integer = 0 To SearchStringArray.Length - 1
                        m_ItemArray(SearchStringArray.Length * i + k) = New LookupCriteriaItem(FieldArray(i), LookupOperator, SearchStringArray(k))
                    Next
                Next
            End Sub
            Public Sub New(ByVal SearchStringArray() As String, ByVal LookupOperator As OperatorEnum, ByVal FieldArray() As MutableEntityFieldDescriptor, ByVal NewLogicalOperator As LogicalOperator, ByRef NewParent As LookupCriteriaUnit)
                m_bIsItemArray = True
                m_LogicalOperator = NewLogicalOperator
                m_Parent = NewParent
                m_ItemArray = New LookupCriteriaItem(SearchStringArray.Length * FieldArray.Length - 1) {}
                For i As Integer = 0 To FieldArray.Length - 1
                    For k As Integer = 0 To SearchStringArray.Length - 1
                        m_ItemArray(SearchStringArray.Length * i + k) = New LookupCriteriaItem(FieldArray(i), LookupOperator, SearchStringArray(k))
                    Next
                Next
            End Sub
            ''' <summary>
            ''' Produces a new node with the same arrays, operator and parent; the arrays are
            ''' shared, not copied, so editing an element through either node affects both.
            ''' </summary>
            Public Function clone() As LookupCriteriaUnit
                Dim cloneLookupCriteriaUnit As LookupCriteriaUnit
                If m_bIsItemArray Then
                    cloneLookupCriteriaUnit = New LookupCriteriaUnit(m_ItemArray, m_LogicalOperator, m_Parent)
                Else
                    cloneLookupCriteriaUnit = New LookupCriteriaUnit(m_UnitArray, m_LogicalOperator, m_Parent)
                End If
                Return cloneLookupCriteriaUnit
            End Function
            ''' <summary>
            ''' Refreshes the counts, allocates a Criteria array of exactly that many entries and
            ''' fills it from index 0 with no outer parentheses and And as the trailing operator. A
            ''' tree without items returns Nothing.
            ''' </summary>
            Public Function buildLookupCriteria(ByRef m_ACTFramework As Act.Framework.ActFramework) As Act.Framework.Lookups.Criteria()
                refreshItemCount()
                If m_LastItemCount > 0 Then
                    Dim LookupCriteria(m_LastItemCount - 1) As Criteria
                    buildSubCriteria(Me, LookupCriteria, m_ACTFramework, 0, 0, 0, LogicalOperator.And)
                    Return LookupCriteria
                Else
                    Return Nothing
                End If
            End Function
            ''' <summary>
            ''' Writes this node's criteria into LookupCriteria from StartingIndex on.
            ''' LeftParenthesis and RightParenthesis are the counts inherited from enclosing groups;
            ''' the node adds one of its own to the first and last criterion it writes, and its last
            ''' criterion carries NextLogicalOperator while the others carry the node's own
            ''' operator.
            ''' </summary>
            Private Sub buildSubCriteria(ByRef CriteriaUnit As LookupCriteriaUnit, _
                                         ByRef LookupCriteria() As Criteria, _
                                         ByRef m_ACTFramework As Act.Framework.ActFramework, _
                                         ByVal StartingIndex As Integer, _
                                         ByVal LeftParenthesis As Byte, _
                                         ByVal RightParenthesis As Byte, _
                                         ByVal NextLogicalOperator As LogicalOperator)

                If CriteriaUnit Is Nothing Then Exit Sub
                ' Relies on the cached count; a node that was never refreshed or holds no items
                ' writes nothing.
                If CriteriaUnit.LastItemCount = 0 Then Exit Sub

                Dim i As Integer
                Dim NextCriteriaIndex As Integer

                If CriteriaUnit.bIsItemArray Then
                    NextCriteriaIndex = 0
                    For i = 0 To CriteriaUnit.ItemArray.Length - 1
                        If CriteriaUnit.ItemArray(i) Is Nothing Then
                            Continue For
                        End If

                        ' With three items joined by Or under a root call with counts 0, 0 and
                        ' operator And, the entries become Or with one opening parenthesis, Or
                        ' with none, and And with one closing parenthesis.
                        If CriteriaUnit.LastItemCount > 1 Then
                            Select Case NextCriteriaIndex
                                Case 0
                                    LookupCriteria(StartingIndex + NextCriteriaIndex) = New Act.Framework.Lookups.Criteria( _
                                        CriteriaUnit.LogicalOperator, _
                                        CByte(LeftParenthesis + 1), _
                                        CByte(0), _
                                        getColumn(m_ACTFramework, CriteriaUnit.ItemArray(i).Field), _
                                        CriteriaUnit.ItemArray(i).Operator, _
                                        CriteriaUnit.ItemArray(i).Value)
                                ' Compared against the running index of written items, which skips
                                ' Nothing entries, so the last written item is recognised even
                                ' when Nothing entries sit in the array.
                                Case CriteriaUnit.LastItemCount - 1
                                    LookupCriteria(StartingIndex + NextCriteriaIndex) = New Act.Framework.Lookups.Criteria( _
                                        NextLogicalOperator, _
                                        CByte(0), _
                                        CByte(RightParenthesis + 1), _
                                        getColumn(m_ACTFramework, CriteriaUnit.ItemArray(i).Field), _
                                        CriteriaUnit.ItemArray(i).Operator, _
                                        CriteriaUnit.ItemArray(i).Value)
                                Case Else
                                    LookupCriteria(StartingIndex + NextCriteriaIndex) = New Act.Framework.Lookups.Criteria( _
                                        CriteriaUnit.LogicalOperator, _
                                        CByte(0), _
                                        CByte(0), _
                                        getColumn(m_ACTFramework, CriteriaUnit.ItemArray(i).Field), _
                                        CriteriaUnit.ItemArray(i).Operator, _
                                        CriteriaUnit.ItemArray(i).Value)
                            End Select
                            NextCriteriaIndex += 1
                        Else
                            ' A single item opens and closes its group on the same criterion,
                            ' taking both inherited counts plus one.
                            LookupCriteria(StartingIndex + NextCriteriaIndex) = New Act.Framework.Lookups.Criteria( _
                                NextLogicalOperator, _
                                CByte(LeftParenthesis + 1), _
                                CByte(RightParenthesis + 1), _
                                getColumn(m_ACTFramework, CriteriaUnit.ItemArray(i).Field), _
                                CriteriaUnit.ItemArray(i).Operator, _
                                CriteriaUnit.ItemArray(i).Value)
                        End If
                    Next

                Else 'UnitArray

                    ' NextCriteriaIndex here advances by each child's item count, giving each
                    ' child a contiguous slice of the output array.
                    NextCriteriaIndex = 0
                    For i = 0 To CriteriaUnit.UnitArray.Length - 1
                        If CriteriaUnit.UnitArray(i) Is Nothing Then
                            Continue For
                        End If
                        If CriteriaUnit.UnitArray(i).LastItemCount <= 0 Then
                            Continue For
                        End If

                        ' Equal counts mean this child is the only one with items, so it takes
                        ' over the whole group with both inherited parenthesis counts raised by
                        ' one.
                        If CriteriaUnit.LastItemCount <> CriteriaUnit.UnitArray(i).LastItemCount Then

                            'There are more items in the itemarray of this list than in the selected unit.
                            Select Case NextCriteriaIndex
                                ' First child: it opens the enclosing group with the left count
                                ' plus one, writes no closing parenthesis, and ends with this
                                ' node's operator to join it to the next child.
                                Case 0
                                    buildSubCriteria( _
                                        CriteriaUnit.UnitArray(i), _
                                        LookupCriteria, _
                                        m_ACTFramework, _
                                        StartingIndex, _
                                        CByte(LeftParenthesis + 1), _
                                        0, _
                                        CriteriaUnit.LogicalOperator)
                                ' Matches the child whose slice ends at the node's last item.
                                ' Example: two children of two items each give a parent count of
                                ' 4; the first child starts at 0, the second at 4 - 2 = 2, which
                                ' closes the group and passes on the caller's operator.
                                Case CriteriaUnit.LastItemCount - CriteriaUnit.UnitArray(i).LastItemCount
                                    buildSubCriteria( _
                                        CriteriaUnit.UnitArray(i), _
                                        LookupCriteria, _
                                        m_ACTFramework, _
                                        StartingIndex + NextCriteriaIndex, _
                                        0, _
                                        CByte(RightParenthesis + 1), _
                                        NextLogicalOperator)
                                Case Else
                                    buildSubCriteria( _
                                        CriteriaUnit.UnitArray(i), _
                                        LookupCriteria, _
                                        m_ACTFramework, _
                                        StartingIndex + NextCriteriaIndex, _
                                        0, _
                                        0, _
                                        CriteriaUnit.LogicalOperator)
                            End Select
                            ' Advance by the child's count so the next child starts right after
                            ' this one's slice.
                            NextCriteriaIndex += CriteriaUnit.UnitArray(i).LastItemCount

                        Else

                            'There are no more items in the itemarray of this list than in the selected unit.
                            buildSubCriteria( _
                                CriteriaUnit.UnitArray(i), _
                                LookupCriteria, _
                                m_ACTFramework, _
                                StartingIndex, _
                                CByte(LeftParenthesis + 1), _
                                CByte(RightParenthesis + 1), _
                                NextLogicalOperator)

                        End If
                    Next

                End If
            End Sub
            ''' <summary>
            ''' Resolves a field descriptor to a lookup column by exact runtime type name for
            ''' contact, group and company descriptors; any other descriptor type returns Nothing.
            ''' </summary>
            Private Function getColumn(ByRef m_ACTFramework As Act.Framework.ActFramework, ByVal Field As MutableEntityFieldDescriptor) As Act.Framework.Lookups.CriteriaColumn
                If Field.GetType.ToString = "Act.Framework.Contacts.ContactFieldDescriptor" Then
                    Return m_ACTFramework.Lookups.GetCriteriaColumn(CType(Field, Act.Framework.Contacts.ContactFieldDescriptor))
                ElseIf Field.GetType.ToString = "Act.Framework.Groups.GroupFieldDescriptor" Then
                    Return m_ACTFramework.Lookups.GetCriteriaColumn(CType(Field, Act.Framework.Groups.GroupFieldDescriptor))
                ElseIf Field.GetType.ToString = "Act.Framework.Companies.CompanyFieldDescriptor" Then
                    Return m_ACTFramework.Lookups.GetCriteriaColumn(CType(Field, Act.Framework.Companies.CompanyFieldDescriptor))
                Else
                    Return Nothing
                End If
            End Function
        End Class
        ''' <summary>
        ''' One comparison: a field, an operator and the value to compare with.
        ''' </summary>
        Private Class LookupCriteriaItem

            Private m_Field As MutableEntityFieldDescriptor
            Public Property Field() As MutableEntityFieldDescriptor
                Get
                    Return m_Field
                End Get
                Set(ByVal Value As MutableEntityFieldDescriptor)
                    m_Field = Value
                End Set
            End Property

            Private m_Operator As OperatorEnum
            Public Property [Operator]() As OperatorEnum
                Get
                    Return m_Operator
                End Get
                Set(ByVal Value As OperatorEnum)
                    m_Operator = Value
                End Set
            End Property

            Private m_Value As Object
            Public Property Value() As Object
                Get
                    Return m_Value
                End Get
                Set(ByVal Value As Object)
                    m_Value = Value
                End Set
            End Property


            Public Sub New()
            End Sub
            ''' <summary>
            ''' For Empty and NotEmpty the passed value is replaced by ValueEnum.Empty, so callers
            ''' may pass Nothing for those operators.
            ''' </summary>
            Public Sub New(ByVal newField As MutableEntityFieldDescriptor, ByVal [Operator] As OperatorEnum, ByVal Value As String)
                m_Field = newField
                m_Operator = [Operator]
                If m_Operator = OperatorEnum.Empty Or m_Operator = OperatorEnum.NotEmpty Then
                    m_Value = ValueEnum.[Empty]
                Else
                    m_Value = Value
                End If
            End Sub

        End Class

#End Region

#Region "ImportData"

        ''' <summary>
        ''' Creates one history for a contact from text inputs. All inputs are validated first and
        ''' every problem is added to the import error text and counter, so one call can report
        ''' several faults; any error skips creation. Companies linked to the contact are attached
        ''' too. Outside test mode the new history's ID is returned.
        ''' </summary>
        Public Function ImportHistory(ByVal lDataDomain As ACTFrameworker.DataDomain, _
                                      ByVal oEntityID As System.Guid, _
                                      ByVal sHistoryType As String, _
                                      ByVal sStartTime As String, _
                                      ByVal sEndTime As String, _
                                      ByVal sRegarding As String, _
                                      ByVal sDetails As String, _
                                      ByVal sManagerUserName As String, _
                                      ByVal sAttachmentFile As String) As System.Guid


            Dim i As Integer
            Dim oHistoryType As Act.Framework.Histories.HistoryType = Nothing
            Dim oCompanyList As Act.Framework.Companies.CompanyList = Nothing
            Dim oContactList As Act.Framework.Contacts.ContactList = Nothing
            Dim oManagerUser As Act.Framework.Users.User = Nothing
            Dim oAttachment As Act.Framework.SupplementalFiles.Attachment = Nothing
            Dim dtStartTime As DateTime
            Dim dtEndTime As DateTime
            Dim oCompanyIDList As List(Of System.Guid)
            Dim oHistory As Act.Framework.Histories.History
            Dim oReturnValue As System.Guid

            ClearError()

            ClearImportMessage()

            oReturnValue = Guid.Empty

            ' The manager user is optional; an empty name leaves oManagerUser Nothing and selects
            ' the CreateHistory call without a manager ID.
            If Not String.IsNullOrEmpty(sManagerUserName) Then

                Try

                    oManagerUser = m_ACTFramework.Users.GetUser(sManagerUserName)

                Catch ex As System.Exception

                    SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingUser, sManagerUserName) & " " & ex.Message)

                    m_lImportErrors += 1

                End Try

                If oManagerUser Is Nothing Then

                    SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingUser, sManagerUserName))

                    m_lImportErrors += 1

                End If

            End If

            Try

                ' The GUID is always looked up as a contact whatever lDataDomain holds;
                ' lDataDomain appears only in the not-found message.
                oContactList = m_ACTFramework.Contacts.GetContactsByID(Nothing, New Guid() {oEntityID})

            Catch ex As System.Exception

                SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingContactFromID, oEntityID) & " " & ex.Message)

                m_lImportErrors += 1

            End Try

            If oContactList Is Nothing OrElse oContactList.Count = 0 Then

                SetImportError(String.Format(ResACTFrameworker.ErrorGUIDNotExistsInDataDomain, lDataDomain.ToString))

                m_lImportErrors += 1

            End If

            ' Only the non-empty company IDs of the found contacts are collected; with none, the
            ' history is created without a company list.
            oCompanyIDList = New List(Of Guid)

            If Not oContactList Is Nothing Then

                For i = 0 To oContactList.Count - 1

                    If Not oContactList(i).CompanyID.Equals(Guid.Empty) Then

                        oCompanyIDList.Add(oContactList(i).CompanyID)

                    End If

                Next

            End If

            If oCompanyIDList.Count = 0 Then

                oCompanyList = Nothing

            Else

                oCompanyList = m_ACTFramework.Companies.GetCompaniesByID(Nothing, oCompanyIDList.ToArray)

            End If

            Try

                ' The history type is resolved by the name in sHistoryType; an exception and a
                ' Nothing result are counted separately, so a lookup that throws is counted twice,
                ' giving two errors.
                oHistoryType = m_ACTFramework.Histories.GetHistoryType(sHistoryType)

            Catch ex1 As System.Exception

                SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingHistoryType, sHistoryType) & " " & ex1.Message)

                m_lImportErrors += 1

            End Try

            If oHistoryType Is Nothing Then

                SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingHistoryType, sHistoryType))

                m_lImportErrors += 1

            End If

            ' TryParse uses the current culture, so the accepted date format depends on the
            ' machine's regional settings.
            If Not DateTime.TryParse(sStartTime, dtStartTime) Then

                SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingStartTime, sStartTime))

                m_lImportErrors += 1

            End If

            If Not DateTime.TryParse(sEndTime, dtEndTime) Then

                SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingEndTime, sEndTime))

                m_lImportErrors += 1

            End If

            ' The attachment uses only the file name, without the folder, as its display name.
            If Not String.IsNullOrEmpty(sAttachmentFile) Then

                If Not IO.File.Exists(sAttachmentFile) Then

                    SetImportError(String.Format(ResACTFrameworker.ErrorCantFindFileX, sAttachmentFile))

                    m_lImportErrors += 1

                Else

                    Try

                        oAttachment = m_ACTFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.History, _
                                                                                         sAttachmentFile, _
                                                                                         IO.Path.GetFileName(sAttachmentFile), _
                                                                                         False)

                    Catch ex1 As System.Exception

                        SetImportError(String.Format(ResACTFrameworker.ErrorWhileCreatingAttachmentFromFileX, sAttachmentFile))

                        m_lImportErrors += 1

                    End Try

                End If

            End If

            ' Any accumulated error from the checks above skips creation.
            If m_lImportErrors > 0 Then

                GoTo endproc

            End If

            If Not m_bIsTestMode Then

                Try

                    If oManagerUser Is Nothing Then

                        oHistory = m_ACTFramework.Histories.CreateHistory(oContactList, _
                                                    Nothing, _
                                                    oCompanyList, _
                                                    Nothing, _
                                                    Guid.Empty, _
                                                    oHistoryType, _
                                                    False, _
                                                    dtStartTime, _
                                                    dtEndTime, _
                                                    sRegarding, _
                                                    sDetails, _
                                                    oAttachment, _
                                                    Nothing)

                    Else

                        oHistory = m_ACTFramework.Histories.CreateHistory(oContactList, _
                                                    Nothing, _
                                                    oCompanyList, _
                                                    Nothing, _
                                                    Guid.Empty, _
                                                    oHistoryType, _
                                                    False, _
                                                    dtStartTime, _
                                                    dtEndTime, _
                                                    sRegarding, _
                                                    sDetails, _
                                                    oAttachment, _
                                                    oManagerUser.ID)

                    End If

                Catch ex1 As System.Exception

                    SetImportError(ResACTFrameworker.ErrorWhileCreatingHistory & " " & ex1.Message)

                    m_lImportErrors += 1

                    GoTo endproc

                End Try

                ' The ID of the history the framework created; in test mode the function returns
                ' Nothing instead, and neither path reaches endproc.
                Return oHistory.ID

            Else

                Return Nothing

            End If

endproc:

            Return oReturnValue

        End Function

        ''' <summary>
        ''' Creates one activity for a user and a contact from text inputs, validating everything
        ''' first and collecting every problem in the import error text and counter. An empty end
        ''' time makes the activity timeless; an empty entity GUID schedules it with the user's own
        ''' contact. Outside test mode the activity is saved and its ID returned.
        ''' </summary>
        Public Function ImportActivity(ByVal lDataDomain As ACTFrameworker.DataDomain, _
                                       ByVal oEntityID As System.Guid, _
                                       ByVal sActivityType As String, _
                                       ByVal sStartTime As String, _
                                       ByVal sEndTime As String, _
                                       ByVal sRegarding As String, _
                                       ByVal sDetails As String, _
                                       ByVal sLocation As String, _
                                       ByVal sPriority As String, _
                                       ByVal sScheduledFor As String, _
                                       ByVal sAttachmentFile As String) As System.Guid

            Dim oActivityType As Act.Framework.Activities.ActivityType = Nothing
            Dim oActivityPriority As Act.Framework.Activities.ActivityPriority = Nothing
            Dim dtStartTime As DateTime
            Dim dtEndTime As DateTime
            Dim bIsTimeless As Boolean
            Dim oAttachment As Act.Framework.SupplementalFiles.Attachment = Nothing
            Dim oActivity As Act.Framework.Activities.ActivityTemplate
            Dim oReturnValue As System.Guid

            Dim oContact As Act.Framework.Contacts.Contact
            Dim oCompany As Act.Framework.Companies.Company = Nothing
            Dim oContactList As Act.Framework.Contacts.ContactList = Nothing
            Dim oUser As Act.Framework.Users.User = Nothing

            ClearError()

            ClearImportMessage()

            oReturnValue = Guid.Empty

            Try

                ' sScheduledFor is required: a Nothing user is an error, and when the entity GUID
                ' is empty the contact lookup below also fails on oUser.Contact, adding a second
                ' error.
                oUser = m_ACTFramework.Users.GetUser(sScheduledFor)

            Catch ex As System.Exception

                SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingUser, sScheduledFor) & " " & ex.Message)

                m_lImportErrors += 1

            End Try

            If oUser Is Nothing Then

                SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingUser, sScheduledFor))

                m_lImportErrors += 1

            End If

            'Contactliste bestimmen

            Try

                ' An empty entity GUID falls back to the scheduled user's own contact record.
                If oEntityID.Equals(Guid.Empty) Then

                    oContactList = m_ACTFramework.Contacts.GetContactsByID(Nothing, New Guid() {oUser.Contact.ID})

                Else

                    oContactList = m_ACTFramework.Contacts.GetContactsByID(Nothing, New Guid() {oEntityID})

                End If

            Catch ex As System.Exception

                SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingContactFromID, oEntityID) & " " & ex.Message)

                m_lImportErrors += 1

            End Try

            If oContactList Is Nothing OrElse oContactList.Count = 0 Then

                SetImportError(String.Format(ResACTFrameworker.ErrorGUIDNotExistsInDataDomain, lDataDomain.ToString))

                m_lImportErrors += 1

            End If

            Try

                oActivityType = m_ACTFramework.Activities.GetActivityType(sActivityType)

            Catch ex As System.Exception

                SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingActivityType, sActivityType) & " " & ex.Message)

                m_lImportErrors += 1

            End Try

            If oActivityType Is Nothing Then

                SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingActivityType, sActivityType))

                m_lImportErrors += 1

            End If

            If Not DateTime.TryParse(sStartTime, dtStartTime) Then

                SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingStartTime, sStartTime))

                m_lImportErrors += 1

            End If

            ' An empty end time means timeless; the start time is then used as both start and end
            ' in CreateActivity.
            If String.IsNullOrEmpty(sEndTime) Then

                bIsTimeless = True

            Else

                bIsTimeless = False

                If Not DateTime.TryParse(sEndTime, dtEndTime) Then

                    SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingEndTime, sEndTime))

                    m_lImportErrors += 1

                End If

            End If

            Try

                ' Priority is resolved by name; as with the other lookups, an exception followed
                ' by Nothing counts two errors.
                oActivityPriority = m_ACTFramework.Activities.GetActivityPriority(sPriority)

            Catch ex As System.Exception

                SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingActivityPriority, sPriority) & " " & ex.Message)

                m_lImportErrors += 1

            End Try

            If oActivityPriority Is Nothing Then

                SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingActivityPriority, sPriority))

                m_lImportErrors += 1

            End If

            If Not String.IsNullOrEmpty(sAttachmentFile) Then

                If Not IO.File.Exists(sAttachmentFile) Then

                    SetImportError(String.Format(ResACTFrameworker.ErrorCantFindFileX, sAttachmentFile))

                    m_lImportErrors += 1

                Else

                    Try

                        oAttachment = m_ACTFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.Activity, _
                                                                                         sAttachmentFile, _
                                                                                         IO.Path.GetFileName(sAttachmentFile), _
                                                                                         False)

                    Catch ex As System.Exception

                        SetImportError(String.Format(ResACTFrameworker.ErrorWhileCreatingAttachmentFromFileX, sAttachmentFile))

                        m_lImportErrors += 1

                    End Try

                End If

            End If

            ' Any error from the checks above skips the creation step entirely.
            If m_lImportErrors > 0 Then

                GoTo endproc

            End If

            'Neues Objekt

            Try

                If bIsTimeless Then

                    oActivity = m_ACTFramework.Activities.CreateActivity(oActivityType, _
                                                                     dtStartTime, _
                                                                     dtStartTime, _
                                                                     oUser.ID)

                Else

                    oActivity = m_ACTFramework.Activities.CreateActivity(oActivityType, _
                                                                         dtStartTime, _
                                                                         dtEndTime, _
                                                                         oUser.ID)

                End If

                ' Properties are set on the template even in test mode; only the Update that saves
                ' it is skipped there.
                oActivity.IsTimeless = bIsTimeless

                oActivity.Priority = oActivityPriority

                oActivity.Location = sLocation

                oActivity.Regarding = sRegarding

                oActivity.Details = sDetails

                If Not oAttachment Is Nothing Then

                    oActivity.Attachment = oAttachment

                End If

                ' A new contact collection is assigned, then every contact from the list is added
                ' to it.
                oActivity.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection

                For Each oContact In oContactList

                    oActivity.ActivityContacts.Add(oContact)

                Next

            Catch ex1 As System.Exception

                SetImportError(ResACTFrameworker.ErrorWhileCreatingActivity & " (Setting Properties) " & ex1.Message)

                m_lImportErrors += 1

                GoTo endproc

            End Try

            If Not m_bIsTestMode Then

                Try

                    oActivity.Update()

                Catch ex1 As System.Exception

                    SetImportError(ResACTFrameworker.ErrorWhileCreatingActivity & " " & ex1.Message)

                    m_lImportErrors += 1

                    GoTo endproc

                End Try

                ' Outside test mode the saved activity's ID is returned; in test mode the template
                ' is dropped and endproc returns the initial value.
                Return oActivity.ActivityId

            Else

                oActivity = Nothing

            End If

endproc:
            Return oReturnValue

        End Function

        ''' <summary>
        ''' Bereitet Insert vor und ruft das Update auf
        ''' </summary>
        ''' <param name="lACTDomain">Domain eines Contacts, einer Company, Gruppe oder Opportunities</param>
        ''' <param name="PrimeFieldName">Displayname des PrimeFieldNames</param>
        ''' <param name="PrimeFieldValue">Wert für neuen Record</param>
        ''' <returns>GUID des Records oder Guid.empty</returns>
        Public Function CreateNewRecord(ByVal lACTDomain As ACTFrameworker.DataDomain, _
                                        ByVal PrimeFieldName As String, _
                                        ByVal PrimeFieldValue As String) As Guid
            Dim oMutable As MutableEntity = Nothing
            Dim sFieldname(0) As String
            Dim sFieldvalue(0) As String
            Dim ReturnValue As Guid

            ClearError()
            ClearImportMessage()
            ReturnValue = Guid.Empty

            'Daten bearbeiten
            Try
                ' Creates an unsaved record of the domain; an unsupported domain or a failed
                ' create sets an error and leaves the function with its default result.
                Select Case lACTDomain
                    Case DataDomain.Contact
                        oMutable = m_ACTFramework.Contacts.CreateContact()
                    Case DataDomain.Company
                        oMutable = m_ACTFramework.Companies.CreateCompany()
                    Case DataDomain.Group
                        oMutable = m_ACTFramework.Groups.CreateGroup()
                    Case DataDomain.Opportunity
                        oMutable = m_ACTFramework.Opportunities.CreateOpportunity()

                    Case Else
                        SetError(String.Format(ResACTFrameworker.ErrorCantCreateNewRecordFromValue, lACTDomain.ToString, PrimeFieldValue) & " " & String.Format(ResACTFrameworker.ErrorDataDomainNotSupported, lACTDomain.ToString))
                        Exit Function
                End Select

            Catch ex As System.Exception
                SetError(String.Format(ResACTFrameworker.ErrorCantCreateNewRecordFromValue, lACTDomain.ToString, PrimeFieldValue) & " " & ex.Message)
                Exit Function
            End Try

            'Eigenschaften belegen
            'kein Testmodus
            Me.m_bIsTestMode = False

            sFieldname(0) = PrimeFieldName
            sFieldvalue(0) = PrimeFieldValue
            ' Writes the single prime field through the general import path with both overwrite
            ' flags and case-sensitive comparison set to True; that path also calls Update when
            ' the value counted as changed.
            SetFieldValuesOfEntity(lACTDomain, oMutable, sFieldname, sFieldvalue, True, True, True)

            ' Errors from the import path are copied into the regular error state, and the unsaved
            ' record is cancelled.
            If Me.m_lImportErrors > 0 Then
                SetError(String.Format(ResACTFrameworker.ErrorCantCreateNewRecordFromValue, lACTDomain.ToString, PrimeFieldValue) & " " & Me.ImportErrorMessage)
                If Not oMutable Is Nothing Then
                    oMutable.Cancel()
                    oMutable = Nothing
                End If
                Exit Function
            Else
                Return oMutable.ID
            End If

        End Function

        ''' <summary>
        ''' Importiert die Daten für genau einen Record
        ''' </summary>
        ''' <param name="lACTDomain">Domain eines Contacts, einer Company, Gruppe oder Opportunities</param>
        ''' <param name="oGUID">Guid des Records, der verändert werden soll</param>
        ''' <param name="FieldNames">Displaynames der Spalten, die mit Werten belegt werden sollen</param>
        ''' <param name="FieldValues">Stringrepraesentierende Werte, welche in die Spalten geschreiben werden sollen.. Ein Update ist immer nötig!</param>
        ''' <param name="bEmptyOverwrites">bei true, werden vorhandene Werte mit einem leeren String überschrieben</param>
        ''' <param name="bDataOverwrites">bei True, werden vorhandene Werte mit anderen Werte überschrieben (ungleiche Strings)</param>
        ''' <param name="bCompareCaseSensitive">bei False, werden Default-Vergleiche zwischen bestehenden und neuen Werten duchgeführt</param>
        ''' <param name="bIsTestMode">bei True, wird der Versuchsmodus eingestellt</param>
        Public Sub ImportData(ByVal lACTDomain As ACTFrameworker.DataDomain, _
                                       ByVal oGUID As System.Guid, _
                                       ByVal FieldNames() As String, _
                                       ByVal FieldValues() As String, _
                                       ByVal bEmptyOverwrites As Boolean, _
                                       ByVal bDataOverwrites As Boolean, _
                                       ByVal bCompareCaseSensitive As Boolean, _
                                       ByVal bIsTestMode As Boolean)

            Dim oMutableEntityList As MutableEntityList = Nothing
            Dim oMutableEntity As MutableEntity
            Dim oGUIDs(0) As Guid

            ClearError()

            ClearImportMessage()

            ' The parameter overwrites the shared test-mode flag, so it stays in effect for later
            ' operations on this instance until changed again.
            m_bIsTestMode = bIsTestMode

            ' Record-level failures set the error count to the number of fields, treating every
            ' field as failed. Example: five field names with an empty GUID give ImportErrors 5.
            If oGUID.Equals(Guid.Empty) Then

                SetImportError(String.Format(ResACTFrameworker.MaskRecordError, "Nothing", ResACTFrameworker.ErrorMissingGUID))

                m_lImportErrors = FieldNames.Length

                Exit Sub

            End If

            'Contact suchen

            oGUIDs(0) = oGUID

            ' A domain without a branch leaves the list Nothing, which the check below reports as
            ' a missing record.
            Select Case lACTDomain
                Case DataDomain.Contact
                    oMutableEntityList = m_ACTFramework.Contacts.GetContactsByID(Nothing, oGUIDs)
                Case DataDomain.Company
                    oMutableEntityList = m_ACTFramework.Companies.GetCompaniesByID(Nothing, oGUIDs)
                Case DataDomain.Group
                    oMutableEntityList = m_ACTFramework.Groups.GetGroupsByID(Nothing, oGUIDs)
                Case DataDomain.Opportunity
                    oMutableEntityList = m_ACTFramework.Opportunities.GetOpportunitiesByID(Nothing, oGUIDs)
            End Select

            If oMutableEntityList Is Nothing Then

                SetImportError(String.Format(ResACTFrameworker.MaskRecordError, oGUID.ToString, String.Format(ResACTFrameworker.ErrorGUIDNotExistsInDataDomain, lACTDomain.ToString)))

                m_lImportErrors = FieldNames.Length

                Exit Sub

            End If

            If oMutableEntityList.Count = 0 Then

                SetImportError(String.Format(ResACTFrameworker.MaskRecordError, oGUID.ToString, String.Format(ResACTFrameworker.ErrorGUIDNotExistsInDataDomain, lACTDomain.ToString)))

                m_lImportErrors = FieldNames.Length

                Exit Sub

            ElseIf oMutableEntityList.Count <> 1 Then

                ' More than one result for a single GUID is treated as ambiguous, and no field is
                ' written.
                SetImportError(String.Format(ResACTFrameworker.MaskRecordError, oGUID.ToString, String.Format(ResACTFrameworker.ErrorGUIDNotUniqueInDataDomain, lACTDomain.ToString)))

                m_lImportErrors = FieldNames.Length

                Exit Sub

            End If

            oMutableEntity = oMutableEntityList.GetMutableEntity(0)

            If oMutableEntity Is Nothing Then

                SetImportError(String.Format(ResACTFrameworker.MaskRecordError, oGUID.ToString, String.Format(ResACTFrameworker.ErrorGUIDNotExistsInDataDomain, lACTDomain.ToString)))

                m_lImportErrors = FieldNames.Length

                Exit Sub

            End If

            ' FieldNames and FieldValues are paired by index; FieldValues needs at least as many
            ' entries as FieldNames.
            SetFieldValuesOfEntity(lACTDomain, oMutableEntity, FieldNames, FieldValues, bEmptyOverwrites, bDataOverwrites, bCompareCaseSensitive)

        End Sub

        ''' <summary>
        ''' Changed-value count from the last import call.
        ''' </summary>
        Public ReadOnly Property ImportChangedValues() As Integer
            Get
                Return m_lImportChangedValues
            End Get
        End Property

        Public ReadOnly Property ImportNotChangedValues() As Integer
            Get
                Return m_lImportNotChangedValues
            End Get
        End Property

        Public ReadOnly Property ImportErrors() As Integer
            Get
                Return m_lImportErrors
            End Get
        End Property

        ''' <summary>
        ''' Formats the three counters into the MaskRecordImportInfo resource text in the order
        ''' changed, not changed, errors.
        ''' </summary>
        Public ReadOnly Property ImportMessage() As String
            Get
                Return String.Format(ResACTFrameworker.MaskRecordImportInfo, _
                                     m_lImportChangedValues.ToString, _
                                     m_lImportNotChangedValues.ToString, _
                                     m_lImportErrors.ToString)
            End Get
        End Property


        Public ReadOnly Property ImportErrorMessage() As String
            Get
                Return m_sImportErrorMessage
            End Get
        End Property

        ''' <summary>
        ''' Called at the start of each import entry point so counters and text cover only that
        ''' call.
        ''' </summary>
        Private Sub ClearImportMessage()
            m_sImportErrorMessage = String.Empty
            m_lImportErrors = 0
            m_lImportChangedValues = 0
            m_lImportNotChangedValues = 0
        End Sub

        ''' <summary>
        ''' Keeps all import errors of one call on a single line: line breaks become spaces and
        ''' messages are joined with "; ". Example: "A" then "B" gives "A; B".
        ''' </summary>
        Private Sub SetImportError(ByVal Message As String)

            Message = Message.Replace(ControlChars.CrLf, " ")

            If m_sImportErrorMessage.Equals(String.Empty) Then

                m_sImportErrorMessage = Message

            Else

                m_sImportErrorMessage = m_sImportErrorMessage & "; " & Message

            End If

        End Sub

        ''' <summary>
        ''' übernimmt die eigentliche Zuordnung der Werte.. Ein Update ist immer nötig!
        ''' </summary>
        ''' <param name="lACTDomain">Dateiart nach der verzweigt wird</param>
        ''' <param name="oEntity">ACT!-Object</param>
        ''' <param name="FieldNames">Namen bzw. Werte des Feldes, auch als Text übergeben</param>
        ''' <param name="FieldValues">zuzuweisende Werte</param>
        ''' <param name="bEmptyOverwrites">bei true, werden vorhandene Werte mit einem leeren String überschrieben</param>
        ''' <param name="bDataOverwrites">bei True, werden vorhandene Werte mit anderen Werte überschrieben (ungleiche Strings)</param>
        ''' <param name="bCompareCaseSensitve">bei False, werden Default-Vergleiche zwischen bestehenden und neuen Werten duchgeführt</param>
        Private Sub SetFieldValuesOfEntity(ByVal lACTDomain As ACTFrameworker.DataDomain, _
                                           ByVal oEntity As MutableEntity, _
                                           ByVal FieldNames() As String, _
                                           ByVal FieldValues() As String, _
                                           ByVal bEmptyOverwrites As Boolean, _
                                           ByVal bDataOverwrites As Boolean, _
                                           ByVal bCompareCaseSensitve As Boolean)

            Dim bChanged As Boolean
            Dim i As Integer
            Dim oExistingFieldValue As Object
            Dim oMutableEntityFieldDescriptor As MutableEntityFieldDescriptor
            Dim oNewFieldValue As Object = Nothing
            Dim sExistingFieldValue As String

            ' The permission is tested as a bit mask; without the CanEdit bit no field is
            ' attempted and every field is counted as an error.
            If ((oEntity.EntityPermission And Permission.CanEdit) <> Permission.CanEdit) Then

                SetImportError(String.Format(ResACTFrameworker.MaskRecordError, oEntity.ID.ToString, ResACTFrameworker.ErrorNoAccessToEditRecord))
                m_lImportErrors = FieldNames.Length

            Else

                ' bChanged records whether any field changed so the record is saved once after the
                ' loop rather than once per field.
                bChanged = False

                For i = 0 To FieldNames.Length - 1
                    'Pruefen ob es sich um eine Kontakt-Firmenverlinkung handelt
                    If lACTDomain = ACTFrameworker.DataDomain.Contact And FieldNames(i).ToLower = ResACTDomain.fdnCOMPANYID.ToLower Then

                        ' The company ID display name, the stage ID (STAGEID, or Stage ID as the
                        ' catalogue shows it), and the status and total-amount display names, are matched case-insensitively. They are handled by dedicated
                        ' routines instead of a field descriptor. Those routines return False both
                        ' for skipped values and for errors. Errors are counted inside them, and a
                        ' skip lands in neither counter.
                        If TryLinkContactWithCompany(oEntity, FieldValues(i), bEmptyOverwrites, bDataOverwrites) Then

                            m_lImportChangedValues += 1

                            bChanged = True

                        End If

                    ElseIf lACTDomain = ACTFrameworker.DataDomain.Opportunity And FieldNames(i).Replace(" ", "").ToLower = "STAGEID".ToLower Then

                        If TrySetOpportunityStageID(oEntity, FieldValues(i), bEmptyOverwrites, bDataOverwrites) Then

                            m_lImportChangedValues += 1

                            bChanged = True

                        End If

                    ElseIf lACTDomain = ACTFrameworker.DataDomain.Opportunity And FieldNames(i).ToLower = ResACTDomain.fdnOPSTATUS.ToLower Then

                        If TrySetOpportunityStatus(oEntity, FieldValues(i), bEmptyOverwrites, bDataOverwrites) Then

                            m_lImportChangedValues += 1

                            bChanged = True

                        End If

                    ElseIf lACTDomain = ACTFrameworker.DataDomain.Opportunity And FieldNames(i).ToLower = ResACTDomain.fdnOPTOTALEXTENDEDAMT.ToLower Then

                        If TryAddProductServiceWithExtendedTotalAmountToOpportunity(oEntity, FieldValues(i), bEmptyOverwrites, bDataOverwrites) Then

                            m_lImportChangedValues += 1

                            bChanged = True

                        End If

                    Else

                        'Das zu verändernde Feld ermitteln.

                        Try

                            ' Looks the field up by display name, ignoring case and surrounding
                            ' spaces of the given name.
                            oMutableEntityFieldDescriptor = GetFieldFromDisplayName(FieldNames(i), lACTDomain)

                        Catch ex As System.Exception

                            SetImportError(String.Format(ResACTFrameworker.MaskFieldError, FieldNames(i), ex.Message))

                            m_lImportErrors += 1

                            Continue For

                        End Try

                        If oMutableEntityFieldDescriptor Is Nothing Then

                            SetImportError(String.Format(ResACTFrameworker.MaskFieldError, FieldNames(i), ResACTFrameworker.ErrorCantFindField))

                            m_lImportErrors += 1

                        Else

                            ' Read-only fields are rejected before their current value is even
                            ' read.
                            If oMutableEntityFieldDescriptor.IsReadOnly Then

                                SetImportError(String.Format(ResACTFrameworker.MaskFieldError, FieldNames(i), ResACTFrameworker.ErrorReadOnlyField))

                                m_lImportErrors += 1

                            Else

                                Try

                                    'Bestehenden Wert ermitteln.

                                    oExistingFieldValue = oMutableEntityFieldDescriptor.GetValue(oEntity)

                                Catch ex As System.Exception

                                    SetImportError(String.Format(ResACTFrameworker.MaskFieldError, FieldNames(i), ResACTFrameworker.ErrorCantQueryFieldValue & " " & ex.Message))

                                    m_lImportErrors += 1

                                    Continue For

                                End Try

                                'Existierende Werte überprüfen und speichern

                                If oExistingFieldValue Is Nothing Then

                                    ' Nothing and whitespace-only existing values both end up
                                    ' empty and count as no existing value.
                                    sExistingFieldValue = String.Empty

                                Else

                                    sExistingFieldValue = oExistingFieldValue.ToString.Trim

                                End If

                                ' Decision table. Existing value present: an empty new value
                                ' overwrites only with bEmptyOverwrites; equal text counts as
                                ' unchanged; different text overwrites only with bDataOverwrites.
                                ' No existing value: an empty new value counts as unchanged,
                                ' anything else is written. Only the existing text is trimmed, so
                                ' a new value " Berlin" differs from a stored "Berlin".
                                If sExistingFieldValue.Length > 0 Then

                                    'Entscheidungsabbruch....
                                    If FieldValues(i).Length = 0 Then

                                        If bEmptyOverwrites Then
                                            'mache weiter
                                        Else

                                            m_lImportNotChangedValues += 1

                                            Continue For

                                        End If

                                    ElseIf String.Compare(sExistingFieldValue.Trim, _
                                                          FieldValues(i), _
                                                          Not bCompareCaseSensitve) = 0 Then

                                        ' The third argument of String.Compare is ignoreCase,
                                        ' hence the negation: with bCompareCaseSensitve False,
                                        ' "Berlin" and "berlin" count as equal and nothing is
                                        ' written.
                                        m_lImportNotChangedValues += 1

                                        Continue For

                                    Else

                                        If bDataOverwrites Then
                                            'mache weiter
                                        Else

                                            m_lImportNotChangedValues += 1

                                            Continue For

                                        End If

                                    End If

                                Else

                                    ' Writing an empty value into an empty field changes nothing,
                                    ' so it counts as not changed.
                                    If FieldValues(i).Length = 0 Then

                                        m_lImportNotChangedValues += 1

                                        Continue For

                                    End If

                                End If

                                'TimeoutZEit oder Fehler bei Konvertierung

                                If Not TryParseValueFromString(oMutableEntityFieldDescriptor, FieldValues(i), oNewFieldValue) Then

                                    ' TryParseValueFromString has already recorded the message;
                                    ' only the counter is raised here.
                                    m_lImportErrors += 1

                                Else

                                    'TimeoutZEit oder Fehler beim Speichern

                                    Try

                                        ' In test mode the value is parsed and counted as changed
                                        ' but not set on the record.
                                        If Not m_bIsTestMode Then

                                            oMutableEntityFieldDescriptor.SetValue(oEntity, oNewFieldValue)

                                        End If

                                    Catch ex As System.Exception

                                        SetImportError(String.Format(ResACTFrameworker.MaskFieldError, FieldNames(i), String.Format(ResACTFrameworker.ErrorCantWriteFieldValue, FieldValues(i)) & " " & ex.Message))

                                        m_lImportErrors += 1

                                        Continue For

                                    End Try

                                    'Wenn Phone Nummer, dann masken
                                    'ACHTUNG: Bei der Maskierung wird das Objekt geupdated !

                                    If oMutableEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.PhoneNumber Then

                                        Try

                                            VerifyPhoneNumbers(oEntity, oMutableEntityFieldDescriptor, True)

                                        Catch ex2 As System.Exception

                                            SetImportError(String.Format(ResACTFrameworker.MaskFieldError, FieldNames(i), String.Format(ResACTFrameworker.ErrorCantVerifyPhoneNumber, FieldValues(i)) & " " & ex2.Message))

                                        End Try

                                    End If

                                    ' A phone verification failure only adds a message without
                                    ' raising the error count, and the field still counts as
                                    ' changed.
                                    m_lImportChangedValues += 1

                                    bChanged = True

                                End If

                            End If

                        End If

                    End If

                Next

                ' One save after all fields; a failed Update adds one error for the record, while
                ' the per-field counts stay as they were.
                If bChanged Then

                    Try

                        oEntity.Update()

                    Catch ex As System.Exception

                        SetImportError(String.Format(ResACTFrameworker.MaskRecordError, oEntity.ID.ToString, ResACTFrameworker.ErrorCantSaveChanges & " " & ex.Message))

                        m_lImportErrors += 1

                    End Try

                End If

            End If

        End Sub

        ''' <summary>
        ''' Converts import text into the .NET value a field's Act data type expects, using the
        ''' current culture's Parse methods. It returns False after recording a message on a parse
        ''' failure or an unknown type; an empty or Nothing string succeeds with Nothing, which
        ''' clears the field.
        ''' </summary>
        Private Function TryParseValueFromString(ByVal Field As MutableEntityFieldDescriptor, ByVal sValue As String, ByRef oReturnValue As Object) As Boolean

            Dim bResult As Boolean = True

            If sValue Is Nothing Then

                sValue = String.Empty

            End If

            'Konvertieren abhängig von Typ der Fieldbeschreibung
            Dim oObj As Object

            If sValue.Equals(String.Empty) Then
                oObj = Nothing
            Else
                Try
                    'ACT!-Datentypen in .NET-Datentypen convertieren
                    Select Case Field.ACTFieldType
                        ' Integer.Parse rejects a decimal part, so such text for an Integer field
                        ' is an error, while Money and Numeric fields accept it through
                        ' Decimal.Parse.
                        Case Act.Framework.Database.FieldDataType.[Integer]
                            oObj = Integer.Parse(sValue)
                        Case Act.Framework.Database.FieldDataType.Money
                            oObj = Decimal.Parse(sValue)
                        Case Act.Framework.Database.FieldDataType.Numeric
                            oObj = Decimal.Parse(sValue)
                        ' Boolean.Parse accepts only "True" or "False" in any casing, with
                        ' surrounding spaces; "1" or "yes" fails.
                        Case Act.Framework.Database.FieldDataType.Bit
                            oObj = Boolean.Parse(sValue)
                        ' All four date and time kinds go through DateTime.Parse, so a time-only
                        ' text gets today's date.
                        Case Act.Framework.Database.FieldDataType.DateTime
                            oObj = DateTime.Parse(sValue)
                        Case Act.Framework.Database.FieldDataType.Time
                            oObj = DateTime.Parse(sValue)
                        Case Act.Framework.Database.FieldDataType.ShortDate
                            oObj = DateTime.Parse(sValue)
                        Case Act.Framework.Database.FieldDataType.ShortTime
                            oObj = DateTime.Parse(sValue)
                        Case Act.Framework.Database.FieldDataType.Character
                            oObj = sValue
                        Case Act.Framework.Database.FieldDataType.WideCharacter
                            oObj = sValue
                        Case Act.Framework.Database.FieldDataType.MemoShort, _
                             Act.Framework.Database.FieldDataType.Memo, _
                             Act.Framework.Database.FieldDataType.PhoneNumber, _
                             Act.Framework.Database.FieldDataType.Note
                            oObj = sValue

                        ' Binary and Undefined fields receive the raw string unchanged.
                        Case Act.Framework.Database.FieldDataType.Binary, _
                             Act.Framework.Database.FieldDataType.Undefined
                            oObj = sValue

                        ' Any Act type not listed is refused, so a new field type needs its own
                        ' case here.
                        Case Else

                            SetImportError(String.Format(ResACTFrameworker.MaskFieldError, Field.DisplayName, String.Format(ResACTFrameworker.ErrorCantConvertValueBecauseOfUnknownType, sValue, Field.ACTFieldType.ToString)))

                            bResult = False

                            oObj = Nothing

                    End Select
                Catch ex As System.Exception

                    SetImportError(String.Format(ResACTFrameworker.MaskFieldError, Field.DisplayName, String.Format(ResACTFrameworker.ErrorCantConvertValue, sValue, Field.ACTFieldType.ToString) & " " & ex.Message))

                    bResult = False

                    oObj = Nothing

                End Try
            End If

endproc:
            oReturnValue = oObj

            Return bResult

        End Function

        ''' <summary>
        ''' Sets or clears a contact's company link from a GUID string; empty text means no company.
        ''' The link changes only when the new ID differs from the current one and the overwrite
        ''' flags allow it; bad input sets an import error and counts it. Returns True only when a
        ''' change was made or, in test mode, would have been made.
        ''' </summary>
        Private Function TryLinkContactWithCompany(ByVal oContactEntity As MutableEntity, ByVal sCompanyID As String, ByVal bEmptyOverwrites As Boolean, ByVal bDataOverwrites As Boolean) As Boolean

            Dim oCompanyList As Act.Framework.Companies.CompanyList = Nothing
            Dim oCompany As Act.Framework.Companies.Company
            Dim oNeuerFirmennummer As System.Guid
            Dim oContact As Act.Framework.Contacts.Contact

            Dim bResult As Boolean = False

            If oContactEntity Is Nothing Then

                SetImportError(ResACTFrameworker.ErrorMissingContactToLinkWithCompany)

                m_lImportErrors += 1

                GoTo endproc

            End If

            Try

                ' CType throws when the entity is not a contact, and the Catch turns that into an
                ' error.
                oContact = CType(oContactEntity, Act.Framework.Contacts.Contact)

            Catch ex As System.Exception

                SetImportError(ResACTFrameworker.ErrorEntityIsNotAContact)

                m_lImportErrors += 1

                GoTo endproc

            End Try

            'Alten und neuen Wert der Firmennummer des Kontaktes bestimmen und im Falle eines leeren Wertes

            If String.IsNullOrEmpty(sCompanyID) Then

                oNeuerFirmennummer = Guid.Empty

            Else

                Try

                    ' The Guid constructor accepts the standard textual forms, with or without
                    ' braces and hyphens; anything else is an import error.
                    oNeuerFirmennummer = New Guid(sCompanyID)

                Catch ex As System.Exception

                    SetImportError(String.Format(ResACTFrameworker.ErrorValueIsNoGUID, sCompanyID))

                    m_lImportErrors += 1

                    GoTo endproc

                End Try

            End If

            'Gleiche Firmennummer, dann nicht machen

            If oNeuerFirmennummer = oContact.CompanyID Then GoTo endproc

            'Leerer Wert überschreibt vorhandenen Wert

            If oNeuerFirmennummer = Guid.Empty And Not bEmptyOverwrites Then GoTo endproc

            'Vorhandener Wert wird nicht überschrieben

            If oContact.CompanyID <> Guid.Empty And Not bDataOverwrites Then

                GoTo endproc

            End If

            ' The order of the checks above matters: an equal ID ends first, then an empty value
            ' without bEmptyOverwrites, then an existing link without bDataOverwrites. Example:
            ' current link set, new text empty, bEmptyOverwrites True but bDataOverwrites False
            ' ends at the third check.
            If oNeuerFirmennummer = Guid.Empty Then

                Try

                    If Not m_bIsTestMode Then

                        oContact.ClearCompanyLink()

                    End If

                Catch ex As System.Exception

                    m_lImportErrors += 1

                    SetImportError(String.Concat(ResACTFrameworker.ErrorWhileRemovingCompanyLink, " ", ex.Message))

                    GoTo endproc

                End Try

            Else

                'Geänderte Firmennummer, dann machen suchen

                Try

                    ' The company is fetched to confirm it exists; a failed or empty lookup stops
                    ' before any link change.
                    oCompanyList = m_ACTFramework.Companies.GetCompaniesByID(Nothing, New Guid() {oNeuerFirmennummer})

                Catch ex As System.Exception

                    If oCompanyList Is Nothing OrElse oCompanyList.Count = 0 Then
                        SetImportError(String.Concat(String.Format(ResACTFrameworker.CantFindCompanyID, sCompanyID), " ", ex.Message))

                        m_lImportErrors += 1

                        GoTo endproc

                    End If

                End Try

                If oCompanyList Is Nothing OrElse oCompanyList.Count = 0 Then

                    SetImportError(String.Format(ResACTFrameworker.CantFindCompanyID, sCompanyID))

                    m_lImportErrors += 1

                    GoTo endproc

                End If

                ' Only the first returned company is linked.
                oCompany = CType(oCompanyList(0), Act.Framework.Companies.Company)

                'Jetzt Firma verlinken

                Try

                    If Not m_bIsTestMode Then

                        oContact.SetCompanyLink(oCompany)

                    End If

                Catch ex As System.Exception

                    m_lImportErrors += 1

                    SetImportError(String.Concat(ResACTFrameworker.ErrorWhileLinkingContactWithCompany, " ", ex.Message))

                    GoTo endproc

                End Try

            End If

            bResult = True

endproc:
            Return bResult

        End Function

        ''' <summary>
        ''' Maps text to an opportunity status: "0" or "open", "1" or "won", "2" or "lost", "3" or
        ''' "inactive", ignoring case. Other text is an import error. The status is set only when it
        ''' differs from the current one, and True is returned only then.
        ''' </summary>
        Private Function TrySetOpportunityStatus(ByVal oOpportunityEntity As MutableEntity, ByVal sStatus As String, ByVal bEmptyOverwrites As Boolean, ByVal bDataOverwrites As Boolean) As Boolean
            Dim newStatus As Act.Framework.Opportunities.OpportunityStatus
            Dim oOpportunity As Act.Framework.Opportunities.Opportunity = Nothing
            Dim bResult As Boolean = False

            If oOpportunityEntity Is Nothing Then

                SetImportError(ResACTFrameworker.ErrorMissingOpportunityToSetStatus)

                m_lImportErrors += 1

                GoTo endproc

            End If

            Try

                oOpportunity = CType(oOpportunityEntity, Act.Framework.Opportunities.Opportunity)

            Catch ex As System.Exception

                SetImportError(ResACTFrameworker.ErrorEntityIsNotAnOpportunity)

                m_lImportErrors += 1

                GoTo endproc

            End Try

            ' sStatus must not be Nothing: ToLower runs outside any Try.
            Select Case sStatus.ToLower
                Case "0", "open"
                    newStatus = Act.Framework.Opportunities.OpportunityStatus.Open
                Case "1", "won"
                    newStatus = Act.Framework.Opportunities.OpportunityStatus.Won
                Case "2", "lost"
                    newStatus = Act.Framework.Opportunities.OpportunityStatus.Lost
                Case "3", "inactive"
                    newStatus = Act.Framework.Opportunities.OpportunityStatus.Inactive
                Case Else
                    SetImportError(String.Format(ResACTFrameworker.ErrorWrongStatusValueXMustBeZeroToThree, sStatus))

                    m_lImportErrors += 1

                    GoTo endproc
            End Select

            If newStatus <> oOpportunity.Status Then
                Try

                    If Not m_bIsTestMode Then

                        oOpportunity.Status = newStatus

                    End If

                Catch ex As System.Exception

                    m_lImportErrors += 1

                    SetImportError(String.Format(ResACTFrameworker.ErrorWhileSettingStatusForOpportunity, sStatus) & " " & ex.Message)

                    GoTo endproc

                End Try

                bResult = True

            End If

endproc:

            Return bResult
        End Function

        ''' <summary>
        ''' Sets an opportunity's stage from a GUID string, following the same equal, empty and
        ''' overwrite checks as the company link. A non-empty ID is resolved through the stage
        ''' manager and assigned outside test mode.
        ''' </summary>
        Private Function TrySetOpportunityStageID(ByVal oOpportunityEntity As MutableEntity, ByVal sStageID As String, ByVal bEmptyOverwrites As Boolean, ByVal bDataOverwrites As Boolean) As Boolean

            Dim oOpportunity As Act.Framework.Opportunities.Opportunity = Nothing
            Dim oStage As Act.Framework.Opportunities.Stage = Nothing
            Dim newStageID As System.Guid
            Dim bResult As Boolean = False

            If oOpportunityEntity Is Nothing Then

                SetImportError(ResACTFrameworker.ErrorMissingOpportunityToSetStageID)

                m_lImportErrors += 1

                GoTo endproc

            End If

            Try

                oOpportunity = CType(oOpportunityEntity, Act.Framework.Opportunities.Opportunity)

            Catch ex As System.Exception

                SetImportError(ResACTFrameworker.ErrorEntityIsNotAnOpportunity)

                m_lImportErrors += 1

                GoTo endproc

            End Try

            'Alten und neuen Wert der StageID des Kontaktes bestimmen und im Falle eines leeren Wertes

            If String.IsNullOrEmpty(sStageID) Then

                newStageID = Guid.Empty

            Else

                Try

                    ' Text that is not a GUID is counted as an import error and nothing is
                    ' assigned.
                    newStageID = New Guid(sStageID)

                Catch ex As System.Exception

                    SetImportError(String.Format(ResACTFrameworker.ErrorValueIsNoGUID, sStageID))

                    m_lImportErrors += 1

                    GoTo endproc

                End Try

            End If

            'Gleiche StageID, dann nicht machen

            If newStageID = oOpportunity.Stage.ID Then GoTo endproc

            'Leerer Wert überschreibt vorhandenen Wert

            If newStageID = Guid.Empty And Not bEmptyOverwrites Then GoTo endproc

            ' An existing stage is kept unless bDataOverwrites allows replacing it.
            If oOpportunity.Stage.ID <> Guid.Empty And Not bDataOverwrites Then GoTo endproc

            'Leerer Stage-ID

            If newStageID = Guid.Empty Then

                If Not m_bIsTestMode Then

                End If

            Else

                'Geänderte Stage-ID, dann machen suchen

                Try

                    ' An exception and a Nothing result are reported separately; either stops
                    ' before the assignment.
                    oStage = m_ACTFramework.StageManager.GetStage(newStageID)

                Catch ex As System.Exception

                    SetImportError(String.Format(ResACTFrameworker.ErrorWhileGettingStageFromStageID, sStageID) & " " & ex.Message)

                    m_lImportErrors += 1

                    GoTo endproc

                End Try

                If oStage Is Nothing Then

                    SetImportError(String.Format(ResACTFrameworker.ErrorUnableToGetStageFromStageID, sStageID))

                    m_lImportErrors += 1

                    GoTo endproc

                End If

                'Jetzt Stage-ID

                Try

                    If Not m_bIsTestMode Then

                        oOpportunity.[Stage] = oStage

                    End If

                Catch ex As System.Exception

                    m_lImportErrors += 1

                    SetImportError(String.Format(ResACTFrameworker.ErrorWhileSettingStageIDForOpportunity, sStageID) & " " & ex.Message)

                    GoTo endproc

                End Try

            End If

            bResult = True

endproc:
            Return bResult

        End Function

        ''' <summary>
        ''' Adds a product line priced at the given amount to an opportunity. Empty text is skipped
        ''' without error; non-decimal text is an import error. Outside test mode a new opportunity
        ''' product is created, tied to this opportunity, filled with fixed values and saved, then
        ''' passed to UpdateProducts; each successful call adds one more line.
        ''' </summary>
        Private Function TryAddProductServiceWithExtendedTotalAmountToOpportunity(ByVal oOpportunityEntity As MutableEntity, ByVal sPrice As String, ByVal bEmptyOverwrites As Boolean, ByVal bDataOverwrites As Boolean) As Boolean

            Dim decPrice As Decimal
            Dim oOpportunity As Act.Framework.Opportunities.Opportunity = Nothing
            Dim oOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct = Nothing
            Dim bResult As Boolean = False

            If oOpportunityEntity Is Nothing Then

                SetImportError(ResACTFrameworker.ErrorMissingOpportunityToAddProductPrice)

                m_lImportErrors += 1

                GoTo endproc

            End If

            Try

                oOpportunity = CType(oOpportunityEntity, Act.Framework.Opportunities.Opportunity)

            Catch ex As System.Exception

                SetImportError(ResACTFrameworker.ErrorEntityIsNotAnOpportunity)

                m_lImportErrors += 1

                GoTo endproc

            End Try

            'Leerer Wert wird nicht übernommen

            If String.IsNullOrEmpty(sPrice) Then

                GoTo endproc

            End If

            ' Decimal.TryParse follows the current culture for decimal and group separators.
            If Not Decimal.TryParse(sPrice, decPrice) Then

                SetImportError(String.Format(ResACTFrameworker.ErrorUnableToConvertValueXToDecimal, sPrice))

                m_lImportErrors += 1

            Else

                Try

                    If Not m_bIsTestMode Then

                        oOpportunityProduct = m_ACTFramework.Products.OpportunityProductManager.CreateCustomEntity()

                        oOpportunityProduct.CustomSubEntityFields.Opportunities = m_ACTFramework.Opportunities.GetOpportunitiesByID(Nothing, New System.Guid() {oOpportunity.ID})

                        'Das sind auch Produkte/Services, die aber immer zugewiesen werden müssen.. Flag für Relation
                        oOpportunityProduct.CustomSubEntityFields.HasOpportunitiesChanged = True
                        ' StopListening and StartListening bracket the manually set amounts and
                        ' the save. Example: "1500" gives Price 1500, Quantity 1, Cost 0, Discount
                        ' 0, DiscountPrice 1500 and Total 1500.
                        oOpportunityProduct.Calculations.StopListening()
                        oOpportunityProduct.Name = ResACTDomain.dnProductService
                        oOpportunityProduct.ItemNumber = String.Empty
                        oOpportunityProduct.Price = decPrice
                        oOpportunityProduct.Cost = 0
                        oOpportunityProduct.Discount = 0
                        oOpportunityProduct.Quantity = 1
                        oOpportunityProduct.DiscountPrice = decPrice
                        oOpportunityProduct.Total = decPrice
                        oOpportunityProduct.Update()
                        oOpportunityProduct.Calculations.StartListening()

                        ' The saved product is then handed to the opportunity in a one-element
                        ' array.
                        oOpportunity.UpdateProducts(New Act.Framework.Opportunities.OpportunityProduct() {oOpportunityProduct}, Nothing)

                    End If

                Catch ex As System.Exception

                    m_lImportErrors += 1

                    SetImportError(String.Format(ResACTFrameworker.ErrorWhileAddingProductPriceXToOpportunity, sPrice) & " " & ex.Message)

                    GoTo endproc

                End Try

                bResult = True

            End If

endproc:

            Return bResult

        End Function

        ''' <summary>
        ''' Normalises a phone field after it was written: strips a leading country prefix, rebuilds
        ''' the raw digits, picks a country code and mask, writes the number back outside test mode
        ''' and, with DoUpdate, saves the record.
        ''' </summary>
        Private Sub VerifyPhoneNumbers(ByVal oItem As MutableEntity, ByVal oField As MutableEntityFieldDescriptor, ByVal DoUpdate As Boolean)
            Dim ValueCountryCode As Integer
            Dim oPhoneField As Act.Framework.Phones.PhoneNumberFieldDescriptor
            Dim oPhoneNumber As Act.Framework.Phones.PhoneNumber
            Dim oMask As Act.Framework.Phones.Mask = Nothing
            Dim CountryName As String = String.Empty
            Dim oldNumber As String
            Dim newNumber As String
            Dim newFormattedNumber As String
            ' The phone descriptor is looked up by the field's internal Name, not its display
            ' name.
            oPhoneField = m_ACTFramework.PhoneManager.GetPhoneNumberFieldDescriptor(oField.Name)
            oPhoneNumber = CType(oPhoneField.GetValue(oItem), Act.Framework.Phones.PhoneNumber)
            If Not oPhoneNumber Is Nothing Then
                oldNumber = oPhoneNumber.FormattedNumber
                ' FilterCountryCode fills ValueCountryCode and CountryName by reference and
                ' returns the number without the prefix; FilterPhoneNumbers then keeps only its
                ' digits for the raw number.
                newFormattedNumber = FilterCountryCode(oldNumber, ValueCountryCode, CountryName)
                newNumber = FilterPhoneNumbers(newFormattedNumber)
                ' Work happens only when the stored raw and formatted numbers differ or the prefix
                ' filter changed the formatted text.
                If String.Compare(oPhoneNumber.RawNumber, oldNumber) <> 0 Or _
                   String.Compare(oldNumber, newFormattedNumber) <> 0 Then

                    oPhoneNumber.RawNumber = newNumber
                    oPhoneNumber.FormattedNumber = newFormattedNumber
                    ' With a recognised prefix the mask is searched by country name first with
                    ' False, then with True, then as the record's default mask.
                    If ValueCountryCode > 0 Then
                        oPhoneNumber.CountryCode = ValueCountryCode
                        If Not String.IsNullOrEmpty(CountryName) Then
                            oMask = m_ACTFramework.PhoneManager.GetDefaultMask(CountryName, False)
                            If Not oMask Is Nothing Then
                                oPhoneNumber.Mask = oMask
                            Else
                                oMask = m_ACTFramework.PhoneManager.GetDefaultMask(CountryName, True)
                                If Not oMask Is Nothing Then
                                    oPhoneNumber.Mask = oMask
                                Else
                                    oMask = m_ACTFramework.PhoneManager.GetDefaultMask(oItem)
                                    oPhoneNumber.Mask = oMask
                                End If
                            End If
                        End If
                    Else
                        ' Without a prefix, a missing country code is taken from the existing
                        ' mask, or from the record's default mask when none is set.
                        If oPhoneNumber.CountryCode = 0 Then
                            If oPhoneNumber.Mask Is Nothing Then
                                oMask = m_ACTFramework.PhoneManager.GetDefaultMask(oItem)
                                If Not oMask Is Nothing Then
                                    oPhoneNumber.Mask = oMask
                                    oPhoneNumber.CountryCode = m_ACTFramework.PhoneManager.GetCountryCodeFromCountry(oMask.Country.Name)
                                End If
                            Else
                                oPhoneNumber.CountryCode = m_ACTFramework.PhoneManager.GetCountryCodeFromCountry(oPhoneNumber.Mask.Country.Name)
                            End If
                        Else
                            ' A known code but no mask: the country name is read from the
                            ' telephony registry and its default mask applied when a name is
                            ' found.
                            If oPhoneNumber.Mask Is Nothing Then
                                CountryName = GetCountryNameFromCountryCode(oPhoneNumber.CountryCode.ToString)
                                If Not CountryName.Equals(String.Empty) Then
                                    oPhoneNumber.Mask = m_ACTFramework.PhoneManager.GetDefaultMask(CountryName, True)
                                End If
                            End If
                        End If
                    End If

                    ' The number object is changed in memory before this point even in test mode;
                    ' only writing it back and saving are skipped.
                    If Not m_bIsTestMode Then
                        oPhoneField.SetValue(oItem, oPhoneNumber)

                        If DoUpdate Then
                            oItem.Update()
                        End If
                    End If
                End If
            End If
        End Sub

#Region "Filtern von Ländercodes"
        ''' <summary>
        ''' Filtert die Ländervorwahl eines Telefonstrings und gibt den übrigen String zurück.+++49-123-4567890 wird zu 0123-4567890.
        ''' </summary>
        ''' <param name="sNumbers">Telefonnummer, die verifiziert werden soll</param>
        ''' <param name="lCountryCode">Übergabeparameter für gefundenen Ländercode</param>
        ''' <param name="sCountryName">Übergabeparameter für gefundenen Ländernamen</param>
        ''' <returns>Nummer ohne Ländervorwahl, wenn sie mit eindeutigem Ländercode beginnt</returns>
        Private Function FilterCountryCode(ByVal sNumbers As String, ByRef lCountryCode As Integer, ByRef sCountryName As String) As String

            Dim sBuffer As New System.Text.StringBuilder
            Dim i, j As Integer
            Dim oChar As Char

            lCountryCode = 0
            sCountryName = String.Empty

            'Falls kein Wert übergeben wird
            If sNumbers Is Nothing Then

                Return String.Empty

            Else

                ' Trims and collapses "++" into "+" in one pass, so "+++" becomes "++"; the
                ' remaining leading "+" is then removed below and the loop skips the other one as
                ' a non-digit.
                sNumbers = sNumbers.Trim().Replace("++", "+")

            End If

            'Falls die Nummer zu kurz ist, um als sich abweichende Vorwahl zu enthalten
            If sNumbers.Length < 6 Then

                ' Input of fewer than six characters after trimming comes back unchanged with no
                ' country code.
                Return sNumbers

            End If

            Dim sRest As String = sNumbers

            Try

                ' Only numbers starting with "+" or "00" are examined; anything else is returned
                ' as given. Example: "0033 1 2345 6789" loses the "00" and "+33 1 2345 6789" loses
                ' the "+".
                If sRest.IndexOf("+") = 0 Or sNumbers.IndexOf("00") = 0 Then
                    'Umwandeln + in entsprechende Minus führende Sequenz
                    If sRest.IndexOf("+") = 0 Then
                        sRest = sRest.Substring(1)
                    Else
                        sRest = sRest.Substring(2)
                    End If

                    'Makieren der Vorwahl
                    For i = 0 To sRest.Length - 1
                        ' Digits accumulate across separators, so "+3-3 1" tries "3", then "33".
                        ' Each prefix of up to three digits is looked up in the registry, and the
                        ' first that names a country wins.
                        oChar = sRest(i)
                        If oChar >= "0"c And oChar <= "9"c Then
                            sBuffer.Append(oChar)
                            'nach drei Stellen kennt niemand mehr die Vorwahl
                            If sBuffer.Length < 4 Then
                                ' Shorter codes are tried first: for "+331..." the lookup for "3"
                                ' comes before "33", so a registry entry under "3" would be taken
                                ' instead.
                                sCountryName = GetCountryNameFromCountryCode(sBuffer.ToString)
                                If Not sCountryName = String.Empty Then
                                    lCountryCode = Integer.Parse(sBuffer.ToString)
                                    'Ab hier übrigbleibendene Rumpfnummer
                                    sRest = sRest.Substring(i + 1).Trim

                                    ' When the found code equals the machine's current dialing
                                    ' code, a "0" is inserted before the first remaining digit
                                    ' unless it already is one. Example: matching code 33 with
                                    ' rest "1 2345 6789" gives "01 2345 6789".
                                    If lCountryCode = m_lCurrentCountryCode Then
                                        j = GetPosOfNextNumber(sRest)
                                        If j >= 0 Then
                                            If sRest(j) <> "0"c Then
                                                sRest = sRest.Insert(j, "0")
                                            End If
                                        End If
                                    End If
                                    Return sRest

                                End If
                            End If
                        End If
                    Next

                End If

                ' No code found within the first three digits: the cleaned input is returned with
                ' lCountryCode still 0.
                Return sNumbers

            Catch ex As Exception

                Return sNumbers

            End Try

        End Function

        ''' <summary>
        ''' Returns the country name stored under a dialing code in the Windows telephony country
        ''' list, or an empty string. Two key names are tried in the default registry view, then the
        ''' same two in the 64-bit view; the first key that opens is used to reach the code's subkey
        ''' and its Name value.
        ''' </summary>
        Private Function GetCountryNameFromCountryCode(ByVal sCountryCode As String) As String

            Dim bIs64Bit As Boolean
            Dim oReg As RegistryKey = Nothing
            Dim sValue As String
            Dim sKey As String
            Dim sRegPath As String
            Dim sRegKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Telephony\Country List"
            Dim sCCKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Telephony\Country/region List"
            Dim sValueName As String

            '1. Emptycheck für Ländervorwahl

            If String.IsNullOrEmpty(sCountryCode) Then Return String.Empty

            sCountryCode = sCountryCode.Trim()

            If sCountryCode.Length = 0 Then Return String.Empty

            '2. Öffnen des Registry-Ast

            bIs64Bit = False
            sRegPath = sRegKey
            Try
                oReg = Registry.LocalMachine.OpenSubKey(sRegPath, False)
            Catch ex As Exception
                oReg = Nothing
            End Try
            If oReg Is Nothing Then
                sRegPath = sCCKey
                Try
                    oReg = Registry.LocalMachine.OpenSubKey(sRegPath, False)
                Catch ex As Exception
                    oReg = Nothing
                End Try
                If oReg Is Nothing Then
                    ' The 64-bit view is used only when neither key opens in the default view.
                    bIs64Bit = True
                End If
            End If

            If bIs64Bit Then
                sRegPath = sRegKey
                Try
                    ' KEY_WOW64_64KEY asks Windows for the 64-bit registry view regardless of the
                    ' process bitness.
                    oReg = Access64BitRegistry._openSubKey(Registry.LocalMachine, sRegPath, False, Access64BitRegistry.RegWow64Options.KEY_WOW64_64KEY)
                Catch ex As Exception
                    oReg = Nothing
                End Try
                If oReg Is Nothing Then
                    sRegPath = sCCKey
                    Try
                        oReg = Access64BitRegistry._openSubKey(Registry.LocalMachine, sRegPath, False, Access64BitRegistry.RegWow64Options.KEY_WOW64_64KEY)
                    Catch ex As Exception
                        oReg = Nothing
                    End Try
                    If oReg Is Nothing Then
                        Return String.Empty
                    End If
                End If
            End If

            '3. Öffnen des Registry-Ast der Ländervorwahl

            sKey = sRegPath & "\" & sCountryCode
            ' Example: code "33" opens the subkey "33" under the chosen list key and reads its
            ' Name value.
            sValueName = "Name"

            Try
                If bIs64Bit Then
                    oReg = Access64BitRegistry._openSubKey(Registry.LocalMachine, sKey, False, Access64BitRegistry.RegWow64Options.KEY_WOW64_64KEY)
                Else
                    oReg = Registry.LocalMachine.OpenSubKey(sKey, False)
                End If
            Catch ex As Exception
                Return String.Empty
            End Try
            If oReg Is Nothing Then Return String.Empty

            '4. Bestimmen der Eigenschaft Name

            Try
                ' A missing Name value yields an empty string through the default argument, and
                ' the trimmed text is returned.
                sValue = oReg.GetValue(sValueName, "").ToString
            Catch ex As Exception
                Return String.Empty
            End Try
            If sValue Is Nothing Then
                Return String.Empty
            Else
                Return sValue.Trim
            End If
        End Function

        ''' <summary>
        ''' Reads the dialing code of the current telephony location from the local machine
        ''' registry: CurrentID under Locations picks the subkey, whose Country value is returned. A
        ''' missing key or an ID below 1 returns 0. It runs from the field initializer, once per
        ''' instance.
        ''' </summary>
        Private Function GetCurrentCountryCode() As Integer

            Dim lKey As Integer
            Dim sKey As String
            Dim sRegKey As String
            Dim sValueName As String
            Dim bKeyInDefaultView As Boolean
            Dim oReg As RegistryKey

            GetCurrentCountryCode = 0


            '1. Welches ist die aktuelle Ländervorwahl ?

            sRegKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Telephony\Locations"
            sValueName = "CurrentID"
            ' RegKeyExist decides whether the default view has the key; otherwise the 64-bit view
            ' is used for both reads.
            bKeyInDefaultView = RegKeyExist(RegistryHive.LocalMachine, sRegKey)
            If bKeyInDefaultView Then
                oReg = Registry.LocalMachine.OpenSubKey(sRegKey, False)
            Else
                Try
                    oReg = Access64BitRegistry._openSubKey(Registry.LocalMachine, sRegKey, False, Access64BitRegistry.RegWow64Options.KEY_WOW64_64KEY)
                Catch ex As Exception
                    oReg = Nothing
                End Try
            End If
            If oReg Is Nothing Then
                Exit Function
            End If
            lKey = oReg.GetValue(sValueName, 0)

            If lKey < 1 Then
                Exit Function
            End If

            '2. Wenn der Aktuelle key ungleich 0 ist, die Registry der eigentlichen Vorwahl aufrufen

            sKey = sRegKey & "\Location" & lKey.ToString.Trim
            ' Example: CurrentID 3 opens the subkey Location3 under Locations.
            If bKeyInDefaultView Then
                oReg = Registry.LocalMachine.OpenSubKey(sKey, False)
            Else
                Try
                    oReg = Access64BitRegistry._openSubKey(Registry.LocalMachine, sKey, False, Access64BitRegistry.RegWow64Options.KEY_WOW64_64KEY)
                Catch ex As Exception
                    oReg = Nothing
                End Try
            End If
            If oReg Is Nothing Then
                Exit Function
            End If

            '3. Lesen der Eigenschaft Country

            sValueName = "Country"
            ' The value is converted implicitly to Integer, and 0 is returned when Country is
            ' absent.
            GetCurrentCountryCode = oReg.GetValue(sValueName, 0)

        End Function

        ''' <summary>
        ''' Opens the key read-only and reports whether it opened; only three hives are handled, and
        ''' any other returns False.
        ''' </summary>
        Private Function RegKeyExist(ByVal sHive As RegistryHive, ByVal sKey As String) As Boolean

            Dim oReg As RegistryKey

            Select Case sHive
                Case RegistryHive.LocalMachine
                    oReg = Registry.LocalMachine.OpenSubKey(sKey, False)
                Case RegistryHive.CurrentUser
                    oReg = Registry.CurrentUser.OpenSubKey(sKey, False)
                Case RegistryHive.ClassesRoot
                    oReg = Registry.ClassesRoot.OpenSubKey(sKey, False)
                Case Else
                    oReg = Nothing
            End Select

            If oReg Is Nothing Then

                Return False

            Else

                Return True

            End If

        End Function

        ''' <summary>
        ''' Keeps only the digits 0 to 9: "(030) 123-45" becomes "03012345"; Nothing gives an empty
        ''' string.
        ''' </summary>
        Private Function FilterPhoneNumbers(ByVal sNumbers As String) As String

            Dim sBuffer As New System.Text.StringBuilder
            Dim i As Integer

            'Falls kein Wert übergeben wird
            If sNumbers Is Nothing Then

                Return ""

            End If

            'Nur noch Zahlen berücksichtigen

            For i = 0 To sNumbers.Length - 1

                If sNumbers(i) >= "0"c AndAlso sNumbers(i) <= "9"c Then

                    sBuffer.Append(sNumbers(i))

                End If

            Next

            FilterPhoneNumbers = sBuffer.ToString

        End Function

        ''' <summary>
        ''' Index of the first digit in the text, used by FilterCountryCode to place the inserted
        ''' "0"; -1 for Nothing.
        ''' </summary>
        Private Function GetPosOfNextNumber(ByVal sNumbers As String) As Integer
            Dim i As Integer

            'Falls kein Wert übergeben wird
            If sNumbers Is Nothing Then

                Return -1

            End If

            'Nur noch Zahlen berücksichtigen

            For i = 0 To sNumbers.Length - 1

                If sNumbers(i) >= "0"c AndAlso sNumbers(i) <= "9"c Then

                    Return i

                End If

            Next

        End Function

#End Region

        ''' <summary>
        ''' Picks the descriptor array of the domain and searches it by display name; an unsupported
        ''' domain sets an error and returns Nothing.
        ''' </summary>
        Private Function GetFieldFromDisplayName(ByVal FieldDisplayName As String, ByVal lACTDomain As ACTFrameworker.DataDomain) As MutableEntityFieldDescriptor

            Dim oDescriptors() As MutableEntityFieldDescriptor

            Select Case lACTDomain

                Case DataDomain.Contact

                    oDescriptors = m_ACTFramework.Contacts.GetContactFieldDescriptors

                Case DataDomain.Company

                    oDescriptors = m_ACTFramework.Companies.GetCompanyFieldDescriptors

                Case DataDomain.Group

                    oDescriptors = m_ACTFramework.Groups.GetGroupFieldDescriptors

                Case DataDomain.Opportunity

                    oDescriptors = m_ACTFramework.Opportunities.GetMutableEntityFieldDescriptors

                Case Else

                    SetError(String.Format(ResACTFrameworker.ErrorDataDomainNotSupported, lACTDomain.ToString))

                    Return Nothing

            End Select

            Return GetFieldFromDisplayName(FieldDisplayName, oDescriptors)

        End Function

        ''' <summary>
        ''' Linear search: the first descriptor whose display name equals the trimmed input,
        ''' ignoring case, wins; Nothing when none matches. Only the input is trimmed, not the
        ''' descriptor names.
        ''' </summary>
        Private Function GetFieldFromDisplayName(ByVal FieldDisplayName As String, ByVal Fields() As MutableEntityFieldDescriptor) As MutableEntityFieldDescriptor

            Dim i As Integer

            For i = 0 To Fields.Length - 1

                If String.Compare(Fields(i).DisplayName, FieldDisplayName.Trim, True) = 0 Then

                    Return Fields(i)

                End If

            Next

            Return Nothing

        End Function

#End Region

    End Class

End Namespace
