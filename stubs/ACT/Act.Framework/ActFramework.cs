// Stands in for the ACT! SDK (Act.Framework / Act.Shared / Act.UI): a plain stand-in with only the members the project calls.
// ActFramework is one session on a database: LogOn/LogOff and the managers that 005's ACTFrameworker and 004's plug-in use.
// Every manager reaches the records through ActData, the one class that knows where they are kept.
using System;
using System.Collections.Generic;
using System.Linq;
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

        public void LogOn(string userName, string password, string host, string databaseName)
        {
            var opened = ActData.Open(host, databaseName);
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

    /// <summary>005 reaches IsAllowed and AccessorIsOnActivity only by reflection (ACTFrameworker.vb:1999-2110).</summary>
    public class SessionManager : FrameworkManager
    {
        internal SessionManager(ActFramework framework) : base(framework) { }

        /// <summary>Every logged-on user of this stand-in may use every feature.</summary>
        public bool IsAllowed(Feature feature) => true;

        // Exactly one overload: 005 looks it up by name only.
        bool AccessorIsOnActivity(Activity activity, ActivityAccessor accessor, CalendarAccessLevel level)
            => activity.AccessorId == accessor.Key || activity.Organizer?.Key == accessor.Key;
    }

    /// <summary>
    /// The records of one database (host and name), shared by every session on it in this process. They are held in
    /// memory; this class is the one place to change when the records come from the database server instead.
    /// </summary>
    internal sealed class ActData
    {
        static readonly Dictionary<string, ActData> databases = new Dictionary<string, ActData>(StringComparer.OrdinalIgnoreCase);

        internal static ActData Open(string host, string databaseName)
        {
            if (string.IsNullOrEmpty(host) || string.IsNullOrEmpty(databaseName)) throw new ArgumentException("Host and database name are required.");
            lock (databases)
            {
                if (!databases.TryGetValue(host + "\\" + databaseName, out var data)) databases.Add(host + "\\" + databaseName, data = new ActData());
                return data;
            }
        }

        internal readonly List<MutableEntity> Entities = new List<MutableEntity>();
        internal readonly List<MutableEntityFieldDescriptor> Fields = new List<MutableEntityFieldDescriptor>();
        internal readonly List<Activity> Activities = new List<Activity>();
        internal readonly List<History> Histories = new List<History>();
        internal readonly List<User> Users = new List<User>();
        internal readonly List<Accessor> Accessors = new List<Accessor>();
        internal readonly List<ActivityType> ActivityTypes = new List<ActivityType>();
        internal readonly List<ActivityPriority> ActivityPriorities = new List<ActivityPriority>();
        internal readonly List<HistoryType> HistoryTypes = new List<HistoryType>();
        internal readonly List<Stage> Stages = new List<Stage>();
        internal readonly List<Mask> Masks = new List<Mask>();
        internal readonly Role AdministratorRole = new Role();
        internal Accessor AdminTeam { get; set; }
        internal Accessor AllUsersTeam { get; set; }
        internal Accessor AdminUser { get; set; }

        /// <summary>
        /// A database held in memory starts without users: whoever logs on first under a name becomes a user of it, with
        /// the administrator role and a contact record of its own. There are no passwords to check.
        /// </summary>
        internal User LogOnUser(string userName, string password)
        {
            if (string.IsNullOrEmpty(userName)) throw new ArgumentException("A user name is required.");
            var user = Users.Find(u => string.Equals(u.DisplayName, userName, StringComparison.OrdinalIgnoreCase));
            if (user != null) return user;
            user = new User { DisplayName = userName, Role = AdministratorRole, Contact = new Contact { Data = this } };
            Save(user.Contact);
            Users.Add(user);
            Accessors.Add(new Accessor(user.ID, userName, AccessorType.User));
            return user;
        }

        // Every write goes through these methods.
        internal void Save(MutableEntity entity) { if (!Entities.Contains(entity)) Entities.Add(entity); }
        internal void Delete(MutableEntity entity) => Entities.Remove(entity);
        internal void SetAccessors(MutableEntity entity, Accessor[] accessors) => entity.Accessors = accessors;
        internal void Save(Activity activity) { if (!Activities.Contains(activity)) Activities.Add(activity); }
        internal void Delete(Activity activity, bool allOccurrences)
            => Activities.RemoveAll(a => a == activity || allOccurrences && a.ActivityId == activity.ActivityId);
        internal void Save(History history) { if (!Histories.Contains(history)) Histories.Add(history); }
        internal void Delete(History history) => Histories.Remove(history);

        /// <summary>
        /// The records of type T that meet the criteria. Each criterion reads "(" × left, its test, ")" × right, and is
        /// joined to the next one by its own logical operator; And binds before Or. No criteria: every record.
        /// </summary>
        internal IEnumerable<T> Find<T>(Criteria[] criteria) where T : MutableEntity
            => Entities.OfType<T>().Where(e => criteria == null || criteria.Length == 0 || Matches(criteria, e));

        static bool Matches(Criteria[] criteria, MutableEntity entity)
        {
            var tokens = new List<object>();
            for (int i = 0; i < criteria.Length; i++)
            {
                var c = criteria[i];
                tokens.AddRange(Enumerable.Repeat((object)"(", c.LeftParentheses));
                tokens.Add(Test(c, entity));
                tokens.AddRange(Enumerable.Repeat((object)")", c.RightParentheses));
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
