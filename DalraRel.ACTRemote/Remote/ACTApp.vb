Imports Act.UI

''' <summary>
''' The ACT! application as the plug-in publishes it for other programs: which database and view are
''' open, and lists of records to show. Errors are kept in LastErrorMessage instead of thrown.
''' Calls come in on remoting threads; what changes the window runs on the window's thread.
''' </summary>
Public Class ACTApp
    Inherits MarshalByRefObject

    ''' <summary>
    ''' The views in the order of ACT!'s views (ActView).
    ''' </summary>
    Public Enum enmACTViews
        EnumACTViewKontakteListe
        EnumACTViewFirmenListe
        EnumACTViewGruppe
        EnumACTViewVersäumnisse
    End Enum

    Private m_oACTApp As Act.UI.ActApplication
    Private m_sLastErrorMessage As String = String.Empty

    Public Sub New(ByVal ACTApp As Act.UI.ActApplication)
        m_oACTApp = ACTApp
    End Sub

    ''' <summary>
    ''' Lives as long as the ACT! application that publishes it.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs the action on the window's thread; an error is kept in LastErrorMessage.
    ''' </summary>
    Private Sub RunInACT(ByVal Action As MethodInvoker)
        m_sLastErrorMessage = String.Empty
        Try
            If m_oACTApp.InvokeRequired Then m_oACTApp.Invoke(Action) Else Action()
        Catch ex As Exception
            m_sLastErrorMessage = ex.GetBaseException.Message
        End Try
    End Sub

    Public ReadOnly Property DatabaseIsOpen() As Boolean
        Get
            Return m_oACTApp.ActFramework IsNot Nothing AndAlso m_oACTApp.ActFramework.IsLoggedOn
        End Get
    End Property

    Public ReadOnly Property CurrentView() As enmACTViews
        Get
            Return CType(m_oACTApp.CurrentView, enmACTViews)
        End Get
    End Property

    Public Function ChangeCurrentView(ByVal View As enmACTViews) As Boolean
        RunInACT(Sub() m_oACTApp.ShowView(CType(View, ActView)))
        Return CurrentView = View
    End Function

    ''' <summary>
    ''' Looks up all contacts, tags the given ones and shows the tagged contacts.
    ''' </summary>
    Public Sub ShowContactList(ByVal Guids As Guid())
        RunInACT(Sub()
                     m_oACTApp.UILookupManager.LookupAllContacts()
                     Dim cl As Act.Framework.Contacts.ContactList = m_oACTApp.ApplicationState.CurrentContactList
                     cl.TaggedItems.AddRangeUnique(Guids)
                     m_oACTApp.UILookupManager.LookupContactsSelected(cl.SortCriteria, cl)
                 End Sub)
    End Sub

    Public Sub ShowCompanyList(ByVal Guids As Guid())
        RunInACT(Sub() m_oACTApp.ApplicationState.CurrentCompanyList = m_oACTApp.ActFramework.Companies.GetCompaniesByID(Nothing, Guids))
    End Sub

    Public Sub ShowGroupList(ByVal Guids As Guid())
        RunInACT(Sub() m_oACTApp.ApplicationState.CurrentGroupList = m_oACTApp.ActFramework.Groups.GetGroupsByID(Nothing, Guids))
    End Sub

    Public Sub ShowOpportunityList(ByVal Guids As Guid())
        RunInACT(Sub() m_oACTApp.ApplicationState.CurrentOpportunityList = m_oACTApp.ActFramework.Opportunities.GetOpportunitiesByID(Nothing, Guids))
    End Sub

    Public ReadOnly Property HasAnError() As Boolean
        Get
            Return m_sLastErrorMessage.Length <> 0
        End Get
    End Property

    Public ReadOnly Property LastErrorMessage() As String
        Get
            Return m_sLastErrorMessage
        End Get
    End Property

    Public ReadOnly Property CurrentDatabase() As String
        Get
            Return m_oACTApp.ActFramework.CurrentDatabase
        End Get
    End Property

    ''' <summary>
    ''' The host name of the database server, without the SQL Server instance.
    ''' </summary>
    Public ReadOnly Property CurrentServer() As String
        Get
            Return m_oACTApp.ActFramework.CurrentHost
        End Get
    End Property

End Class
