' Connects to an AdressPLUS address database and exposes its tables and fields to the rest of the
' program. It can find the installation through the registry, detect the running process and bring
' its window to the front. It can open a database engine in two ways: by logging in through the
' security manager and opening a file, or by attaching to the running instance and taking the
' engine of the database open there. IsConnected depends only on m_APDBEng. Disconnect releases
' every COM object it holds and lowers a shared status counter. QueryFields and LookupAddresses
' need a successful Connect first, and LookupAddresses needs the parameterless one.
Imports System.Runtime.InteropServices
Imports System.Collections
Imports Microsoft.Win32

Namespace Datacontainer.AdressPLUS
Public Class AdressPLUSApplication
    ''' <summary>
    ''' Set only by the parameterless Connect, which attaches to the running instance.
    ''' </summary>
    Private m_APApp As Interop.AdressPLUS.Application
    Private m_APModMan As APModuleManagerModuleLib.IAPModuleManager
    Private m_APDBMan As APDatabaseManagerModuleLib.APDatabaseManager
    Private m_APDBEng As APDatabaseLib.IAPDatabaseEngine
    ''' <summary>
    ''' Set only by the file-based Connect; Disconnect logs out through it before releasing it.
    ''' </summary>
    Private m_APSec As APSecurityManagerModuleLib.IAPSecurityManager
    Private Const c_AdressPlus11COMClassName As String = "AdressPLUS.Application.11"
    Private Const c_AdressPlus11RegPath As String = "SOFTWARE\cobra\Adress PLUS 11"
    Private Const c_AdressPlus11RegInstallDirValue As String = "InstallDir"
    Private Const c_AdressPlus11ProgrammFolder As String = "programm"
    Private Const c_AdressPlus11ProgrammExe As String = "AdressPLUS.exe"
    ''' <summary>
    ''' {0} is the user name and {1} the password, so "admin" and "x" produce "/N=admin /P=x".
    ''' </summary>
    Private Const c_AdressPlus11LoginMask As String = "/N={0} /P={1}"
    ''' <summary>
    ''' The caller's field list from the last QueryFields; m_CurrentAPFields holds the matching
    ''' recordset fields, where entry i belongs to entry i of this list.
    ''' </summary>
    Private m_CurrentFields As FieldList
    Private m_CurrentFieldCount As Integer
    Private m_CurrentAPFields As ArrayList
    Private m_CurrentAPTableName As String
    ''' <summary>
    ''' Replaced on each QueryFields call, and the previous recordset is released first.
    ''' </summary>
    Private m_CurrentAPRecordset As APDatabaseLib.IAPRecordset
    ''' <summary>
    ''' Connect stores these four values before it tries to connect, so they stay set even when the
    ''' connection fails.
    ''' </summary>
    Private m_DatabaseFileName As String
    Private m_DatabasePassword As String
    Private m_UserName As String
    Private m_UserPassord As String
    Private m_Domains As DomainList

    Private Const GW_HWNDPREV As Integer = 3
    Private Const SW_SHOW As Integer = 5
    Private Const SW_RESTORE As Integer = 9

    <DllImport("user32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)> _
    Private Shared Function SetForegroundWindow(ByVal handle As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)> _
    Private Shared Function ShowWindow(ByVal handle As IntPtr, ByVal nCmd As Integer) As Boolean
    End Function

    <DllImport("user32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)> _
    Private Shared Function IsIconic(ByVal hWnd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' A zero handle, which a process without a main window reports, returns at once. A minimized
    ''' window is restored before it gets the focus. The return values of the Win32 calls are
    ''' ignored.
    ''' </summary>
    Private Sub BringFormToForGround(ByVal hwnd As IntPtr)
        Dim WindowState As String = String.Empty
        Dim ctrlWnd As IntPtr = IntPtr.Zero
        If ctrlWnd.Equals(hwnd) Then
            WindowState = String.Empty
            Exit Sub
        End If
        If IsIconic(hwnd) Then
            '... if window is minimized
            WindowState = "MIN"
        End If
        If WindowState = "MIN" Then
            ShowWindow(hwnd, SW_RESTORE)
            SetForegroundWindow(hwnd)
        Else
            SetForegroundWindow(hwnd)
        End If
    End Sub

    ''' <summary>
    ''' Ermittelt den Installationsordner von AP11.
    ''' </summary>
    ''' <returns>Pfad</returns>
    ''' <remarks>Ist die Anwendung nicht installiert wird ein leer zurückgegeben.</remarks>
    Public Function GetInstallationFolder() As String
        Dim RegKey As RegistryKey
        Dim RegPath As String = c_AdressPlus11RegPath
        Dim RegValue As String = c_AdressPlus11RegInstallDirValue

        ' OpenSubKey opens the key read-only and returns Nothing when it is missing.
        RegKey = Registry.LocalMachine.OpenSubKey(RegPath)

        If RegKey IsNot Nothing Then
            Using RegKey
                ' GetValue returns "" when the value is missing. The Using block disposes the key
                ' even though the method returns from inside it.
                Return CStr(RegKey.GetValue(RegValue, ""))
            End Using
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Prueft ob AdressPLUS installiert ist.
    ''' </summary>
    ''' <returns>Wahr/Falsch</returns>
    ''' <remarks>Wird per Dateisuche ermittelt. 
    ''' => c:\Programme\cobra\aPLUS\programm\AdressPLUS.exe</remarks>
    Public Function IsInstalled() As Boolean
        ' All three must hold: a registry value, an existing folder, and the exe in its "programm"
        ' subfolder. For InstallDir "C:\AP" the method checks "C:\AP\programm\AdressPLUS.exe".
        Dim InstallationFolder As String = GetInstallationFolder()
        If InstallationFolder = "" Then Return False
        If Not System.IO.Directory.Exists(InstallationFolder) Then Return False

        If System.IO.File.Exists(String.Format("{0}\{1}\{2}", InstallationFolder, c_AdressPlus11ProgrammFolder, c_AdressPlus11ProgrammExe)) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True as soon as any process with that name exists, whether or not a database is open in it.
    ''' </summary>
    Public Function IsRunning() As Boolean
        Dim AdressPlusProcess As System.Diagnostics.Process = GetAdressPlusProcess()
        If AdressPlusProcess Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Sub BringToFront()
        Dim AdressPlusProcess As System.Diagnostics.Process = GetAdressPlusProcess()
        If AdressPlusProcess Is Nothing Then
            Exit Sub
        Else

            ' MainWindowHandle is zero when the process has no main window, and
            ' BringFormToForGround handles that case.
            BringFormToForGround(AdressPlusProcess.MainWindowHandle)

        End If
    End Sub

    Public ReadOnly Property DatabaseName() As String
        Get
            If m_APDBEng Is Nothing Then Return ""

            ' Only the file name without folder or extension, so "C:\Data\Kunden.apd" gives
            ' "Kunden".
            Return System.IO.Path.GetFileNameWithoutExtension(m_APDBEng.DatabaseFile.FileName)
        End Get
    End Property

    Public ReadOnly Property DatabaseFileName() As String
        Get
            ' Comes from the parameter in the file-based Connect, or from the engine in the
            ' parameterless one. Disconnect does not clear it.
            Return m_DatabaseFileName
        End Get
    End Property

    Public ReadOnly Property DatabaseType() As APDatabaseTypes
        Get
            If m_APDBEng Is Nothing Then Return APDatabaseTypes.Unknown

            ' A value outside these four cases falls through End Select, and the property then
            ' returns the enum's default value.
            Select Case m_APDBEng.ActiveConnection.DatabaseType
                Case APDatabaseLib.APDatabaseType.APDatabaseTypeAccess
                    Return APDatabaseTypes.Access
                Case APDatabaseLib.APDatabaseType.APDatabaseTypeSQLServer
                    Return APDatabaseTypes.SQL
                Case APDatabaseLib.APDatabaseType.APDatabaseTypeOracle
                    Return APDatabaseTypes.Oracle
                Case APDatabaseLib.APDatabaseType.APDatabaseTypeUnknown
                    Return APDatabaseTypes.Unknown
            End Select
        End Get
    End Property

    Public ReadOnly Property DatabaseServer() As String
        Get
            ' m_APModMan is set only when attached to the running instance, so after a file-based
            ' Connect this returns "".
            If m_APModMan Is Nothing Then Return ""

            Return m_APModMan.ServerInfo.SQLServerName
        End Get
    End Property

    Public ReadOnly Property DatabaseSQLLogin() As String
        Get
            If m_APModMan Is Nothing Then Return ""

            ' Returns a connection-string fragment: integrated security, or only the login name
            ' with no password.
            If m_APModMan.ServerInfo.vbUseNTSecurity Then
                Return "Integrated Security=SSPI"
            Else
                Return "User Id=" & m_APModMan.ServerInfo.LoginName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Opens a database file without the running application. It gets the security manager with no
    ''' module manager, logs in with the stored credentials, then creates a new engine and opens the
    ''' file. Each failure shows a message and jumps to ErrHandler, whose Disconnect releases the
    ''' objects created so far.
    ''' </summary>
    Public Sub Connect(ByVal DatabaseFileName As String, ByVal UserName As String, ByVal UserPassword As String, ByVal DatabasePassword As String)
        m_DatabaseFileName = DatabaseFileName
        m_UserName = UserName
        m_UserPassord = UserPassword
        m_DatabasePassword = DatabasePassword
        ' Runs after the fields are stored, so the new credentials survive the Disconnect.
        If IsConnected Then
            Disconnect()
        End If

        Try
            m_APSec = Cobra.APUtil.APModules.GetModule(Nothing, Cobra.APUtil.APModules.ModTYPE.MT_SECURITY_MANAGER)
        Catch ex As Exception
            MsgBox(ResAdressPLUS.MessageCantConnectSecurityManager & ControlChars.NewLine & ex.ToString, MsgBoxStyle.Exclamation)
            GoTo ErrHandler
        End Try
        Try
            m_APSec.Login(String.Format(c_AdressPlus11LoginMask, m_UserName, m_UserPassord))
        Catch ex As Exception
            MsgBox(ResAdressPLUS.MessageCantConnectSecurityManager & ControlChars.NewLine & ex.Message, MsgBoxStyle.Exclamation)
            GoTo ErrHandler
        End Try

        ' The engine is assigned before OpenFromFile, so when the open fails, m_APDBEng is not
        ' Nothing and Disconnect releases it.
        m_APDBEng = New APDatabaseLib.APDatabaseEngineClass
        Try
            m_APDBEng.OpenFromFile(DatabaseFileName, False, m_DatabasePassword)
        Catch ex As Exception
            MsgBox(String.Format(ResAdressPLUS.MessageCantConnectDatabase, m_DatabaseFileName) & ControlChars.NewLine & ex.Message, MsgBoxStyle.Information)
            GoTo ErrHandler
        End Try
        ' The status counter goes up only on this success path.
        Call ChangeConnectedState(True)
        Exit Sub
' Disconnect also lowers the status counter here, and ChangeConnectedState keeps the counter from
' going below zero.
ErrHandler:
        Disconnect()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Attaches to the running instance. The chain is application, module manager, database manager
    ''' from the module manager, then the engine of the database open in the application.
    ''' </summary>
    Public Sub Connect()
        Dim tempObject As Object

        If Not IsRunning() Then
            ' Releases anything still held from an earlier connection when the application is not
            ' running.
            Disconnect()
            Exit Sub
        End If
        If IsConnected Then
            Disconnect()
        End If

        Try
            ' GetObject with no path takes the instance already registered for this ProgID and
            ' does not start a new one; it throws when none is registered.
            tempObject = GetObject(, c_AdressPlus11COMClassName)
            m_APApp = CType(tempObject, Interop.AdressPLUS.Application)
        Catch ex As Exception
            MsgBox(ResAdressPLUS.MessageCantConnectApplication & ControlChars.NewLine & ex.Message, MsgBoxStyle.Exclamation)
            GoTo ErrHandler
        End Try
        Try
            tempObject = m_APApp.APModuleManager
            m_APModMan = CType(tempObject, APModuleManagerModuleLib.IAPModuleManager)
        Catch ex As Exception
            MsgBox(ResAdressPLUS.MessageCantConnectModulManager & ControlChars.NewLine & ex.Message, MsgBoxStyle.Exclamation)
            GoTo ErrHandler
        End Try
        Try
            tempObject = Cobra.APUtil.APModules.GetModule(m_APModMan, Cobra.APUtil.APModules.ModTYPE.MT_DATABASE_MANAGER)
            m_APDBMan = CType(tempObject, APDatabaseManagerModuleLib.APDatabaseManager)
        Catch ex As Exception
            MsgBox(ResAdressPLUS.MessageCantConnectDatabaseManager & ControlChars.NewLine & ex.Message, MsgBoxStyle.Exclamation)
            GoTo ErrHandler
        End Try

        ' GetModule can return Nothing without throwing, so this is checked separately.
        If m_APDBMan Is Nothing Then
            MsgBox(ResAdressPLUS.MessageCantConnectDatabaseManager, MsgBoxStyle.Exclamation)
            GoTo ErrHandler
        End If
        Try
            m_APDBEng = m_APDBMan.GetDatabaseEngine()
        Catch ex As Exception
            MsgBox(ResAdressPLUS.MessageCantConnectDatabaseEngine & ControlChars.NewLine & ex.Message, MsgBoxStyle.Exclamation)
            GoTo ErrHandler
        End Try
        ' A null engine means no database is open in the application, so the message asks the user
        ' to open one.
        If m_APDBEng Is Nothing Then
            MsgBox(ResAdressPLUS.MessageCantConnectDatabaseEngine & ControlChars.NewLine & ResAdressPLUS.MessagePleaseOpenFirstDatabase, MsgBoxStyle.Information)
            GoTo ErrHandler
        End If
        ' The file name is taken from the engine, so DatabaseFileName shows the database open in
        ' the application.
        m_DatabaseFileName = m_APDBEng.DatabaseFile.FileName
        Call ChangeConnectedState(True)
        Exit Sub
ErrHandler:
        Disconnect()
        Exit Sub
    End Sub

    Public ReadOnly Property IsConnected() As Boolean
        Get
            ' Only the engine counts; the application and manager references do not affect this
            ' result.
            If m_APDBEng Is Nothing Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The order is: release the engine, log out and release the security manager, shut down the
    ''' shared module manager, then release the database manager, the module manager and the
    ''' application. Each field is checked for Nothing, so a call with nothing held still runs
    ''' ShutDown and lowers the counter.
    ''' </summary>
    Public Sub Disconnect()
        If m_APDBEng IsNot Nothing Then
            Marshal.ReleaseComObject(m_APDBEng)
            m_APDBEng = Nothing
        End If

        If m_APSec IsNot Nothing Then
            m_APSec.Logout()
            Marshal.ReleaseComObject(m_APSec)
            m_APSec = Nothing
        End If

        Try
            ' Runs on every Disconnect in both connection modes. A failure is only reported, and
            ' the releases below still run.
            Cobra.APUtil.APModules.ModuleManager.ShutDown()
        Catch ex As Exception
            MsgBox(ResAdressPLUS.MessageErrorWhileShutDownMethod & ControlChars.NewLine & ex.Message, MsgBoxStyle.Information)
        End Try

        If m_APDBMan IsNot Nothing Then
            Marshal.ReleaseComObject(m_APDBMan)
            m_APDBMan = Nothing
        End If
        If m_APModMan IsNot Nothing Then
            Marshal.ReleaseComObject(m_APModMan)
            m_APModMan = Nothing
        End If
        If m_APApp IsNot Nothing Then
            Marshal.ReleaseComObject(m_APApp)
            m_APApp = Nothing
        End If

        Call ChangeConnectedState(False)
    End Sub

    ''' <summary>
    ''' One line per table, for example "Index 0 Name: X DisplayName: Y", in the order of the table
    ''' definitions. Returns "" when not connected.
    ''' </summary>
    Public Function DumpTables() As String
        Dim TableDef As APDatabaseLib.APTableDef
        Dim Count As Integer
        Dim Counter As Integer
        Dim TableDefs As APDatabaseLib.APTableDefs
        Dim RC As String = ""

        If Not IsConnected Then Return ""

        TableDefs = m_APDBEng.TableDefinitions
        Count = TableDefs.Count
        For Counter = 0 To Count - 1
            TableDef = TableDefs.GetTableDefByIndex(Counter)
            RC &= String.Format("Index {0} Name: {1} DisplayName: {2}", Counter, TableDef.LogicalName, TableDef.UserLevelName) & ControlChars.NewLine
        Next
        Return RC
    End Function

    Public Function TableExist(ByVal TableName As String) As Boolean
        Dim TableDefs As APDatabaseLib.APTableDefs
        Dim Counter As Integer

        If Not IsConnected Then Return False

        TableDefs = m_APDBEng.TableDefinitions
        For Counter = 0 To TableDefs.Count - 1
            ' Compares the logical name with =, so case handling follows the project's Option
            ' Compare setting.
            If TableDefs.GetTableDefByIndex(Counter).LogicalName = TableName Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Releases the previous recordset, then opens one on the mapped table and moves to the first
    ''' row. It returns False when the open fails or the table has no rows. On success it looks up
    ''' each requested field by name.
    ''' </summary>
    Public Function QueryFields(ByVal sTableName As String, ByVal CurrentFieldList As FieldList) As Boolean
        Dim APField As APDatabaseLib.IAPField
        Dim FieldCounter As Integer

        If Not IsConnected Then Return False

        ' Stored before the open, so CurrentFields returns the new list even when the query fails.
        m_CurrentFields = CurrentFieldList
        m_CurrentFieldCount = m_CurrentFields.Count

        If m_CurrentAPRecordset IsNot Nothing Then
            Marshal.ReleaseComObject(m_CurrentAPRecordset)
            m_CurrentAPRecordset = Nothing
        End If

        Try
            ' An unsupported table name shows a message and falls back to the address table, as
            ' GetAPTableIDFromTableName does.
            m_CurrentAPRecordset = m_APDBEng.CreateRecordset(GetAPTableIDFromTableName(sTableName))
            m_CurrentAPRecordset.Open(True, True)
            m_CurrentAPRecordset.MoveFirst()
        Catch ex As Exception
            MsgBox(String.Format(ResAdressPLUS.MessageCantQueryDataFromTable, sTableName) & ControlChars.NewLine & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try

        ' BOF after MoveFirst means the table has no rows.
        If m_CurrentAPRecordset.IsBOF Then
            Return False
        End If
        ' The list is rebuilt only when rows exist, so an empty table leaves the previous field
        ' objects in place.
        m_CurrentAPFields = New ArrayList
        For FieldCounter = 0 To m_CurrentFieldCount - 1
            ' Names get a leading comma, the same form used with GetTableIndex in LookupAddresses.
            APField = m_CurrentAPRecordset.FieldsCollection.GetFieldByName("," & m_CurrentFields.Item(FieldCounter).Name)
            m_CurrentAPFields.Add(APField)
        Next
        Return True
    End Function

    Public ReadOnly Property CurrentFields() As FieldList
        Get
            Return m_CurrentFields
        End Get
    End Property

    ''' <summary>
    ''' Filters the address view of the running application to a comma-separated list of IDs. "12,
    ''' 7,30" becomes the query "ID IN (12, 7,30)", while "12,a" runs no query. The scope is
    ''' switched to the query result and the view is refreshed.
    ''' </summary>
    Public Sub LookupAddresses(ByVal IDList As String)
        Dim APQuery As APDatabaseLib.IAPQuery
        Dim APRecordset As APDatabaseLib.IAPRecordset = Nothing
        APQuery = Nothing
        Dim TableIndex As Integer
        Dim QueryString As String
        Dim TableName As String = "ADDRESSES"
        Dim IDsAreNumeric As Boolean = True

        ' Every entry must parse as Long after trimming. An empty IDList splits into one empty
        ' entry that fails to parse, so no query runs.
        For Each ID As String In Split(IDList, ",")
            Dim Number As Long
            If Not Long.TryParse(Trim(ID), Number) Then IDsAreNumeric = False
        Next

        ' m_APDBMan is set only by the parameterless Connect, so after a file-based Connect
        ' nothing happens.
        If IsConnected AndAlso m_APDBMan IsNot Nothing Then
            TableIndex = m_APDBMan.GetTableIndex("," & TableName)
            ' A negative index means the address table was not found.
            If TableIndex >= 0 AndAlso IDsAreNumeric Then
                APRecordset = m_APDBMan.GetRecordSet(TableIndex)
                APQuery = APRecordset.QueryObject
                QueryString = String.Format("ID IN ({0})", IDList)
                APQuery.Query(QueryString, APDatabaseLib.APQueryMode.APQueryModeNew)
                m_APDBMan.Scope(TableIndex) = APDatabaseLib.APRecordScope.APRecordScopeQuery
                m_APDBMan.UpdateViewTable(TableIndex, 0)
            End If
        End If

        ' Runs whether or not a query was made; the recordset and query object are released here.
        If APQuery IsNot Nothing Then
            Marshal.ReleaseComObject(APQuery)
            APQuery = Nothing
        End If
        If APRecordset IsNot Nothing Then
            Marshal.ReleaseComObject(APRecordset)
            APRecordset = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns the first process found with that name, or Nothing when there is none.
    ''' </summary>
    Private Function GetAdressPlusProcess() As System.Diagnostics.Process
        Dim ProcessNames() As String = New String() {"AdressPlus"}
        Dim ProcessName As String
        Dim Process As System.Diagnostics.Process

        For Each ProcessName In ProcessNames
            For Each Process In System.Diagnostics.Process.GetProcessesByName(ProcessName)
                Return Process
            Next
        Next
        Return Nothing
    End Function

    Private Function GetAPTableIDFromTableName(ByVal sTableName As String) As APDatabaseLib.APTable
        ' The match is an exact string comparison. For example, "ADDITIONAL" maps to APTableAgings
        ' and "ADDITIONAL07" to APTableAgings7.
        Select Case sTableName
            Case "IMAGES"
                Return APDatabaseLib.APTable.APTableSymbol
            Case "ADDRESSES"
                Return APDatabaseLib.APTable.APTableAddress
            Case "CONTACTS"
                Return APDatabaseLib.APTable.APTableContact
            Case "KEYWORDS"
                Return APDatabaseLib.APTable.APTableKeyword
            Case "KEYWORDLIST"
                Return APDatabaseLib.APTable.APTableKeywordList
            Case "ADDITIONAL"
                Return APDatabaseLib.APTable.APTableAgings
            Case "DOCUMENTS"
                Return APDatabaseLib.APTable.APTableDocuments
            Case "MANDATOR_PROJECT"
                Return APDatabaseLib.APTable.APTableProjects
            Case "SYMBOLLIST"
                Return APDatabaseLib.APTable.APTableSymbolList
            Case "LINKLIST"
                Return APDatabaseLib.APTable.APTableLinkList
            Case "LINKS"
                Return APDatabaseLib.APTable.APTableLinks
            Case "ADDITIONAL01"
                Return APDatabaseLib.APTable.APTableAgings1
            Case "ADDITIONAL02"
                Return APDatabaseLib.APTable.APTableAgings2
            Case "ADDITIONAL03"
                Return APDatabaseLib.APTable.APTableAgings3
            Case "ADDITIONAL04"
                Return APDatabaseLib.APTable.APTableAgings4
            Case "ADDITIONAL05"
                Return APDatabaseLib.APTable.APTableAgings5
            Case "ADDITIONAL06"
                Return APDatabaseLib.APTable.APTableAgings6
            Case "ADDITIONAL07"
                Return APDatabaseLib.APTable.APTableAgings7
            Case "ADDITIONAL08"
                Return APDatabaseLib.APTable.APTableAgings8
            Case "ADDITIONAL09"
                Return APDatabaseLib.APTable.APTableAgings9
            Case "ADDITIONAL10"
                Return APDatabaseLib.APTable.APTableAgings10
            Case "ADDITIONAL11"
                Return APDatabaseLib.APTable.APTableAgings11
            Case "ADDITIONAL12"
                Return APDatabaseLib.APTable.APTableAgings12
            Case "ADDITIONAL13"
                Return APDatabaseLib.APTable.APTableAgings13
            Case "ADDITIONAL14"
                Return APDatabaseLib.APTable.APTableAgings14
            Case "ADDITIONAL15"
                Return APDatabaseLib.APTable.APTableAgings15
            Case Else
                MsgBox("Method: GetAPTableIDFromTableName" & ControlChars.NewLine & _
                        String.Format(ResAdressPLUS.MessageTableNotSupported, sTableName), MsgBoxStyle.Exclamation)
        End Select
        ' Reached only after the unsupported-name message, so unknown names fall back to the
        ' address table.
        Return APDatabaseLib.APTable.APTableAddress
    End Function

    ''' <summary>
    ''' Keeps a connection count in the Text of the shared g_SQLStatus, so every instance of this
    ''' class adds to the same count. The text is converted to a number and back implicitly. The
    ''' count stays at zero or above: text "0" followed by a disconnect gives -1, which is set to 0.
    ''' </summary>
    Private Sub ChangeConnectedState(ByVal IsConnected As Boolean)
        Dim Count As Integer = g_SQLStatus.Text
        If IsConnected = True Then
            Count += 1
        Else
            Count -= 1
        End If
        If Count < 0 Then Count = 0
        If Count = 0 Then
            g_SQLStatus.Icon = ResAltaLin.IconSQLStateConnect
        Else
            g_SQLStatus.Icon = ResAltaLin.IconSQLStateConnect
        End If
        g_SQLStatus.Text = Count
    End Sub

End Class
End Namespace
