// Stands in for the ACT! SDK (Act.Framework / Act.Shared / Act.UI): a plain stand-in with only the members the project calls.
// Act.Framework.MutableEntities: the record base class, its lists, field descriptors, accessors (access rights) and the
// manager base of contacts, companies, groups and opportunities.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using Act.Framework.Database;

namespace Act.Framework.MutableEntities
{
    public enum AccessType { Public, Private }

    [Flags]
    public enum Permission { None = 0, CanEdit = 1 }

    public enum AccessorType { User, Team }

    /// <summary>A record. Field values are kept by field name; Update stores a new record, Cancel leaves it unstored.</summary>
    public abstract class MutableEntity
    {
        internal ActData Data;
        internal readonly Dictionary<string, object> Values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        /// <summary>Who may see the record; Nothing means all users.</summary>
        internal Accessor[] Accessors;

        public Guid ID { get; internal set; } = Guid.NewGuid();
        public AccessType AccessType { get; set; }
        public Permission EntityPermission { get; internal set; } = Permission.CanEdit;

        public void Update() => Data.Save(this);

        /// <summary>A record held in memory keeps what was set on it; a new one that was never updated stays unstored.</summary>
        public void Cancel() { }
    }

    public class MutableEntityList : ReadOnlyCollection<MutableEntity>
    {
        internal MutableEntityList(IList<MutableEntity> entities) : base(entities) { }
        public MutableEntity GetMutableEntity(int index) => this[index];
        public Guid[] Keys => this.Select(e => e.ID).ToArray();
    }

    public class MutableEntityList<T> : MutableEntityList, IEnumerable<T> where T : MutableEntity
    {
        internal MutableEntityList(IEnumerable<T> entities) : base(entities.Cast<MutableEntity>().ToList()) { }
        public new T this[int index] => (T)base[index];
        public new IEnumerator<T> GetEnumerator() => Items.Cast<T>().GetEnumerator();
    }

    public class MutableEntityFieldDescriptor
    {
        internal string TableName { get; set; }
        public string Name { get; internal set; }
        public string DisplayName { get; internal set; }
        public bool IsReadOnly { get; internal set; }
        public FieldDataType ACTFieldType { get; internal set; }

        public virtual object GetValue(MutableEntity entity) => entity.Values.TryGetValue(Name, out var value) ? value : null;

        public virtual void SetValue(MutableEntity entity, object value)
        {
            if (IsReadOnly) throw new InvalidOperationException("Field '" + DisplayName + "' is read-only.");
            entity.Values[Name] = value;
        }
    }

    /// <summary>A user or team that may be given access to records. 005 reads the ID from the field named guid by reflection.</summary>
    public class Accessor
    {
        readonly Guid guid;

        internal Accessor(Guid id, string name, AccessorType type) { guid = id; Name = name; AccessorType = type; }

        internal Guid ID => guid;
        public string Name { get; }
        public AccessorType AccessorType { get; }
        public override string ToString() => Name;
    }

    /// <summary>What the managers of contacts, companies, groups and opportunities share; table is their main table.</summary>
    public abstract class MutableEntityManager<T> : FrameworkManager where T : MutableEntity, new()
    {
        readonly string table;

        internal MutableEntityManager(ActFramework framework, string table) : base(framework) { this.table = table; }

        internal IEnumerable<T> All => Data.Entities.OfType<T>();
        internal IEnumerable<T> ByID(Guid[] ids) => All.Where(e => ids.Contains(e.ID));
        internal T Create() => new T { Data = Data };
        internal D[] Fields<D>() where D : MutableEntityFieldDescriptor
            => Data.Fields.Where(f => f.TableName == table).Cast<D>().ToArray();

        public Accessor[] GetAccessors() => Data.Accessors.ToArray();
        public Accessor[] GetAccessors(Guid[] ids) => ids.Select(id => Data.Accessors.Find(a => a.ID == id)).Where(a => a != null).ToArray();
        public void SetAccessors(MutableEntity entity, Accessor[] accessors) => Data.SetAccessors(entity, accessors);
        public void SetAccessorAllUsers(MutableEntity entity) => Data.SetAccessors(entity, null);
        public Accessor GetAccessorAdminTeam() => Data.AdminTeam;
        public Accessor GetAccessorAllUsersTeam() => Data.AllUsersTeam;
        public Accessor GetAccessorAdminUser() => Data.AdminUser;
    }
}
