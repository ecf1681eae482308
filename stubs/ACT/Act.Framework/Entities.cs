// Stands in for the ACT! SDK (Act.Framework / Act.Shared / Act.UI): a plain stand-in with only the members the project calls.
// The main records and their managers: Act.Framework.Contacts, .Companies, .Groups, .Opportunities and .Products.
// 005 checks the full type names of the field descriptors (ACTFrameworker.vb getColumn), so they live in exactly these namespaces.
using System;
using System.Collections.Generic;
using System.Linq;
using Act.Framework.Companies;
using Act.Framework.MutableEntities;
using Act.Framework.Opportunities;
using Act.Shared.Collections;
using Act.Shared.Collections.Collections;

namespace Act.Framework.Contacts
{
    public class Contact : MutableEntity
    {
        public Guid CompanyID { get; private set; }
        public void SetCompanyLink(Company company) => CompanyID = company.ID;
        public void ClearCompanyLink() => CompanyID = Guid.Empty;
    }

    public class ContactFieldDescriptor : MutableEntityFieldDescriptor { }

    public class ContactList : MutableEntityList<Contact>
    {
        internal ContactList(IEnumerable<Contact> contacts) : base(contacts) { }
        public TaggedItemCollection TaggedItems { get; } = new TaggedItemCollection();
        public SortCriteria[] SortCriteria { get; set; }
    }

    public class ContactManager : MutableEntityManager<Contact>
    {
        internal ContactManager(ActFramework framework) : base(framework, "TBL_CONTACT") { }
        public ContactList GetContacts(SortCriteria[] sortCriteria = null) => new ContactList(All) { SortCriteria = sortCriteria };
        public ContactList GetContactsByID(SortCriteria[] sortCriteria, Guid[] ids) => new ContactList(ByID(ids)) { SortCriteria = sortCriteria };
        public Contact CreateContact() => Create();
        public ContactFieldDescriptor[] GetContactFieldDescriptors() => Fields<ContactFieldDescriptor>();
    }
}

namespace Act.Framework.Companies
{
    public class Company : MutableEntity
    {
        public string Name { get; set; }
    }

    public class CompanyFieldDescriptor : MutableEntityFieldDescriptor { }

    public class CompanyList : MutableEntityList<Company>
    {
        internal CompanyList(IEnumerable<Company> companies) : base(companies) { }
    }

    public class CompanyManager : MutableEntityManager<Company>
    {
        internal CompanyManager(ActFramework framework) : base(framework, "TBL_COMPANY") { }
        public CompanyList GetCompanies(SortCriteria[] sortCriteria = null) => new CompanyList(All);
        public CompanyList GetCompaniesByID(SortCriteria[] sortCriteria, Guid[] ids) => new CompanyList(ByID(ids));
        public Company CreateCompany() => Create();
        public void DeleteCompany(Company company) => Data.Delete(company);
        public CompanyFieldDescriptor[] GetCompanyFieldDescriptors() => Fields<CompanyFieldDescriptor>();
        public CompanyFieldDescriptor GetCompanyFieldDescriptor(string name)
            => GetCompanyFieldDescriptors().FirstOrDefault(f => f.Name == name) ?? throw new ArgumentException("Unknown company field '" + name + "'.");
    }
}

namespace Act.Framework.Groups
{
    public class Group : MutableEntity { }

    public class GroupFieldDescriptor : MutableEntityFieldDescriptor { }

    public class GroupList : MutableEntityList<Group>
    {
        internal GroupList(IEnumerable<Group> groups) : base(groups) { }
    }

    public class GroupManager : MutableEntityManager<Group>
    {
        internal GroupManager(ActFramework framework) : base(framework, "TBL_GROUP") { }
        public GroupList GetGroups(SortCriteria[] sortCriteria = null) => new GroupList(All);
        public GroupList GetGroupsByID(SortCriteria[] sortCriteria, Guid[] ids) => new GroupList(ByID(ids));
        public Group CreateGroup() => Create();
        public GroupFieldDescriptor[] GetGroupFieldDescriptors() => Fields<GroupFieldDescriptor>();
    }
}

namespace Act.Framework.Opportunities
{
    public enum OpportunityStatus { Open, Won, Lost, Inactive }

    public class Stage
    {
        public Guid ID { get; internal set; } = Guid.NewGuid();
    }

    public class Opportunity : MutableEntity
    {
        internal readonly List<OpportunityProduct> Products = new List<OpportunityProduct>();
        public OpportunityStatus Status { get; set; }
        public Stage Stage { get; set; }

        public void UpdateProducts(OpportunityProduct[] addedProducts, OpportunityProduct[] removedProducts)
        {
            Products.AddRange(addedProducts ?? new OpportunityProduct[0]);
            Products.RemoveAll(p => removedProducts != null && removedProducts.Contains(p));
        }
    }

    public class OpportunityList : MutableEntityList<Opportunity>
    {
        internal OpportunityList(IEnumerable<Opportunity> opportunities) : base(opportunities) { }
    }

    public class OpportunityManager : MutableEntityManager<Opportunity>
    {
        internal OpportunityManager(ActFramework framework) : base(framework, "TBL_OPPORTUNITY") { }
        public OpportunityList GetOpportunities(SortCriteria[] sortCriteria = null) => new OpportunityList(All);
        public OpportunityList GetOpportunitiesByID(SortCriteria[] sortCriteria, Guid[] ids) => new OpportunityList(ByID(ids));
        public Opportunity CreateOpportunity() => Create();
        public MutableEntityFieldDescriptor[] GetMutableEntityFieldDescriptors() => Fields<MutableEntityFieldDescriptor>();
    }

    public class StageManager : FrameworkManager
    {
        internal StageManager(ActFramework framework) : base(framework) { }
        public Stage GetStage(Guid id) => Data.Stages.Find(s => s.ID == id);
    }

    /// <summary>A product line of opportunities; the caller sets every amount (nothing is calculated here).</summary>
    public class OpportunityProduct : MutableEntity
    {
        public OpportunityProductFields CustomSubEntityFields { get; } = new OpportunityProductFields();
        public ProductCalculations Calculations { get; } = new ProductCalculations();
        public string Name { get; set; }
        public string ItemNumber { get; set; }
        public decimal Price { get; set; }
        public decimal Cost { get; set; }
        public decimal Discount { get; set; }
        public decimal Quantity { get; set; }
        public decimal DiscountPrice { get; set; }
        public decimal Total { get; set; }
    }

    public class OpportunityProductFields
    {
        public OpportunityList Opportunities { get; set; }
        public bool HasOpportunitiesChanged { get; set; }
    }

    /// <summary>Nothing recalculates the amounts here, so there is nothing to stop or start.</summary>
    public class ProductCalculations
    {
        public void StopListening() { }
        public void StartListening() { }
    }
}

namespace Act.Framework.Products
{
    public class ProductManager : FrameworkManager
    {
        internal ProductManager(ActFramework framework) : base(framework) { OpportunityProductManager = new OpportunityProductManager(framework); }
        public OpportunityProductManager OpportunityProductManager { get; }
    }

    public class OpportunityProductManager : MutableEntityManager<OpportunityProduct>
    {
        internal OpportunityProductManager(ActFramework framework) : base(framework, "TBL_OPPORTUNITY_PRODUCT") { }
        public OpportunityProduct CreateCustomEntity() => Create();
    }
}
