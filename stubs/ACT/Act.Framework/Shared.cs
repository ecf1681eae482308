// Stands in for the ACT! SDK (Act.Framework / Act.Shared / Act.UI): a plain stand-in with only the members the project calls.
// The smaller namespaces: Act.Framework.Database, .Phones, .SupplementalFiles, .Users, and Act.Shared.Collections(.Collections),
// Act.Shared.Diagnostics. Last, the namespaces that AltaLin and the plug-in import without naming a type from them: each holds one
// empty type so that the import resolves.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.IO;
using System.Linq;
using Act.Framework.Contacts;
using Act.Framework.Database;
using Act.Framework.MutableEntities;

namespace Act.Framework.Database
{
    public enum FieldDataType
    {
        Undefined, Integer, Money, Numeric, Bit, DateTime, Time, ShortDate, ShortTime,
        Character, WideCharacter, MemoShort, Memo, PhoneNumber, Note, Binary
    }

    public class DatabaseLockInformation : EventArgs { }

    public class DatabaseManager
    {
#pragma warning disable CS0067 // the plug-in handles it; nothing here locks a database.
        public event EventHandler<DatabaseLockInformation> BeforeDatabaseLock;
#pragma warning restore CS0067
    }
}

namespace Act.Framework.Phones
{
    public class Country
    {
        public string Name { get; internal set; }
    }

    public class Mask { public Country Country { get; internal set; } }

    public class PhoneNumber
    {
        public string FormattedNumber { get; set; }
        public string RawNumber { get; set; }
        public int CountryCode { get; set; }
        public Mask Mask { get; set; }
        public override string ToString() => FormattedNumber;
    }

    /// <summary>A phone field read as a PhoneNumber; a number written as plain text is read back as that text.</summary>
    public class PhoneNumberFieldDescriptor : MutableEntityFieldDescriptor
    {
        public override object GetValue(MutableEntity entity)
        {
            var value = base.GetValue(entity);
            return value is string text ? new PhoneNumber { FormattedNumber = text, RawNumber = text } : value;
        }

        /// <summary>Written to the table that the field was last changed in, else to the record's main table.</summary>
        public override void SetValue(MutableEntity entity, object value)
            => entity.Set(entity.Changed.TryGetValue(Name, out var table) ? table : entity.Table, Name, value);
    }

    /// <summary>The demo database holds no phone masks: there is no default mask and no country code for a country.</summary>
    public class PhoneManager : FrameworkManager
    {
        internal PhoneManager(ActFramework framework) : base(framework) { }

        public PhoneNumberFieldDescriptor GetPhoneNumberFieldDescriptor(string name)
            => new PhoneNumberFieldDescriptor { Name = name, DisplayName = name, ACTFieldType = FieldDataType.PhoneNumber };

        public Mask GetDefaultMask(string countryName, bool useAnyMaskOfCountry) => null;

        public Mask GetDefaultMask(MutableEntity entity) => null;

        public int GetCountryCodeFromCountry(string countryName) => 0;
    }
}

namespace Act.Framework.SupplementalFiles
{
    public enum AttachmentMate { History, Activity }

    public class Attachment
    {
        internal AttachmentMate Mate;
        internal string FilePath;
        internal string DisplayName;
    }

    public class SupplementalFileManager : FrameworkManager
    {
        internal SupplementalFileManager(ActFramework framework) : base(framework) { }

        public Attachment CreateAttachment(AttachmentMate mate, string filePath, string displayName, bool asShortcut)
        {
            if (!File.Exists(filePath)) throw new FileNotFoundException("Attachment file not found.", filePath);
            return new Attachment { Mate = mate, FilePath = filePath, DisplayName = displayName };
        }
    }
}

namespace Act.Framework.Users
{
    /// <summary>A role of TBL_ROLE; users have theirs in TBL_USER.ROLEID.</summary>
    public class Role
    {
        internal Role(Guid id) { RoleID = id; }
        public Guid RoleID { get; }
    }

    /// <summary>A user of TBL_USER, shown by login name, with the contact record of its own.</summary>
    public class User
    {
        internal ActData Data;
        internal Guid ContactID;
        public Guid ID { get; internal set; }
        public string DisplayName { get; internal set; }
        public Role Role { get; internal set; }
        public Contact Contact => MutableEntity.Load<Contact>(Data, new[] { ContactID }).FirstOrDefault();
    }

    public class UserManager : FrameworkManager
    {
        internal UserManager(ActFramework framework) : base(framework) { }
        public User GetUser(string name)
            => Data.Query("SELECT USERID FROM TBL_USER WHERE UPPER(USERLOGIN) = UPPER(@p0)", name ?? "").Select(r => Data.User((Guid)r["USERID"])).FirstOrDefault();
    }

    public class RoleManager : FrameworkManager
    {
        internal RoleManager(ActFramework framework) : base(framework) { }
        public Role Role_Administrator => Data.Role("Administrator");
    }
}

namespace Act.Shared.Collections
{
    public class SortCriteria
    {
        public SortCriteria(object fieldDescriptor, ListSortDirection direction) { FieldDescriptor = fieldDescriptor; Direction = direction; }
        internal object FieldDescriptor { get; }
        internal ListSortDirection Direction { get; }
    }
}

namespace Act.Shared.Collections.Collections
{
    /// <summary>The keys of the records tagged (selected) in a list.</summary>
    public class TaggedItemCollection : Collection<Guid>
    {
        public void AddRangeUnique(IEnumerable<Guid> keys) { foreach (var key in keys) if (!Contains(key)) Add(key); }
    }
}

namespace Act.Shared.Diagnostics
{
    public enum TraceCategory { FrameworkTransaction }

    public static class Trace
    {
        public static void WriteLine(string message, TraceCategory category, System.Diagnostics.TraceLevel level)
            => System.Diagnostics.Trace.WriteLine(message, category + " " + level);
    }
}

namespace Act.Framework.ContactManagement { public static class NamespaceMarker { } }
namespace Act.Framework.Documents { public static class NamespaceMarker { } }
namespace Act.Shared.enumeration { public static class NamespaceMarker { } }
namespace Act.Shared.Collections.Basics { public static class NamespaceMarker { } }
