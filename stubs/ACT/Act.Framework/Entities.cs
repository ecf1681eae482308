// Stands in for the ACT! SDK (Act.Framework / Act.Shared / Act.UI): a plain stand-in with only the members the project calls.
// The main records and their managers: Act.Framework.Contacts, .Companies, .Groups, .Opportunities and .Products.
// AltaLin checks the full type names of the field descriptors (ACTFrameworker.vb getColumn), so they live in exactly these namespaces.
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
    /// <summary>A contact's company link is its COMPANYID and COMPANYNAME and its row in TBL_COMPANY_CONTACT.</summary>
    public class Contact : MutableEntity
    {
        bool linkChanged;
        internal override string Entity => "CONTACT";
        public Guid CompanyID => this["COMPANYID"] is Guid id ? id : Guid.Empty;

        public void SetCompanyLink(Company company) { Set(Table, "COMPANYID", company.ID); Set(Table, "COMPANYNAME", company.Name); linkChanged = true; }

        public void ClearCompanyLink() { Set(Table, "COMPANYID", null); Set(Table, "COMPANYNAME", null); linkChanged = true; }

        internal override void Save()
        {
            base.Save();
            if (!linkChanged) return;
            Data.Execute("DELETE FROM TBL_COMPANY_CONTACT WHERE CONTACTID = @p0", ID);
            if (CompanyID != Guid.Empty) Data.Execute("INSERT INTO TBL_COMPANY_CONTACT (COMPANYID, CONTACTID) VALUES (@p0, @p1)", CompanyID, ID);
            linkChanged = false;
        }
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
        internal ContactManager(ActFramework framework) : base(framework) { }
        /// <summary>
        /// The sort criteria are only stored on the list in this stub, and the records come back in
        /// database order; the ACT! SDK returns the list sorted by them.
        /// </summary>
        public ContactList GetContacts(SortCriteria[] sortCriteria = null) => new ContactList(All) { SortCriteria = sortCriteria };
        public ContactList GetContactsByID(SortCriteria[] sortCriteria, Guid[] ids) => new ContactList(ByID(ids)) { SortCriteria = sortCriteria };
        /// <summary>A new contact is of the type contact (TYPENUM 0), not user.</summary>
        public Contact CreateContact()
        {
            var contact = Create();
            contact.Set(contact.Table, "TYPENUM", 0);
            return contact;
        }
        public ContactFieldDescriptor[] GetContactFieldDescriptors() => Fields<ContactFieldDescriptor>();
    }
}

namespace Act.Framework.Companies
{
    public class Company : MutableEntity
    {
        internal override string Entity => "COMPANY";
        public string Name { get => this["NAME"] as string; set => Set(Table, "NAME", value); }
    }

    public class CompanyFieldDescriptor : MutableEntityFieldDescriptor { }

    public class CompanyList : MutableEntityList<Company>
    {
        internal CompanyList(IEnumerable<Company> companies) : base(companies) { }
    }

    public class CompanyManager : MutableEntityManager<Company>
    {
        internal CompanyManager(ActFramework framework) : base(framework) { }
        /// <summary>
        /// sortCriteria is ignored here, and likewise in GetCompaniesByID and in the group and
        /// opportunity Get methods below; the ACT! SDK sorts the returned list by it.
        /// </summary>
        public CompanyList GetCompanies(SortCriteria[] sortCriteria = null) => new CompanyList(All);
        public CompanyList GetCompaniesByID(SortCriteria[] sortCriteria, Guid[] ids) => new CompanyList(ByID(ids));
        public Company CreateCompany() => Create();
        public void DeleteCompany(Company company)
            => Data.Execute("DELETE FROM TBL_COMPANY_CONTACT WHERE COMPANYID = @p0; DELETE FROM TBL_COMPANY WHERE COMPANYID = @p0", company.ID);
        public CompanyFieldDescriptor[] GetCompanyFieldDescriptors() => Fields<CompanyFieldDescriptor>();
        public CompanyFieldDescriptor GetCompanyFieldDescriptor(string name)
            => GetCompanyFieldDescriptors().FirstOrDefault(f => f.Name == name) ?? throw new ArgumentException("Unknown company field '" + name + "'.");
    }
}

namespace Act.Framework.Groups
{
    public class Group : MutableEntity { internal override string Entity => "GROUP"; }

    public class GroupFieldDescriptor : MutableEntityFieldDescriptor { }

    public class GroupList : MutableEntityList<Group>
    {
        internal GroupList(IEnumerable<Group> groups) : base(groups) { }
    }

    public class GroupManager : MutableEntityManager<Group>
    {
        internal GroupManager(ActFramework framework) : base(framework) { }
        public GroupList GetGroups(SortCriteria[] sortCriteria = null) => new GroupList(All);
        public GroupList GetGroupsByID(SortCriteria[] sortCriteria, Guid[] ids) => new GroupList(ByID(ids));
        public Group CreateGroup() => Create();
        public GroupFieldDescriptor[] GetGroupFieldDescriptors() => Fields<GroupFieldDescriptor>();
    }
}

namespace Act.Framework.Opportunities
{
    public enum OpportunityStatus { Open, Won, Lost, Inactive }

    /// <summary>A stage of a sales process (TBL_STAGE).</summary>
    public class Stage
    {
        public Guid ID { get; internal set; }
    }

    /// <summary>Status is STATUSNUM, the stage STAGEID; the total (TOTALEXTENDEDAMT) is the sum of the product lines.</summary>
    public class Opportunity : MutableEntity
    {
        internal override string Entity => "OPPORTUNITY";
        public OpportunityStatus Status { get => (OpportunityStatus)Convert.ToInt32(this["STATUSNUM"] ?? 0); set => Set(Table, "STATUSNUM", (int)value); }
        public Stage Stage { get => this["STAGEID"] is Guid id ? new Stage { ID = id } : null; set => Set(Table, "STAGEID", value?.ID); }

        public void UpdateProducts(OpportunityProduct[] addedProducts, OpportunityProduct[] removedProducts)
        {
            foreach (var product in addedProducts)
                Data.Execute("INSERT INTO TBL_OPPORTUNITY_PRODUCTSERVICE (OPPORTUNITYID, PRODUCTSERVICEID) VALUES (@p0, @p1)", ID, product.ID);
            Data.Execute("UPDATE TBL_OPPORTUNITY SET TOTALEXTENDEDAMT = (SELECT SUM(P.TOTAL) FROM TBL_PRODUCTSERVICE P INNER JOIN TBL_OPPORTUNITY_PRODUCTSERVICE L " +
                         "ON L.PRODUCTSERVICEID = P.PRODUCTSERVICEID WHERE L.OPPORTUNITYID = @p0) WHERE OPPORTUNITYID = @p0", ID);
        }
    }

    public class OpportunityList : MutableEntityList<Opportunity>
    {
        internal OpportunityList(IEnumerable<Opportunity> opportunities) : base(opportunities) { }
    }

    public class OpportunityManager : MutableEntityManager<Opportunity>
    {
        internal OpportunityManager(ActFramework framework) : base(framework) { }
        public OpportunityList GetOpportunities(SortCriteria[] sortCriteria = null) => new OpportunityList(All);
        public OpportunityList GetOpportunitiesByID(SortCriteria[] sortCriteria, Guid[] ids) => new OpportunityList(ByID(ids));

        /// <summary>A new opportunity is open and stands at the first stage of the active sales process.</summary>
        public Opportunity CreateOpportunity()
        {
            var opportunity = Create();
            opportunity.Status = OpportunityStatus.Open;
            opportunity.Stage = Framework.StageManager.GetStage((Guid)Data.Query("SELECT S.STAGEID FROM TBL_STAGE S INNER JOIN TBL_PROCESS P " +
                "ON P.PROCESSID = S.PROCESSID WHERE P.ISACTIVE = 1 ORDER BY S.ORDINAL").First()["STAGEID"]);
            return opportunity;
        }

        public MutableEntityFieldDescriptor[] GetMutableEntityFieldDescriptors() => Fields<MutableEntityFieldDescriptor>();
    }

    public class StageManager : FrameworkManager
    {
        internal StageManager(ActFramework framework) : base(framework) { }
        public Stage GetStage(Guid id) => Data.Query("SELECT STAGEID FROM TBL_STAGE WHERE STAGEID = @p0", id).Select(r => new Stage { ID = (Guid)r["STAGEID"] }).FirstOrDefault();
    }

    /// <summary>A product line (TBL_PRODUCTSERVICE); the caller sets every amount (nothing is calculated here).</summary>
    public class OpportunityProduct : MutableEntity
    {
        internal override string Entity => "PRODUCTSERVICE";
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

        internal override void Save()
        {
            Set(Table, "NAME", Name); Set(Table, "ITEMNUMBER", ItemNumber); Set(Table, "QUANTITY", Quantity); Set(Table, "PRICE", Price); Set(Table, "TOTAL", Total);
            base.Save();
        }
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
        internal OpportunityProductManager(ActFramework framework) : base(framework) { }
        public OpportunityProduct CreateCustomEntity() => Create();
    }
}
