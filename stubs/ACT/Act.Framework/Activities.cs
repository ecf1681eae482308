// Stands in for the ACT! SDK (Act.Framework / Act.Shared / Act.UI): a plain stand-in with only the members the project calls.
// Activities and histories with what 005 reads and writes on them: Act.Framework.Activities, .ActivityAccessors,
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

    public class ActivityType { public string Name { get; internal set; } }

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

    /// <summary>A new activity; Update stores it.</summary>
    public class ActivityTemplate
    {
        internal ActData Data;
        internal ActivityType ActivityType;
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

        public void Update() => Data.Save((Activity)this);
    }

    /// <summary>An activity occurrence as stored; a new one is a single, uncleared occurrence on its organizer's calendar.</summary>
    public class Activity : ActivityTemplate
    {
        public bool IsCleared { get; internal set; }
        public bool IsDeleted { get; internal set; }
        public bool IsRecurEndless { get; internal set; }
        public bool IsRecurringEvent { get; internal set; }
        public bool IsFirstOccurrence { get; internal set; } = true;
        public bool IsPrivate { get; internal set; }
        public bool IsEvent { get; internal set; }
        public bool IsOrganizersInstance { get; internal set; } = true;
        public bool ExistsInDB => Data.Activities.Contains(this);
        public string ExternalId { get; internal set; } = "";
        public int RecurFreq { get; internal set; }
        public DateTime RecurEndDate { get; internal set; }
        public ActivityRecurSpec PreEditRecurSpec { get; internal set; } = new ActivityRecurSpec();
        public ActivityAccessor Organizer { get; internal set; }
        public CalendarAccessLevel CalendarAccessLevel { get; internal set; }
        public Guid AccessorId { get; internal set; }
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
            var found = Data.Activities.Where(a => a.StartTime <= end && a.EndTime >= start
                && (filterCriteria ?? new IActivityFilterCriteria[0]).OfType<ActivityComparisonFilterCriteria>().All(f => f.Matches(a)));
            found = sortCriteria?.Direction == ListSortDirection.Descending ? found.OrderByDescending(a => a.StartTime) : found.OrderBy(a => a.StartTime);
            return new ActivityList(found.ToList());
        }

        public ActivityList GetActivityInstancesByActivityId(Guid[] activityIds)
            => new ActivityList(Data.Activities.Where(a => activityIds.Contains(a.ActivityId)).ToList());

        public void UnClearActivity(Activity activity, CalendarDelegateGrantor grantor)
        {
            activity.IsCleared = false;
            Data.Save(activity);
        }

        public void DeleteActivity(Activity activity, ActivityAccessor accessor, bool deleteAllOccurrences) => Data.Delete(activity, deleteAllOccurrences);

        public ActivityType GetActivityType(string name)
            => Data.ActivityTypes.Find(t => string.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase));

        public ActivityPriority GetActivityPriority(string name)
            => Data.ActivityPriorities.Find(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase));

        public ActivityTemplate CreateActivity(ActivityType activityType, DateTime start, DateTime end, Guid userId)
        {
            var user = Data.Users.Find(u => u.ID == userId) ?? throw new ArgumentException("Unknown user " + userId + ".");
            return new Activity
            {
                Data = Data, ActivityType = activityType, StartTime = start, EndTime = end, RecurEndDate = end, AccessorId = userId,
                Organizer = new ActivityAccessor { Name = user.DisplayName, Key = user.ID }
            };
        }
    }
}

namespace Act.Framework.Histories
{
    public class HistoryType { public string Name { get; internal set; } }

    public class History
    {
        /// <summary>The IDs of the contacts, groups, companies and opportunities that the history belongs to.</summary>
        internal readonly List<Guid> EntityIds = new List<Guid>();
        public Guid ID { get; internal set; } = Guid.NewGuid();
        public HistoryType HistoryType { get; internal set; }
        public DateTime StartTime { get; internal set; }
        public DateTime EndTime { get; internal set; }
        public string Regarding { get; internal set; }
        public string Details { get; internal set; }
        public Attachment Attachment { get; internal set; }
        internal Guid ManagerId;
    }

    public class HistoryList : ReadOnlyCollection<History>
    {
        internal HistoryList(IList<History> histories) : base(histories) { }
        public int IndexOfKey(Guid id) => Items.ToList().FindIndex(h => h.ID == id);
    }

    public class HistoryManager : FrameworkManager
    {
        internal HistoryManager(ActFramework framework) : base(framework) { }

        public HistoryList GetHistories(SortCriteria[] sortCriteria, Contact contact) => Of(contact);
        public HistoryList GetHistories(SortCriteria[] sortCriteria, Opportunity opportunity) => Of(opportunity);
        public HistoryList GetHistories(SortCriteria[] sortCriteria, MutableEntity entity, AggregationType aggregation, object filter, bool includePrivate) => Of(entity);

        HistoryList Of(MutableEntity entity) => new HistoryList(Data.Histories.Where(h => h.EntityIds.Contains(entity.ID)).ToList());

        public HistoryType GetHistoryType(string name)
            => Data.HistoryTypes.Find(t => string.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase));

        public void DeleteHistory(History history) => Data.Delete(history);

        public History CreateHistory(ContactList contacts, GroupList groups, CompanyList companies, OpportunityList opportunities, Guid regardingId,
            HistoryType historyType, bool isPrivate, DateTime start, DateTime end, string regarding, string details, Attachment attachment, Guid managerId)
        {
            var history = new History { HistoryType = historyType, StartTime = start, EndTime = end, Regarding = regarding, Details = details, Attachment = attachment, ManagerId = managerId };
            foreach (var list in new MutableEntityList[] { contacts, groups, companies, opportunities })
                if (list != null) history.EntityIds.AddRange(list.Keys);
            Data.Save(history);
            return history;
        }
    }
}
