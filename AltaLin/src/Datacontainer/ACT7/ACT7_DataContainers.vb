' Holds only enumerations: byte-backed codes for field kinds, table kinds and field data types,
' and integer-backed codes for domains and invitation statuses. Values are explicit and several
' sets have gaps, so a converted number maps to a member only when it equals a listed code.
Imports Microsoft.VisualBasic
Imports Act.Framework

Namespace Datacontainer.ACT7

#Region "ENUMs"
    ''' <summary>
    ''' Byte backing keeps every code within 0–255; the outer-join variants start at 100, which
    ''' leaves 6–99 unused between them and the plain reference kinds.
    ''' </summary>
    Public Enum ACTFieldTypeNum As Byte
        StandardData = 0
        ReferencedData = 1
        ReferenceWithOneTypeID = 2
        ReferenceWithAnyTypeID = 3
        ReferenceCalculated = 4
        ReferenceWithJoinColumn = 5
        ReferenceWithLeftOuterJoinColumn = 100
        ReferenceWithJoinAndSubJoin = 101
        ReferenceWithJoinAndLeftOuterSubJoin = 102
        ReferenceWithLeftOuterJoinAndLeftOuterSubJoin = 103
    End Enum
    Public Enum ACTTableTypeNum As Byte
        NonCustomBase = 0
        CustomOneToOneChild = 1
        CustomOneToManyChild = 2
        ReadOnlyTable = 3
        EntityBaseTable = 4
        Association = 5
        Subquery = 100
    End Enum
    Public Enum ACTFieldDataType As Byte
        YesNo = 0
        Character = 1
        InitialCaps = 2
        Lowercase = 3
        Uppercase = 4
        Memo = 5
        Url = 6
        Number = 7
        Currency = 8
        [Decimal] = 9
        [Date] = 10
        Time = 11
        DateTime = 12
        AnnualEvent = 13
        Picture = 14
        Calculated = 15
        Email = 16
        Phone = 17
        Guid = 100
        TypeNum = 102
        SmallDateTime = 107
    End Enum
    Public Enum ACTDomainTypes
        Contact = 0
        Group = 1
        Company = 2
        ContactHistory = 3
        ContactNote = 4
        ContactActivity = 5
        ContactOpportunity = 6
        GroupHistory = 7
        GroupNote = 8
        GroupActivity = 9
        GroupOpportunity = 10
        CompanyHistory = 11
        CompanyNote = 12
        CompanyActivity = 13
        CompanyOpportunity = 14
        OpportunityAll = 15
        OpportunityAllHistory = 16
        OpportunityAllNote = 17
        OpportunityAllActivity = 18
        ContactAccessor = 19
        GroupAccessor = 20
        CompanyAccessor = 21
        OpportunityAllAccessor = 22
        ActivityTypes = 23
        ProductService = 24
    End Enum
    ''' <summary>
    ''' Declaration order differs from numeric order: Tentative is 1, Declined 2 and Deleted 9, and
    ''' 3–8 have no name, so casting 3 to this type yields a value that matches no member.
    ''' </summary>
    Public Enum ACTActivityInvitationStatus
        Accepted = 0
        Declined = 2
        Deleted = 9
        Tentative = 1
    End Enum
#End Region

End Namespace
