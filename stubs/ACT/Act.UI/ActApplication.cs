// Stands in for the ACT! SDK (Act.Framework / Act.Shared / Act.UI): a plain stand-in with only the members the project calls.
// Act.UI: the plug-in interface and the host's main window. The window logs on to a database, loads the plug-ins of a
// folder, shows its menu bar built from the command bars (Explorer) and the current contact, company, group or
// opportunity list, and raises the events that plug-ins handle. The host program (stubs/ACT/ActSage) starts it.
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Resources;
using System.Windows.Forms;
using Act.Framework;
using Act.Framework.Companies;
using Act.Framework.Contacts;
using Act.Framework.Groups;
using Act.Framework.Lookups;
using Act.Framework.MutableEntities;
using Act.Framework.Opportunities;
using Act.Shared.Collections;
using Act.UI.Core;

namespace Act.UI
{
    /// <summary>
    /// Plug-ins are loaded from a folder, each handed the window, and unloaded when the form
    /// closes, after a log-off if still logged on. The menu bar is built from the Explorer's
    /// command bars, starting with File, View and Help buttons, and is rebuilt whenever the bar
    /// collection raises Changed. LogOn shows the contact list and then raises AfterLogon. ShowView
    /// loads a view's full list only the first time, and ShowList redraws the rows. The
    /// list-changed raisers and the company, group and opportunity list setters also call ShowList.
    /// Selecting a row raises the contact, company or group change for the current view, and raises
    /// nothing for opportunities.
    /// </summary>
    public interface IPlugin
    {
        void OnLoad(ActApplication actApp);
        void OnUnLoad();
    }

    /// <summary>The lists the window can show.</summary>
    public enum ActView { ContactList, CompanyList, GroupList, OpportunityList }

    public class ActApplication : Form
    {
        /// <summary>The bar of the main menu and the URNs of its menus (a sub-item's URN is its menu's URN, "/" and a name).</summary>
        public const string MenuBarName = "Connected Menus", URNFileMenu = "ACT/Menu/File", URNViewMenu = "ACT/Menu/View", URNHelpMenu = "ACT/Menu/Help";

        /// <summary>The menu texts; a de-DE satellite assembly gives them in German.</summary>
        internal static readonly ResourceManager Strings = new ResourceManager("Act.UI.Strings", typeof(ActApplication).Assembly);

        readonly MenuStrip menu = new MenuStrip();
        readonly ListView list = new ListView { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true, HideSelection = false };
        readonly ToolStripStatusLabel status = new ToolStripStatusLabel { Spring = true };
        readonly System.Collections.Generic.List<IPlugin> plugins = new System.Collections.Generic.List<IPlugin>();

        public ActApplication()
        {
            UIGroupManager = new UIGroupManager(this);
            UILookupManager = new UILookupManager(this);
            ApplicationState = new ApplicationState(this);
            Text = "ACT!";
            Width = 800; Height = 500;
            var statusBar = new StatusStrip();
            statusBar.Items.Add(status);
            Controls.AddRange(new Control[] { list, statusBar, menu });
            MainMenuStrip = menu;
            list.SelectedIndexChanged += (s, e) =>
            {
                if (CurrentView == ActView.ContactList) RaiseCurrentContactChanged();
                else if (CurrentView == ActView.CompanyList) RaiseCurrentCompanyChanged();
                else if (CurrentView == ActView.GroupList) RaiseCurrentGroupChanged();
            };

            var bar = new CommandBar(MenuBarName);
            bar.ControlCollection.Add(Menu(URNFileMenu, "File", Button(URNFileMenu + "/Exit", "Exit", Close)));
            bar.ControlCollection.Add(Menu(URNViewMenu, "View", Enum.GetValues(typeof(ActView)).Cast<ActView>()
                .Select(v => Button(URNViewMenu + "/" + v, v.ToString(), () => ShowView(v))).ToArray()));
            bar.ControlCollection.Add(Menu(URNHelpMenu, "Help", Button(URNHelpMenu + "/About", "About", () => MessageBox.Show(this, Text, Strings.GetString("About")))));
            Explorer.CommandBarCollection.Add(bar);
            Explorer.CommandBarCollection.Changed += (s, e) => BuildMenus();
            BuildMenus();
        }

        static CommandBarControl Menu(string urn, string name, params CommandBarControl[] items)
        {
            var menu = new CommandBarButton(Strings.GetString(name), null, null, urn, "");
            foreach (var item in items) menu.AddSubItem(item);
            return menu;
        }

        static CommandBarControl Button(string urn, string name, Action click)
            => new CommandBarButton(Strings.GetString(name), null, (s, e) => click(), urn, "");

        public ActFramework ActFramework { get; set; } = new ActFramework();
        public Explorer Explorer { get; } = new Explorer();
        public ApplicationState ApplicationState { get; }
        public UIGroupManager UIGroupManager { get; }
        public UILookupManager UILookupManager { get; }
        public string StatusBarTextCenter { get => status.Text; set => status.Text = value; }
        public ActView CurrentView { get; private set; }

        public event EventHandler AfterLogon, BeforeLogoff, CurrentContactChanged, CurrentContactListChanged,
            CurrentGroupChanged, CurrentGroupDetailListChanged, CurrentGroupListChanged, CurrentListViewGroupChanged,
            CurrentCompanyChanged, CurrentCompanyDetailListChanged, CurrentCompanyListChanged, CurrentListViewCompanyChanged;

        public void RaiseAfterLogon() => AfterLogon?.Invoke(this, EventArgs.Empty);
        public void RaiseBeforeLogoff() => BeforeLogoff?.Invoke(this, EventArgs.Empty);
        public void RaiseCurrentContactChanged() => CurrentContactChanged?.Invoke(this, EventArgs.Empty);
        public void RaiseCurrentContactListChanged() { CurrentContactListChanged?.Invoke(this, EventArgs.Empty); ShowList(); }
        public void RaiseCurrentGroupChanged() => CurrentGroupChanged?.Invoke(this, EventArgs.Empty);
        public void RaiseCurrentGroupDetailListChanged() => CurrentGroupDetailListChanged?.Invoke(this, EventArgs.Empty);
        public void RaiseCurrentGroupListChanged() { CurrentGroupListChanged?.Invoke(this, EventArgs.Empty); ShowList(); }
        public void RaiseCurrentListViewGroupChanged() => CurrentListViewGroupChanged?.Invoke(this, EventArgs.Empty);
        public void RaiseCurrentCompanyChanged() => CurrentCompanyChanged?.Invoke(this, EventArgs.Empty);
        public void RaiseCurrentCompanyDetailListChanged() => CurrentCompanyDetailListChanged?.Invoke(this, EventArgs.Empty);
        public void RaiseCurrentCompanyListChanged() { CurrentCompanyListChanged?.Invoke(this, EventArgs.Empty); ShowList(); }
        public void RaiseCurrentListViewCompanyChanged() => CurrentListViewCompanyChanged?.Invoke(this, EventArgs.Empty);

        /// <summary>Creates every class of the folder's assemblies that implements IPlugin and hands it this window.</summary>
        public void LoadPlugins(string folder)
        {
            if (!Directory.Exists(folder)) return;
            foreach (var file in Directory.GetFiles(folder, "*.dll"))
                foreach (var type in Assembly.LoadFrom(file).GetExportedTypes().Where(t => typeof(IPlugin).IsAssignableFrom(t) && !t.IsAbstract))
                {
                    var plugin = (IPlugin)Activator.CreateInstance(type);
                    plugins.Add(plugin);
                    plugin.OnLoad(this);
                }
        }

        /// <summary>Logs on to the database that the .pad file names, shows all contacts and raises AfterLogon.</summary>
        public void LogOn(string padFile, string userName, string password)
        {
            ActFramework.LogOn(padFile, userName, password);
            Text = "ACT! - " + ActFramework.CurrentDatabase;
            ShowView(ActView.ContactList);
            RaiseAfterLogon();
        }

        public void LogOff()
        {
            RaiseBeforeLogoff();
            ActFramework.LogOff();
            ApplicationState.Clear();
            Text = "ACT!";
            ShowList();
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            if (ActFramework.IsLoggedOn) LogOff();
            plugins.ForEach(p => p.OnUnLoad());
            plugins.Clear();
            base.OnFormClosed(e);
        }

        /// <summary>Shows the view's current list; the first time, the list of all its records.</summary>
        public void ShowView(ActView view)
        {
            CurrentView = view;
            var state = ApplicationState;
            if (ActFramework.IsLoggedOn)
                switch (view)
                {
                    case ActView.ContactList: if (state.CurrentContactList == null) UILookupManager.LookupAllContacts(); break;
                    case ActView.CompanyList: if (state.CurrentCompanyList == null) state.CurrentCompanyList = ActFramework.Companies.GetCompanies(); break;
                    case ActView.GroupList: if (state.CurrentGroupList == null) state.CurrentGroupList = ActFramework.Groups.GetGroups(); break;
                    case ActView.OpportunityList: if (state.CurrentOpportunityList == null) state.CurrentOpportunityList = ActFramework.Opportunities.GetOpportunities(); break;
                }
            ShowList();
        }

        /// <summary>One row for each record of the current view's list: its field values and its ID.</summary>
        internal void ShowList()
        {
            list.BeginUpdate();
            list.Items.Clear();
            list.Columns.Clear();
            var state = ApplicationState;
            if (ActFramework.IsLoggedOn)
            {
                MutableEntityList records; MutableEntityFieldDescriptor[] fields;
                switch (CurrentView)
                {
                    case ActView.CompanyList: records = state.CurrentCompanyList; fields = ActFramework.Companies.GetCompanyFieldDescriptors(); break;
                    case ActView.GroupList: records = state.CurrentGroupList; fields = ActFramework.Groups.GetGroupFieldDescriptors(); break;
                    case ActView.OpportunityList: records = state.CurrentOpportunityList; fields = ActFramework.Opportunities.GetMutableEntityFieldDescriptors(); break;
                    default: records = state.CurrentContactList; fields = ActFramework.Contacts.GetContactFieldDescriptors(); break;
                }
                foreach (var field in fields) list.Columns.Add(field.DisplayName, 120);
                list.Columns.Add("ID", 260);
                foreach (var record in records ?? Enumerable.Empty<MutableEntity>())
                    list.Items.Add(new ListViewItem(fields.Select(f => Convert.ToString(f.GetValue(record))).Concat(new[] { record.ID.ToString() }).ToArray())
                    { Tag = record.ID, Selected = record == state.CurrentContactQuery });
            }
            list.EndUpdate();
            StatusBarTextCenter = Strings.GetString(CurrentView.ToString()) + ": " + list.Items.Count;
        }

        /// <summary>The main menu: one item for each control of the menu bar, with its sub-items.</summary>
        void BuildMenus()
        {
            menu.Items.Clear();
            menu.Items.AddRange(Explorer.CommandBarCollection[MenuBarName].ControlCollection.Select(MenuItem).ToArray());
        }

        static ToolStripMenuItem MenuItem(CommandBarControl control)
        {
            var item = new ToolStripMenuItem(control.Text, control.Icon?.ToBitmap()) { Name = control.URN, ToolTipText = control.ToolTip };
            if (control is CommandBarButton button) item.Click += (s, e) => button.PerformClick();
            foreach (var sub in control.SubItems)
            {
                if (sub.HasSeparator) item.DropDownItems.Add(new ToolStripSeparator());
                item.DropDownItems.Add(MenuItem(sub));
            }
            return item;
        }
    }

    public class Explorer
    {
        public CommandBarCollection CommandBarCollection { get; } = new CommandBarCollection();
    }

    /// <summary>What the window shows: the contact query (a ContactLookup, Group or Company) and the list of each view.</summary>
    public class ApplicationState
    {
        readonly ActApplication app;
        CompanyList companies; GroupList groups; OpportunityList opportunities;
        internal ApplicationState(ActApplication app) { this.app = app; }

        internal ContactList QueryResult;
        public object CurrentContactQuery { get; set; }
        public bool IsCurrentContactQueryAllContacts { get; set; }
        public ContactList CurrentContactList { get; set; }
        public bool IsCurrentContactListInSyncWithCurrentContactQuery() => CurrentContactList != null && CurrentContactList == QueryResult;
        public CompanyList CurrentCompanyList { get => companies; set { companies = value; app.RaiseCurrentCompanyListChanged(); } }
        public GroupList CurrentGroupList { get => groups; set { groups = value; app.RaiseCurrentGroupListChanged(); } }
        public OpportunityList CurrentOpportunityList { get => opportunities; set { opportunities = value; app.ShowList(); } }

        internal void Clear()
        {
            CurrentContactQuery = null; CurrentContactList = QueryResult = null;
            companies = null; groups = null; opportunities = null;
        }
    }

    public class UILookupManager
    {
        readonly ActApplication app;
        internal UILookupManager(ActApplication app) { this.app = app; }

        public void LookupAllContacts()
        {
            var lookup = app.ActFramework.Lookups.LookupContactsReplace(new Criteria[0], true, true);
            var state = app.ApplicationState;
            state.CurrentContactQuery = lookup;
            state.IsCurrentContactQueryAllContacts = true;
            state.CurrentContactList = state.QueryResult = lookup.GetContacts();
            app.RaiseCurrentContactListChanged();
        }

        /// <summary>Shows the contacts tagged in the list.</summary>
        public void LookupContactsSelected(SortCriteria[] sortCriteria, ContactList contacts)
        {
            var state = app.ApplicationState;
            state.CurrentContactList = app.ActFramework.Contacts.GetContactsByID(sortCriteria, contacts.TaggedItems.Where(k => contacts.Keys.Contains(k)).ToArray());
            state.IsCurrentContactQueryAllContacts = false;
            app.RaiseCurrentContactListChanged();
        }
    }

    public class UIGroupManager
    {
        readonly ActApplication app;
        internal UIGroupManager(ActApplication app) { this.app = app; }

        /// <summary>Shows the group list with the group selected, which raises CurrentGroupChanged.</summary>
        public void ShowGroup(Group group)
        {
            app.ApplicationState.CurrentContactQuery = group;
            app.ApplicationState.IsCurrentContactQueryAllContacts = false;
            app.ShowView(ActView.GroupList);
        }
    }
}
