// Stands in for the ACT! SDK (Act.Framework / Act.Shared / Act.UI): a plain stand-in with only the members the project calls.
// Act.Framework.Lookups: criteria and the lookups of contacts, groups and companies. AltaLin checks the full type names of the
// lookups ("Act.Framework.Lookups.ContactLookup" …, ACTFrameworker.vb getListFromLookup).
using Act.Framework.Companies;
using Act.Framework.Contacts;
using Act.Framework.Groups;
using Act.Framework.MutableEntities;
using Act.Shared.Collections;

namespace Act.Framework.Lookups
{
    /// <summary>How a criterion is joined to the next one.</summary>
    public enum LogicalOperator { None, And, Or }

    public enum OperatorEnum { Equals, Empty, NotEmpty, IsNull, IsNotNull }

    public enum ValueEnum { Empty, IsEmptyString }

    public class CriteriaColumn
    {
        internal CriteriaColumn(string tableName, string columnName) { TableName = tableName; ColumnName = columnName; }
        internal string TableName { get; }
        internal string ColumnName { get; }
    }

    public class Criteria
    {
        public Criteria(LogicalOperator logicalOperator, byte leftParentheses, byte rightParentheses, CriteriaColumn column, OperatorEnum @operator, object value)
        {
            LogicalOperator = logicalOperator; LeftParentheses = leftParentheses; RightParentheses = rightParentheses;
            Column = column; Operator = @operator; Value = value;
        }
        internal LogicalOperator LogicalOperator { get; }
        internal byte LeftParentheses { get; }
        internal byte RightParentheses { get; }
        internal CriteriaColumn Column { get; }
        internal OperatorEnum Operator { get; }
        internal object Value { get; }
    }

    /// <summary>A lookup keeps its criteria; its records are found when they are asked for.</summary>
    public abstract class Lookup
    {
        internal Lookup(ActData data, Criteria[] criteria) { Data = data; Criteria = criteria; }
        internal ActData Data { get; }
        internal Criteria[] Criteria { get; }
    }

    public class ContactLookup : Lookup
    {
        internal ContactLookup(ActData data, Criteria[] criteria) : base(data, criteria) { }
        public ContactList GetContacts(SortCriteria[] sortCriteria = null) => new ContactList(Data.Find<Contact>(Criteria));
    }

    public class GroupLookup : Lookup
    {
        internal GroupLookup(ActData data, Criteria[] criteria) : base(data, criteria) { }
        public GroupList GetGroups(SortCriteria[] sortCriteria = null) => new GroupList(Data.Find<Group>(Criteria));
    }

    public class CompanyLookup : Lookup
    {
        internal CompanyLookup(ActData data, Criteria[] criteria) : base(data, criteria) { }
        public CompanyList GetCompanies(SortCriteria[] sortCriteria = null) => new CompanyList(Data.Find<Company>(Criteria));
    }

    public class LookupManager : FrameworkManager
    {
        internal LookupManager(ActFramework framework) : base(framework) { }

        /// <summary>
        /// includePrivate and includeUsers are ignored in this stub, so private records and user
        /// contacts are not filtered out as the ACT! SDK filters them; the lookups' GetContacts,
        /// GetGroups and GetCompanies also ignore their sortCriteria.
        /// </summary>
        public ContactLookup LookupContactsReplace(Criteria[] criteria, bool includePrivate, bool includeUsers) => new ContactLookup(Data, criteria);
        public GroupLookup LookupGroupsReplace(Criteria[] criteria) => new GroupLookup(Data, criteria);
        public CompanyLookup LookupCompaniesReplace(Criteria[] criteria) => new CompanyLookup(Data, criteria);

        public CriteriaColumn GetCriteriaColumn(MutableEntityFieldDescriptor field) => new CriteriaColumn(field.TableName, field.Name);
        public CriteriaColumn GetCriteriaColumn(string tableName, string columnName, bool isDatabaseName) => new CriteriaColumn(tableName, columnName);
    }
}
