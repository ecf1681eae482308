// Stands in for the ACT! SDK (Act.Framework / Act.Shared / Act.UI): a plain stand-in with only the members the project calls.
// Act.Framework.MutableEntities: the record base class, its lists, field descriptors, accessors (access rights) and the
// manager base of contacts, companies, groups and opportunities. A record is a row of its main table TBL_<Entity> (key
// <Entity>ID) together with its rows in the custom tables of its domain, as the field catalogue describes them.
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

    /// <summary>A record. Field values are kept by column name; Update writes the changed ones, Cancel drops a new record.</summary>
    public abstract class MutableEntity
    {
        internal ActData Data;
        internal readonly Dictionary<string, object> Values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        /// <summary>The changed columns and the table each belongs to.</summary>
        internal readonly Dictionary<string, string> Changed = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        internal bool Stored;

        /// <summary>CONTACT, COMPANY, GROUP, OPPORTUNITY …: the main table is TBL_ + Entity, its key Entity + ID.</summary>
        internal abstract string Entity { get; }
        internal string Table => "TBL_" + Entity;
        internal string Key => Entity + "ID";

        public Guid ID { get; internal set; } = Guid.NewGuid();
        public AccessType AccessType { get; set; }
        public Permission EntityPermission { get; internal set; } = Permission.CanEdit;

        internal object this[string column] => Values.TryGetValue(column, out var value) ? value : null;

        internal void Set(string table, string column, object value) { Values[column] = value; Changed[column] = table; }

        public void Update() { Save(); Changed.Clear(); Stored = true; }

        /// <summary>A new record inserts its main row, a stored one updates it; a custom row is updated, or inserted when missing.</summary>
        internal virtual void Save()
        {
            var tables = Changed.GroupBy(c => c.Value, c => c.Key, StringComparer.OrdinalIgnoreCase).ToDictionary(g => g.Key, g => g.ToList(), StringComparer.OrdinalIgnoreCase);
            if (!Stored) Write(Table, tables.TryGetValue(Table, out var main) ? main : new List<string>(), true);
            foreach (var table in tables.Where(t => Stored || !string.Equals(t.Key, Table, StringComparison.OrdinalIgnoreCase)))
                if (!Write(table.Key, table.Value, false)) Write(table.Key, table.Value, true);
        }

        bool Write(string table, List<string> columns, bool insert)
        {
            var values = columns.Select(c => this[c]).Prepend(ID).ToArray();
            return Data.Execute(insert ? $"INSERT INTO {table} ({string.Join(", ", columns.Prepend(Key))}) VALUES ({string.Join(", ", values.Select((v, i) => "@p" + i))})"
                : $"UPDATE {table} SET {string.Join(", ", columns.Select((c, i) => $"{c} = @p{i + 1}"))} WHERE {Key} = @p0", values) > 0;
        }

        /// <summary>Changes not yet updated are dropped; a new record stays unstored.</summary>
        public void Cancel() => Changed.Clear();

        /// <summary>The records of type T (all, or those with the IDs) with the values of every catalogue field of their domain.</summary>
        internal static IEnumerable<T> Load<T>(ActData data, Guid[] ids) where T : MutableEntity, new()
        {
            var prototype = new T();
            var rows = ids == null ? data.Query($"SELECT * FROM {prototype.Table}")
                : ids.SelectMany(id => data.Query($"SELECT * FROM {prototype.Table} WHERE {prototype.Key} = @p0", id)).ToList();
            var custom = MutableEntityFieldDescriptor.Of(data, prototype).Where(f => f.TableName != prototype.Table).GroupBy(f => f.TableName)
                .SelectMany(t => data.Query($"SELECT * FROM {t.Key}").Select(r => (Row: r, Fields: t))).ToList();
            foreach (var row in rows)
            {
                var entity = new T { Data = data, Stored = true, ID = (Guid)row[prototype.Key] };
                foreach (var value in row) entity.Values[value.Key] = value.Value is DateTime ? ActData.Local(value.Value) : value.Value;
                foreach (var (customRow, fields) in custom.Where(c => entity.ID.Equals(c.Row[prototype.Key])))
                    foreach (var field in fields) entity.Values[field.Name] = customRow[field.Name] is DateTime ? ActData.Local(customRow[field.Name]) : customRow[field.Name];
                yield return entity;
            }
        }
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

    /// <summary>A field of the catalogue (TBL_SYSCOLUMN of a table of the domain); GUID fields are read-only.</summary>
    public class MutableEntityFieldDescriptor
    {
        internal string TableName { get; set; }
        public string Name { get; internal set; }
        public string DisplayName { get; internal set; }
        public bool IsReadOnly { get; internal set; }
        public FieldDataType ACTFieldType { get; internal set; }

        public virtual object GetValue(MutableEntity entity) => entity[Name];

        public virtual void SetValue(MutableEntity entity, object value)
        {
            if (IsReadOnly) throw new InvalidOperationException("Field '" + DisplayName + "' is read-only.");
            entity.Set(TableName, Name, value);
        }

        /// <summary>Catalogue data types (TBL_SYSCOLUMN.DATATYPEID) as the SDK's field types.</summary>
        static readonly Dictionary<int, FieldDataType> types = new Dictionary<int, FieldDataType>
        {
            [0] = FieldDataType.Bit, [1] = FieldDataType.Character, [2] = FieldDataType.Character, [3] = FieldDataType.Character,
            [4] = FieldDataType.Character, [5] = FieldDataType.Memo, [6] = FieldDataType.Character, [7] = FieldDataType.Numeric,
            [8] = FieldDataType.Money, [9] = FieldDataType.Numeric, [10] = FieldDataType.ShortDate, [11] = FieldDataType.Time,
            [12] = FieldDataType.DateTime, [13] = FieldDataType.ShortDate, [16] = FieldDataType.Character, [17] = FieldDataType.PhoneNumber,
            [102] = FieldDataType.Integer, [107] = FieldDataType.DateTime,
        };

        /// <summary>The stored (not derived) fields of the entity's domain, as descriptors of type D.</summary>
        internal static List<D> Of<D>(ActData data, MutableEntity entity) where D : MutableEntityFieldDescriptor, new()
            => data.Query("SELECT T.TABLENAME, C.COLUMNNAME, C.DISPLAYNAME, C.DATATYPEID FROM TBL_SYSCOLUMN C INNER JOIN TBL_SYSTABLE T ON C.TABLEID = T.TABLEID " +
                          "INNER JOIN TBL_SYSTABLEDOMAIN D ON T.TABLEDOMAINID = D.TABLEDOMAINID WHERE UPPER(D.NAME) = @p0 AND C.TYPENUM = 0", entity.Entity)
                .Select(r => new D
                {
                    TableName = (string)r["TABLENAME"], Name = (string)r["COLUMNNAME"], DisplayName = (string)r["DISPLAYNAME"],
                    ACTFieldType = types.TryGetValue(Convert.ToInt32(r["DATATYPEID"]), out var type) ? type : FieldDataType.Undefined,
                    IsReadOnly = Convert.ToInt32(r["DATATYPEID"]) == 100,
                }).ToList();

        internal static List<MutableEntityFieldDescriptor> Of(ActData data, MutableEntity entity) => Of<MutableEntityFieldDescriptor>(data, entity);
    }

    /// <summary>A user or team that may be given access to records. AltaLin reads the ID from the field named guid by reflection.</summary>
    public class Accessor
    {
        readonly Guid guid;

        internal Accessor(Guid id, string name, AccessorType type) { guid = id; Name = name; AccessorType = type; }

        internal Guid ID => guid;
        public string Name { get; }
        public AccessorType AccessorType { get; }
        public override string ToString() => Name;
    }

    /// <summary>What the managers of contacts, companies, groups and opportunities share.</summary>
    public abstract class MutableEntityManager<T> : FrameworkManager where T : MutableEntity, new()
    {
        internal MutableEntityManager(ActFramework framework) : base(framework) { }

        internal IEnumerable<T> All => MutableEntity.Load<T>(Data, null).ToList();
        internal IEnumerable<T> ByID(Guid[] ids) => MutableEntity.Load<T>(Data, ids).ToList();
        internal virtual T Create() => new T { Data = Data };
        internal D[] Fields<D>() where D : MutableEntityFieldDescriptor, new() => MutableEntityFieldDescriptor.Of<D>(Data, new T()).ToArray();

        /// <summary>The users and teams of TBL_ACCESSOR (TYPENUM 0 user, 1 team).</summary>
        public Accessor[] GetAccessors()
            => Data.Query("SELECT ACCESSORID, NAME, TYPENUM FROM TBL_ACCESSOR ORDER BY TYPENUM, NAME")
                .Select(r => new Accessor((Guid)r["ACCESSORID"], (string)r["NAME"], Convert.ToInt32(r["TYPENUM"]) == 1 ? AccessorType.Team : AccessorType.User)).ToArray();

        public Accessor[] GetAccessors(Guid[] ids) => GetAccessors().Where(a => ids.Contains(a.ID)).ToArray();

        /// <summary>The access list TBL_&lt;Entity&gt;_ACL names who may see the record; a record without one is public.</summary>
        public void SetAccessors(MutableEntity entity, Accessor[] accessors)
        {
            SetAccessorAllUsers(entity);
            foreach (var accessor in accessors)
                Data.Execute($"INSERT INTO {entity.Table}_ACL ({entity.Key}, ACCESSORID) VALUES (@p0, @p1)", entity.ID, accessor.ID);
        }

        public void SetAccessorAllUsers(MutableEntity entity) => Data.Execute($"DELETE FROM {entity.Table}_ACL WHERE {entity.Key} = @p0", entity.ID);

        // The demo data has no built-in administrator or all-users teams and no built-in administrator user.
        public Accessor GetAccessorAdminTeam() => null;
        public Accessor GetAccessorAllUsersTeam() => null;
        public Accessor GetAccessorAdminUser() => null;
    }
}
