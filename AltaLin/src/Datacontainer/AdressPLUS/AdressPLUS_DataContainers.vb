' Holds only enumerations for this source kind: domain codes, database kinds, byte-backed field
' data types and byte-backed field reference types. Every member carries an explicit code, and a
' number converted to one of these types picks its member purely by value, so those codes must
' stay fixed.
Imports Microsoft.VisualBasic
Imports APDatabaseLib
Imports APDatabaseManagerModuleLib

Namespace Datacontainer.AdressPLUS

#Region "ENUMS"
    ''' <summary>
    ''' Codes run without gaps from 0 to 19, so Additional01 is 4 and each AdditionalNN equals NN
    ''' plus 3; inserting a member here would shift every later code.
    ''' </summary>
    Public Enum DomainTypes
        Address = 0
        Contact = 1
        Keyword = 2
        Additional = 3
        Additional01 = 4
        Additional02 = 5
        Additional03 = 6
        Additional04 = 7
        Additional05 = 8
        Additional06 = 9
        Additional07 = 10
        Additional08 = 11
        Additional09 = 12
        Additional10 = 13
        Additional11 = 14
        Additional12 = 15
        Additional13 = 16
        Additional14 = 17
        Additional15 = 18
        Additional16 = 19
    End Enum
    ''' <summary>
    ''' Unknown is an explicit member with code 3, not the default; a variable of this type that is
    ''' never assigned holds 0, which is Access.
    ''' </summary>
    Public Enum APDatabaseTypes
        Access = 0
        SQL = 1
        Oracle = 2
        Unknown = 3
    End Enum
    ''' <summary>
    ''' Byte backing allows 0–255, and Counter through Adr_Ref2 (128–132) already exceed 127, so a
    ''' signed backing type would not compile. Codes are sparse: 3, 5, 9 and 88–126, among others,
    ''' have no member.
    ''' </summary>
    Public Enum FieldDataType As Byte
        Text = 0
        Number = 1
        [Date] = 2
        DateTime = 4
        Notes = 6
        Phone = 7

        DirectPhone = 8
        MobilePhone = 10
        Fax = 11
        Email = 12
        Internet = 13
        Company = 14
        Department = 15
        CustomerNumber = 16
        ToPerson = 17
        Title = 18
        Firstname = 19
        Lastname = 20
        Position = 21
        Salutaion = 22
        Street = 23
        PostboxZIP = 24
        Postbox = 25
        Country = 26
        State = 27
        ZIP = 28
        City = 29
        GeZIP = 30
        GeCity = 31
        Bank = 32
        BankCode = 33
        Konto = 34
        Source = 35
        Birthday = 36
        Symbol = 37
        [ID] = 38
        GUID = 39
        SuperID = 40
        MainSubMark = 41
        DateCreate = 42
        DateModified = 43
        CreateBy = 44
        ModifiedBy = 45
        MainID = 46
        Owner = 47
        PrivateMark = 48
        PrivateFlag = 49
        IsMandant = 50
        IsPalm = 51
        FakturNr = 52
        DocumentId = 53
        DocumentType = 54
        DocumentClass = 55
        Mandant = 56
        MandantId = 57
        Project = 58
        ProjectID = 59
        PhoneTime = 60
        PhoneCost = 61
        WorkTime = 62
        WorkCost = 63
        FicCost = 64
        ContactFree = 65
        UserGroup = 69 ' private group
        Art = 71
        DubIdent = 72
        ZustellZIP = 73
        ZustellCity = 74
        ZustellStreet = 75
        Keyword = 76
        KeywordID = 77
        Filename = 78
        DocClass = 79
        Mandant_Name = 80
        CurrencyText = 81
        SymbolBitmap = 82
        ImageData = 83
        TableID = 84
        Is_Deleted = 87
        YesNo = 127
        Counter = 128
        Calculate = 129
        GUID_Ref = 130
        Adr_Ref1 = 131
        Adr_Ref2 = 132
    End Enum
    ''' <summary>
    ''' Only 0–2 are named; any other number cast to this type still converts but matches no member.
    ''' </summary>
    Public Enum FieldRefType As Byte
        '0 = normales Feld
        DirectTable = 0
        '1 = Tabelle mit JOIN
        RefWithJoin = 1
        '2 = Tabelle mit LEFT OUTER JOIN
        RefWithLeftOuterJoin = 2
    End Enum
#End Region

End Namespace
