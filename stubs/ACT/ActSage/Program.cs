// Stands in for the ACT! program (ActSage.exe, German edition) of an install folder: it shows the window of Act.UI,
// loads the plug-ins of <folder>\Plugins, logs on to the database of a .pad file (argument; default <folder>\ACTDemo.pad)
// and keeps the navigation bar of the user in his Preferences folder. Its German texts come from <folder>\de-DE.
// Start: ActSage.exe [PadFile]
using System;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using System.Xml.Linq;
using Act.UI;

static class Program
{
    [STAThread]
    static void Main(string[] args)
    {
        Thread.CurrentThread.CurrentUICulture = new CultureInfo("de-DE");
        Trace.Listeners.Add(new ConsoleTraceListener(true));
        string folder = AppDomain.CurrentDomain.BaseDirectory;
        using (var app = new ActApplication())
        {
            ShowNavigationBar(app);
            app.LoadPlugins(Path.Combine(folder, "Plugins"));
            try { app.LogOn(args.Length > 0 ? args[0] : Path.Combine(folder, "ACTDemo.pad"), "Demo", "demo"); } // the demo database's login
            catch (Exception ex) { app.StatusBarTextCenter = ex.Message; }
            Application.Run(app);
        }
    }

    /// <summary>
    /// The bar on the left with a button for each view. Its texts are kept in the user's Preferences folder and
    /// written from the View menu when the file is missing, so they stay in the language ACT! had then.
    /// </summary>
    static void ShowNavigationBar(ActApplication app)
    {
        string preferences = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ACT", "Preferences");
        string file = Path.Combine(preferences, "Preferences_EXPLORER_NAVBAR_" + Environment.UserName + ".xml");
        if (!File.Exists(file))
        {
            Directory.CreateDirectory(preferences);
            new XElement("NavBar", app.Explorer.CommandBarCollection.GetBarControl(ActApplication.URNViewMenu).SubItems
                .Select(c => new XElement("Item", new XAttribute("view", c.URN.Split('/').Last()), c.Text))).Save(file);
        }
        var bar = new ToolStrip { Dock = DockStyle.Left, GripStyle = ToolStripGripStyle.Hidden };
        foreach (var item in XElement.Load(file).Elements("Item"))
        {
            var view = (ActView)Enum.Parse(typeof(ActView), (string)item.Attribute("view"));
            bar.Items.Add(item.Value, null, (s, e) => app.ShowView(view));
        }
        app.Controls.Add(bar);
        app.Controls.SetChildIndex(bar, 1);
    }
}
