// Stands in for the ACT! SDK (Act.Framework / Act.Shared / Act.UI): a plain stand-in with only the members the project calls.
// Activities and histories with what AltaLin reads and writes on them: Act.Framework.Activities, .ActivityAccessors,
// .CalendarDelegates, .Calendar, .Features, .Histories and .ComponentModel.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using Act.Framework.ActivityAccessors;
using Act.Framework.Activities;
using Act.Framework.Calendar;
using Act.Framework.CalendarDelegates;
using Act.Framework.ComponentModel;
using Act.Framework.Contacts;
using Act.Framework.Groups;
using Act.Framework.Companies;
using Act.Framework.MutableEntities;
using Act.Framework.Opportunities;
using Act.Framework.SupplementalFiles;
using Act.Shared.Collections;

namespace Act.Framework.ActivityAccessors
{
    /// <summary>A user whose calendar holds activities; Key is the user's ID.</summary>
    public class ActivityAccessor
    {
        public string Name { get; internal set; }
        public Guid Key { get; internal set; }
        public override string ToString() => Name;
    }
}

namespace Act.Framework.CalendarDelegates
{
    public enum CalendarAccessLevel { Full }

    public class CalendarDelegateGrantor : ActivityAccessor { }

    public class CalendarDelegateManager : FrameworkManager
    {
        internal CalendarDelegateManager(ActFramework framework) : base(framework) { }

        public CalendarDelegateGrantor UserAsDelegationGrantor()
            => new CalendarDelegateGrantor { Name = Framework.CurrentUser.DisplayName, Key = Framework.CurrentUser.ID };

        /// <summary>No user has delegated a calendar here, so only the current user's own activities have a grantor: the user.</summary>
        public CalendarDelegateGrantor[] GetCalendarDelegateGrantorsByActivity(Activities.Activity activity, CalendarAccessLevel level)
            => activity.AccessorId == Framework.CurrentUser.ID ? new[] { UserAsDelegationGrantor() } : new CalendarDelegateGrantor[0];
    }
}

namespace Act.Framework.Calendar
{
    public class ActivityRecurSpec
    {
        public ActivityRecurPeriod Period { get; internal set; }
    }
}

namespace Act.Framework.Features
{
    public class Feature { }

    public static class FeatureManager
    {
        public static readonly Feature Activity_CreateEditDeleteMyActivities = new Feature();
    }
}

namespace Act.Framework.ComponentModel
{
    public enum AggregationType { InHistory }
}

namespace Act.Framework.Activities
{
    public enum ActivityField { StartDate }

    public enum ActivityRecurPeriod { None }

    /// <summary>A type of TBL_ACTIVITYTYPE.</summary>
    public class ActivityType
    {
        internal int ID;
        public string Name { get; internal set; }
    }

    /// <summary>A priority of TBL_PRIORITY; the demo tables keep no priority per activity.</summary>
    public class ActivityPriority { public string Name { get; internal set; } }

    public class ActivityContactCollection : Collection<Contact> { }

    public class ActivityFieldDescriptor
    {
        public ActivityFieldDescriptor(ActivityField field) { Field = field; }
        internal ActivityField Field { get; }
    }

    public class ActivitySortCriteria
    {
        public ActivitySortCriteria(ActivityFieldDescriptor descriptor, ListSortDirection direction) { Direction = direction; }
        internal ListSortDirection Direction { get; }
    }

    public interface IActivityFilterCriteria { }

    public class ComparisonFilterCriteria
    {
        public enum Operation { GreaterThanOrEqualTo }
    }

    /// <summary>The one field (start date) compared with the one operation (greater than or equal to).</summary>
    public class ActivityComparisonFilterCriteria : ComparisonFilterCriteria, IActivityFilterCriteria
    {
        readonly object value;
        public ActivityComparisonFilterCriteria(ActivityFieldDescriptor descriptor, Operation operation, object value) { this.value = value; }
        internal bool Matches(Activity activity) => activity.StartTime >= Convert.ToDateTime(value);
    }

    /// <summary>A new activity (TBL_ACTIVITY); Update stores it on its organizer's calendar (TBL_ACCESSOR_ACTIVITY) with its contacts.</summary>
    public class ActivityTemplate
    {
        internal ActData Data;
        internal ActivityType ActivityType;
        internal bool Stored;
        public Guid ActivityId { get; internal set; } = Guid.NewGuid();
        public DateTime StartTime { get; internal set; }
        public DateTime EndTime { get; internal set; }
        public bool IsTimeless { get; set; }
        public ActivityPriority Priority { get; set; }
        public string Location { get; set; }
        public string Regarding { get; set; }
        public string Details { get; set; }
        public Attachment Attachment { get; set; }
        public ActivityContactCollection ActivityContacts { get; set; } = new ActivityContactCollection();
        public Guid AccessorId { get; internal set; }

        public void Update()
        {
            var values = new object[] { ActivityId, ActivityType?.ID, StartTime, EndTime, Regarding, Details, Location };
            if (Stored)
            {
                Data.Execute("UPDATE TBL_ACTIVITY SET ACTIVITYTYPEID = @p1, STARTTIME = @p2, ENDTIME = @p3, REGARDING = @p4, DETAILS = @p5, LOCATION = @p6 WHERE ACTIVITYID = @p0", values);
                return;
            }
            Data.Execute("INSERT INTO TBL_ACTIVITY (ACTIVITYID, ACTIVITYTYPEID, STARTTIME, ENDTIME, REGARDING, DETAILS, LOCATION) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", values);
            Data.Execute("INSERT INTO TBL_ACCESSOR_ACTIVITY (ACCESSOR_ACTIVITYID, ACCESSORID, ACTIVITYID, STATUSNUM) VALUES (@p0, @p1, @p2, 0)", Guid.NewGuid(), AccessorId, ActivityId);
            foreach (var contact in ActivityContacts)
                Data.Execute("INSERT INTO TBL_CONTACT_ACTIVITY (CONTACTID, ACTIVITYID) VALUES (@p0, @p1)", contact.ID, ActivityId);
            if (Attachment != null)
                Data.Execute("INSERT INTO TBL_ATTACHMENT (ATTACHMENTID, ACTIVITYID, FILENAME) VALUES (@p0, @p1, @p2)", Guid.NewGuid(), ActivityId, Attachment.DisplayName);
            Stored = true;
        }
    }

    /// <summary>An activity as stored: one instance on its organizer's calendar, cleared when TBL_ACCESSOR_ACTIVITY_CLEARED says so.</summary>
    public class Activity : ActivityTemplate
    {
        internal Guid AccessorActivityId;
        public bool IsCleared { get; internal set; }
        public bool IsDeleted { get; internal set; }
        public bool IsRecurEndless { get; internal set; }
        public bool IsRecurringEvent { get; internal set; }
        public bool IsFirstOccurrence { get; internal set; } = true;
        public bool IsPrivate { get; internal set; }
        public bool IsEvent { get; internal set; }
        public bool IsOrganizersInstance { get; internal set; } = true;
        public bool ExistsInDB => Stored;
        public string ExternalId { get; internal set; } = "";
        public int RecurFreq { get; internal set; }
        public DateTime RecurEndDate => EndTime;
        public ActivityRecurSpec PreEditRecurSpec { get; internal set; } = new ActivityRecurSpec();
        public ActivityAccessor Organizer { get; internal set; }
        public CalendarAccessLevel CalendarAccessLevel { get; internal set; }
        public DateTime OccurTime => StartTime;
        public string TypeName => ActivityType?.Name;
        public string ScheduledWith { get; internal set; } = "";
    }

    public class ActivityList : ReadOnlyCollection<Activity>
    {
        internal ActivityList(IList<Activity> activities) : base(activities) { }
    }

    public class ActivityManager : FrameworkManager
    {
        internal ActivityManager(ActFramework framework) : base(framework) { }

        /// <summary>The activities that take place between start and end and meet every filter, sorted by start time.</summary>
        public ActivityList GetActivityList(ActivitySortCriteria sortCriteria, IActivityFilterCriteria[] filterCriteria, DateTime start, DateTime end)
        {
            var found = GetActivityInstancesByActivityId(Data.Query("SELECT ACTIVITYID FROM TBL_ACTIVITY WHERE STARTTIME <= @p1 AND ENDTIME >= @p0", start, end)
                .Select(r => (Guid)r["ACTIVITYID"]).ToArray()).Where(a => (filterCriteria ?? new IActivityFilterCriteria[0]).OfType<ActivityComparisonFilterCriteria>().All(f => f.Matches(a)));
            found = sortCriteria?.Direction == ListSortDirection.Descending ? found.OrderByDescending(a => a.StartTime) : found.OrderBy(a => a.StartTime);
            return new ActivityList(found.ToList());
        }

        /// <summary>One instance per activity: the first calendar it is on is its organizer's.</summary>
        public ActivityList GetActivityInstancesByActivityId(Guid[] activityIds)
            => new ActivityList(activityIds.Select(id => Data.Query(
                "SELECT A.ACTIVITYID, A.STARTTIME, A.ENDTIME, A.REGARDING, A.DETAILS, A.LOCATION, T.ACTIVITYTYPEID, T.NAME, AA.ACCESSOR_ACTIVITYID, X.ACCESSORID, " +
                "X.NAME AS ACCESSORNAME, C.ACCESSOR_ACTIVITYID AS CLEARED FROM TBL_ACTIVITY A LEFT OUTER JOIN TBL_ACTIVITYTYPE T ON T.ACTIVITYTYPEID = A.ACTIVITYTYPEID " +
                "LEFT OUTER JOIN TBL_ACCESSOR_ACTIVITY AA ON AA.ACTIVITYID = A.ACTIVITYID LEFT OUTER JOIN TBL_ACCESSOR X ON X.ACCESSORID = AA.ACCESSORID " +
                "LEFT OUTER JOIN TBL_ACCESSOR_ACTIVITY_CLEARED C ON C.ACCESSOR_ACTIVITYID = AA.ACCESSOR_ACTIVITYID WHERE A.ACTIVITYID = @p0", id).FirstOrDefault())
                .Where(r => r != null).Select(r => new Activity
                {
                    Data = Data, Stored = true, ActivityId = (Guid)r["ACTIVITYID"], StartTime = ActData.Local(r["STARTTIME"]), EndTime = ActData.Local(r["ENDTIME"]),
                    Regarding = r["REGARDING"] as string, Details = r["DETAILS"] as string, Location = r["LOCATION"] as string,
                    ActivityType = r["ACTIVITYTYPEID"] == null ? null : new ActivityType { ID = Convert.ToInt32(r["ACTIVITYTYPEID"]), Name = (string)r["NAME"] },
                    AccessorActivityId = r["ACCESSOR_ACTIVITYID"] as Guid? ?? Guid.Empty, AccessorId = r["ACCESSORID"] as Guid? ?? Guid.Empty,
                    Organizer = r["ACCESSORID"] == null ? null : new ActivityAccessor { Key = (Guid)r["ACCESSORID"], Name = (string)r["ACCESSORNAME"] },
                    IsCleared = r["CLEARED"] != null,
                }).ToList());

        public void UnClearActivity(Activity activity, CalendarDelegateGrantor grantor)
        {
            Data.Execute("DELETE FROM TBL_ACCESSOR_ACTIVITY_CLEARED WHERE ACCESSOR_ACTIVITYID = @p0", activity.AccessorActivityId);
            activity.IsCleared = false;
        }

        /// <summary>Removes the activity from every calendar and every record it is linked with.</summary>
        public void DeleteActivity(Activity activity, ActivityAccessor accessor, bool deleteAllOccurrences)
            => Data.Execute("DELETE FROM TBL_ACCESSOR_ACTIVITY_CLEARED WHERE ACCESSOR_ACTIVITYID IN (SELECT ACCESSOR_ACTIVITYID FROM TBL_ACCESSOR_ACTIVITY WHERE ACTIVITYID = @p0); " +
                string.Concat(new[] { "ACCESSOR", "CONTACT", "COMPANY", "GROUP", "OPPORTUNITY" }.Select(t => $"DELETE FROM TBL_{t}_ACTIVITY WHERE ACTIVITYID = @p0; ")) +
                "DELETE FROM TBL_ATTACHMENT WHERE ACTIVITYID = @p0; DELETE FROM TBL_ACTIVITY WHERE ACTIVITYID = @p0", activity.ActivityId);

        public ActivityType GetActivityType(string name)
            => Data.Query("SELECT ACTIVITYTYPEID, NAME FROM TBL_ACTIVITYTYPE WHERE UPPER(NAME) = UPPER(@p0)", name ?? "")
                .Select(r => new ActivityType { ID = Convert.ToInt32(r["ACTIVITYTYPEID"]), Name = (string)r["NAME"] }).FirstOrDefault();

        public ActivityPriority GetActivityPriority(string name)
            => Data.Query("SELECT NAME FROM TBL_PRIORITY WHERE UPPER(NAME) = UPPER(@p0)", name ?? "").Select(r => new ActivityPriority { Name = (string)r["NAME"] }).FirstOrDefault();

        public ActivityTemplate CreateActivity(ActivityType activityType, DateTime start, DateTime end, Guid userId)
        {
            var user = Data.User(userId);
            return new Activity
            {
                Data = Data, ActivityType = activityType, StartTime = start, EndTime = end, AccessorId = userId,
                Organizer = new ActivityAccessor { Name = user.DisplayName, Key = user.ID }
            };
        }
    }
}

namespace Act.Framework.Histories
{
    /// <summary>A type of TBL_HISTORYTYPE.</summary>
    public class HistoryType
    {
        internal int ID;
        public string Name { get; internal set; }
    }

    public class History
    {
        public Guid ID { get; internal set; } = Guid.NewGuid();
        public HistoryType HistoryType { get; internal set; }
        public DateTime StartTime { get; internal set; }
        public DateTime EndTime { get; internal set; }
        public string Regarding { get; internal set; }
        public string Details { get; internal set; }
    }

    public class HistoryList : ReadOnlyCollection<History>
    {
        internal HistoryList(IList<History> histories) : base(histories) { }
        public int IndexOfKey(Guid id) => Items.ToList().FindIndex(h => h.ID == id);
    }

    /// <summary>Histories (TBL_HISTORY) belong to records through the link tables TBL_&lt;Entity&gt;_HISTORY.</summary>
    public class HistoryManager : FrameworkManager
    {
        static readonly string[] owners = { "CONTACT", "COMPANY", "GROUP", "OPPORTUNITY" };

        internal HistoryManager(ActFramework framework) : base(framework) { }

        public HistoryList GetHistories(SortCriteria[] sortCriteria, Contact contact) => Of(contact);
        public HistoryList GetHistories(SortCriteria[] sortCriteria, Opportunity opportunity) => Of(opportunity);
        public HistoryList GetHistories(SortCriteria[] sortCriteria, MutableEntity entity, AggregationType aggregation, object filter, bool includePrivate) => Of(entity);

        HistoryList Of(MutableEntity entity) => new HistoryList(Data.Query(
            $"SELECT H.HISTORYID, H.STARTTIME, H.ENDTIME, H.REGARDING, H.DETAILS, T.HISTORYTYPEID, T.NAME FROM TBL_HISTORY H INNER JOIN {entity.Table}_HISTORY L " +
            $"ON L.HISTORYID = H.HISTORYID LEFT OUTER JOIN TBL_HISTORYTYPE T ON T.HISTORYTYPEID = H.HISTORYTYPEID WHERE L.{entity.Key} = @p0", entity.ID)
            .Select(r => new History
            {
                ID = (Guid)r["HISTORYID"], StartTime = ActData.Local(r["STARTTIME"]), EndTime = ActData.Local(r["ENDTIME"]),
                Regarding = r["REGARDING"] as string, Details = r["DETAILS"] as string,
                HistoryType = new HistoryType { ID = Convert.ToInt32(r["HISTORYTYPEID"] ?? 0), Name = r["NAME"] as string },
            }).ToList());

        public HistoryType GetHistoryType(string name)
            => Data.Query("SELECT HISTORYTYPEID, NAME FROM TBL_HISTORYTYPE WHERE UPPER(NAME) = UPPER(@p0)", name ?? "")
                .Select(r => new HistoryType { ID = Convert.ToInt32(r["HISTORYTYPEID"]), Name = (string)r["NAME"] }).FirstOrDefault();

        public void DeleteHistory(History history)
            => Data.Execute(string.Concat(owners.Select(t => $"DELETE FROM TBL_{t}_HISTORY WHERE HISTORYID = @p0; ")) +
                            "DELETE FROM TBL_ATTACHMENT WHERE HISTORYID = @p0; DELETE FROM TBL_HISTORY WHERE HISTORYID = @p0", history.ID);

        /// <summary>The demo tables keep no record manager per history, so managerId is not stored.</summary>
        public History CreateHistory(ContactList contacts, GroupList groups, CompanyList companies, OpportunityList opportunities, Guid regardingId,
            HistoryType historyType, bool isPrivate, DateTime start, DateTime end, string regarding, string details, Attachment attachment, Guid managerId)
        {
            var history = new History { HistoryType = historyType, StartTime = start, EndTime = end, Regarding = regarding, Details = details };
            Data.Execute("INSERT INTO TBL_HISTORY (HISTORYID, HISTORYTYPEID, REGARDING, STARTTIME, ENDTIME, DETAILS) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                history.ID, historyType.ID, regarding, start, end, details);
            foreach (var list in new MutableEntityList[] { contacts, groups, companies, opportunities })
                foreach (var entity in list ?? Enumerable.Empty<MutableEntity>())
                    Data.Execute($"INSERT INTO {entity.Table}_HISTORY ({entity.Key}, HISTORYID) VALUES (@p0, @p1)", entity.ID, history.ID);
            if (attachment != null)
                Data.Execute("INSERT INTO TBL_ATTACHMENT (ATTACHMENTID, HISTORYID, FILENAME) VALUES (@p0, @p1, @p2)", Guid.NewGuid(), history.ID, attachment.DisplayName);
            return history;
        }
    }
}
