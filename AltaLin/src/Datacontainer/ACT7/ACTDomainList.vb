' Builds a fixed, ordered list of ACTDomain entries, each created against the same ACTDatabase.
' Fifteen contact, group and company domains, with their history, note, activity and opportunity
' variants, are always added. Eight all-opportunity and accessor domains are appended only when
' the database reports a version above "12". Callers then fetch a domain through the default
' property by passing an ACTDomainTypes value, which serves directly as a list position.
Namespace Datacontainer.ACT7

   ''' -----------------------------------------------------------------------------
   ''' Project	 : AltaLin
   ''' Class	 : Datacontainer.ACT7.ACTDomainlist
   ''' 
   ''' -----------------------------------------------------------------------------
   ''' <summary>
   ''' The List of all the ACT!7 - Domain and the needed informations including the tables and fieldnames
   ''' </summary>
   ''' -----------------------------------------------------------------------------
   Public Class ACTDomainList
      Inherits CollectionBase

      'Database parameter
      Private m_ACT As ACTDatabase

      ''' -----------------------------------------------------------------------------
      ''' <summary>
      ''' Constructor.
      ''' </summary>
      ''' <param name="ACTDatabase"></param>
      ''' -----------------------------------------------------------------------------
      Public Sub New(ByVal ACTDatabase As ACTDatabase)
         ' The same database object is handed to every ACTDomain below and is kept for the version
         ' check.
         m_ACT = ACTDatabase

         'Add Tables to the list
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.Contact))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.Group))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.Company))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.ContactHistory))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.ContactNote))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.ContactActivity))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.ContactOpportunity))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.GroupHistory))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.GroupNote))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.GroupActivity))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.GroupOpportunity))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.CompanyHistory))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.CompanyNote))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.CompanyActivity))
         Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.CompanyOpportunity))

         ' These eight entries come after the fifteen unconditional ones. When this check fails,
         ' the list holds only fifteen entries, and asking Item for any of these eight types fails
         ' with an out-of-range index.
         If m_ACT.GetDBVersion() > "12" Then
            Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.OpportunityAll))
            Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.OpportunityAllHistory))
            Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.OpportunityAllNote))
            Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.OpportunityAllActivity))

            'Add Accessor Tables
            Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.ContactAccessor))
            Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.GroupAccessor))
            Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.CompanyAccessor))
            Me.List.Add(New ACTDomain(m_ACT, ACTDomainTypes.OpportunityAllAccessor))
         End If
      End Sub

      ''' -----------------------------------------------------------------------------
      ''' <summary>
      ''' Default-Property to request specific fields by ACTDomain
      ''' </summary>
      ''' <value></value>
      ''' -----------------------------------------------------------------------------
      Default Public ReadOnly Property Item(ByVal ACTDomain As AltaLin.Datacontainer.ACT7.ACTDomainTypes) As ACTDomain
         Get
            ' The enum value is used as a zero-based list index, not searched for. The order of
            ' the Add calls must therefore match the underlying values of ACTDomainTypes: if
            ' Contact is 0 and Group is 1, an Add inserted between them makes Item(Group) return
            ' the wrong domain.
            Return CType(Me.List.Item(ACTDomain), ACTDomain)
         End Get
      End Property


   End Class

End Namespace
