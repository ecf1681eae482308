// Stands in for the ACT! SDK (Act.Framework / Act.Shared / Act.UI): a plain stand-in with only the members the project calls.
// ActFramework is one session on a database: LogOn/LogOff and the managers that AltaLin's ACTFrameworker and the plug-in use.
// Every manager reaches the records through ActData: the ACT! database on the database server (host\ACT7), read and
// written with SQL, so that what the SDK writes is what AltaLin's own SQL reads show.
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Xml.Linq;
using Act.Framework.Activities;
using Act.Framework.ActivityAccessors;
using Act.Framework.CalendarDelegates;
using Act.Framework.Companies;
using Act.Framework.Contacts;
using Act.Framework.Database;
using Act.Framework.Features;
using Act.Framework.Groups;
using Act.Framework.Histories;
using Act.Framework.Lookups;
using Act.Framework.MutableEntities;
using Act.Framework.Opportunities;
using Act.Framework.Phones;
using Act.Framework.Products;
using Act.Framework.SupplementalFiles;
using Act.Framework.Users;

namespace Act.Framework
{
    public class ConnectionEventArgs : EventArgs { }

    public class ActFramework
    {
        ActData data;

        public ActFramework()
        {
            Contacts = new ContactManager(this); Companies = new CompanyManager(this); Groups = new GroupManager(this);
            Opportunities = new OpportunityManager(this); Activities = new ActivityManager(this); Histories = new HistoryManager(this);
            Lookups = new LookupManager(this); CalendarDelegates = new CalendarDelegateManager(this); Users = new UserManager(this);
            Roles = new RoleManager(this); SupplementalFileManager = new SupplementalFileManager(this); PhoneManager = new PhoneManager(this);
            StageManager = new StageManager(this); Products = new ProductManager(this); SessionManager = new SessionManager(this);
        }

        public event EventHandler<ConnectionEventArgs> Disconnect;

        public bool IsLoggedOn => data != null;
        public string CurrentHost { get; private set; }
        public string CurrentDatabase { get; private set; }
        public User CurrentUser { get; private set; }

        public ContactManager Contacts { get; }
        public CompanyManager Companies { get; }
        public GroupManager Groups { get; }
        public OpportunityManager Opportunities { get; }
        public ActivityManager Activities { get; }
        public HistoryManager Histories { get; }
        public LookupManager Lookups { get; }
        public CalendarDelegateManager CalendarDelegates { get; }
        public UserManager Users { get; }
        public RoleManager Roles { get; }
        public SupplementalFileManager SupplementalFileManager { get; }
        public PhoneManager PhoneManager { get; }
        public StageManager StageManager { get; }
        public ProductManager Products { get; }
        public SessionManager SessionManager { get; }

        internal ActData Data => data ?? throw new InvalidOperationException("Not logged on to an ACT! database.");

        /// <summary>Checks the user and password against the users of the database (TBL_USER) on host\ACT7.</summary>
        public void LogOn(string userName, string password, string host, string databaseName)
        {
            var opened = new ActData(host, databaseName);
            CurrentUser = opened.LogOnUser(userName, password);
            CurrentHost = host;
            CurrentDatabase = databaseName;
            data = opened;
        }

        /// <summary>The .pad file is the XML file that names the database (attribute name) and its host (attribute host).</summary>
        public void LogOn(string padFile, string userName, string password)
        {
            var root = XDocument.Load(padFile).Root;
            LogOn(userName, password, (string)root.Attribute("host"), (string)root.Attribute("name"));
        }

        public void LogOff()
        {
            data = null;
            CurrentUser = null;
            CurrentHost = CurrentDatabase = null;
            Disconnect?.Invoke(this, new ConnectionEventArgs());
        }
    }

    /// <summary>What every manager shares: the session it belongs to and, through it, the records.</summary>
    public abstract class FrameworkManager
    {
        internal FrameworkManager(ActFramework framework) { Framework = framework; }
        internal ActFramework Framework { get; }
        internal ActData Data => Framework.Data;
    }

    /// <summary>AltaLin reaches IsAllowed and AccessorIsOnActivity only by reflection (ACTFrameworker.vb:1999-2110).</summary>
    public class SessionManager : FrameworkManager
    {
        internal SessionManager(ActFramework framework) : base(framework) { }

        /// <summary>Every logged-on user of this stand-in may use every feature.</summary>
        public bool IsAllowed(Feature feature) => true;

        // Exactly one overload: AltaLin looks it up by name only.
        bool AccessorIsOnActivity(Activity activity, ActivityAccessor accessor, CalendarAccessLevel level)
            => activity.AccessorId == accessor.Key || activity.Organizer?.Key == accessor.Key;
    }

    /// <summary>
    /// The one way to the records: the database of the session on its server's ACT7 instance, read and written through
    /// SqlClient with new SQL whose values are parameters (@p0, @p1 …). Names of tables and columns come from the
    /// field catalogue or from the managers, never from values.
    /// </summary>
    internal sealed class ActData
    {
        /// <summary>The SQL login of this framework; the users of ACT! are checked against TBL_USER, not by the server.</summary>
        const string SqlLogin = "ActFramework";
        readonly string connection;

        internal ActData(string host, string databaseName)
        {
            if (string.IsNullOrEmpty(host) || string.IsNullOrEmpty(databaseName)) throw new ArgumentException("Host and database name are required.");
            connection = new SqlConnectionStringBuilder { DataSource = host + "\\ACT7", InitialCatalog = databaseName, UserID = SqlLogin }.ConnectionString;
        }

        internal List<Dictionary<string, object>> Query(string sql, params object[] values)
        {
            var rows = new List<Dictionary<string, object>>();
            using (var db = new SqlConnection(connection))
            using (var reader = Command(db, sql, values).ExecuteReader())
                while (reader.Read())
                {
                    var row = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                    for (int i = 0; i < reader.FieldCount; i++) row[reader.GetName(i)] = reader.IsDBNull(i) ? null : reader.GetValue(i);
                    rows.Add(row);
                }
            return rows;
        }

        internal int Execute(string sql, params object[] values)
        {
            using (var db = new SqlConnection(connection)) return Command(db, sql, values).ExecuteNonQuery();
        }

        static SqlCommand Command(SqlConnection db, string sql, object[] values)
        {
            db.Open();
            var command = new SqlCommand(sql, db);
            for (int i = 0; i < values.Length; i++) command.Parameters.AddWithValue("@p" + i, ToDb(values[i]));
            return command;
        }

        /// <summary>ACT! keeps times in UTC and phone numbers as their formatted text.</summary>
        static object ToDb(object value)
            => value == null ? DBNull.Value : value is DateTime t ? t.ToUniversalTime() : value is PhoneNumber p ? p.FormattedNumber : value;

        internal static DateTime Local(object value) => DateTime.SpecifyKind(Convert.ToDateTime(value), DateTimeKind.Utc).ToLocalTime();

        /// <summary>
        /// The user whose login name matches (in any case) and whose stored password hash is the hash of the password:
        /// SHA-1 of the UTF-16 text, or SHA-1 of its SHA-512, written as upper-case hex without leading zeros, of the
        /// password as typed or in lower case.
        /// </summary>
        internal User LogOnUser(string userName, string password)
        {
            var row = Query("SELECT USERID, PASSWORD FROM TBL_USER WHERE UPPER(USERLOGIN) = UPPER(@p0)", userName ?? "").FirstOrDefault();
            string Hex(byte[] hash) => string.Concat(hash.Select(b => b.ToString("X")));
            bool Matches(string p)
            {
                var text = Encoding.Unicode.GetBytes(p);
                using (var sha1 = SHA1.Create()) using (var sha512 = SHA512.Create())
                    return new[] { sha1.ComputeHash(text), sha1.ComputeHash(sha512.ComputeHash(text)) }
                        .Any(h => string.Equals(Hex(h), Convert.ToString(row["PASSWORD"]), StringComparison.OrdinalIgnoreCase));
            }
            if (row == null || !(Matches(password ?? "") || Matches((password ?? "").ToLowerInvariant()))) throw new UnauthorizedAccessException("The user name or password is not valid for this database.");
            return User((Guid)row["USERID"]);
        }

        internal User User(Guid id)
        {
            var row = Query("SELECT U.USERID, U.USERLOGIN, U.CONTACTID, U.ROLEID FROM TBL_USER U WHERE U.USERID = @p0", id).Single();
            return new User { ID = id, DisplayName = (string)row["USERLOGIN"], Role = new Role((Guid)row["ROLEID"]), ContactID = (Guid)row["CONTACTID"], Data = this };
        }

        internal Role Role(string name) => new Role((Guid)Query("SELECT ROLEID FROM TBL_ROLE WHERE NAME = @p0", name).Single()["ROLEID"]);

        /// <summary>
        /// The records of type T that meet the criteria. Each criterion reads "(" × left, its test, ")" × right, and is
        /// joined to the next one by its own logical operator; And binds before Or. No criteria: every record.
        /// </summary>
        internal IEnumerable<T> Find<T>(Criteria[] criteria) where T : MutableEntity, new()
            => MutableEntity.Load<T>(this, null).Where(e => criteria == null || criteria.Length == 0 || Matches(criteria, e));

        static bool Matches(Criteria[] criteria, MutableEntity entity)
        {
            var tokens = new List<object>();
            for (int i = 0; i < criteria.Length; i++)
            {
                var c = criteria[i];
                tokens.AddRange(Enumerable.Repeat("(", c.LeftParentheses));
                tokens.Add(Test(c, entity));
                tokens.AddRange(Enumerable.Repeat(")", c.RightParentheses));
                if (i < criteria.Length - 1) tokens.Add(c.LogicalOperator == LogicalOperator.Or ? LogicalOperator.Or : LogicalOperator.And);
            }
            int pos = 0;
            return Or(tokens, ref pos);
        }

        static bool Or(List<object> t, ref int pos)
        {
            bool value = And(t, ref pos);
            while (pos < t.Count && LogicalOperator.Or.Equals(t[pos])) { pos++; value |= And(t, ref pos); }
            return value;
        }

        static bool And(List<object> t, ref int pos)
        {
            bool value = Operand(t, ref pos);
            while (pos < t.Count && LogicalOperator.And.Equals(t[pos])) { pos++; value &= Operand(t, ref pos); }
            return value;
        }

        static bool Operand(List<object> t, ref int pos)
        {
            if (!"(".Equals(t[pos])) return (bool)t[pos++];
            pos++;
            bool value = Or(t, ref pos);
            if (pos < t.Count && ")".Equals(t[pos])) pos++;
            return value;
        }

        static bool Test(Criteria c, MutableEntity entity)
        {
            entity.Values.TryGetValue(c.Column.ColumnName, out var value);
            var text = Convert.ToString(value);
            switch (c.Operator)
            {
                case OperatorEnum.Equals: return string.Equals(text, Convert.ToString(c.Value), StringComparison.OrdinalIgnoreCase);
                case OperatorEnum.IsNull: return value == null;
                case OperatorEnum.IsNotNull: return value != null;
                case OperatorEnum.Empty: return string.IsNullOrEmpty(text);
                default: return !string.IsNullOrEmpty(text);
            }
        }
    }
}
