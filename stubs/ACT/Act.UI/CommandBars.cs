// Stands in for the ACT! SDK (Act.Framework / Act.Shared / Act.UI): a plain stand-in with only the members the project calls.
// Act.UI.Core: the host's command bars (menus). Each control has a URN; the plug-in finds, adds and removes menu entries by it.
// The host's window shows the bars as its menus and builds them anew when they change.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Act.UI.Core
{
    public class CommandBarCollection : Collection<CommandBar>
    {
        /// <summary>A control was added to or removed from a bar.</summary>
        public event EventHandler Changed;

        protected override void InsertItem(int index, CommandBar item)
        {
            item.ControlCollection.Changed += () => Changed?.Invoke(this, EventArgs.Empty);
            base.InsertItem(index, item);
        }

        public CommandBar this[string name] => this.FirstOrDefault(b => b.Name == name);

        public CommandBarControl GetBarControl(string urn) => this.Select(b => b.ControlCollection[urn]).FirstOrDefault(c => c != null);

        public void Remove(CommandBarControl control) => control.Owner?.Remove(control);
    }

    public class CommandBar
    {
        public CommandBar(string name) { Name = name; }
        public string Name { get; }
        public CommandBarControlCollection ControlCollection { get; } = new CommandBarControlCollection();
    }

    public class CommandBarControlCollection : Collection<CommandBarControl>
    {
        /// <summary>The control with the URN, among these controls and all their sub-items.</summary>
        public CommandBarControl this[string urn] => All().FirstOrDefault(c => c.URN == urn);

        IEnumerable<CommandBarControl> All() => this.SelectMany(c => new[] { c }.Concat(c.SubItems.All()));

        internal event Action Changed;

        protected override void InsertItem(int index, CommandBarControl item)
        {
            item.Owner = this;
            item.SubItems.Changed += OnChanged;
            base.InsertItem(index, item);
            OnChanged();
        }

        protected override void RemoveItem(int index)
        {
            this[index].SubItems.Changed -= OnChanged;
            base.RemoveItem(index);
            OnChanged();
        }

        void OnChanged() => Changed?.Invoke();
    }

    public class CommandBarControl
    {
        public enum ItemDisplayStyle { Text }

        public CommandBarControl(string text, string toolTip, string urn) { Text = text; ToolTip = toolTip; URN = urn; }

        internal CommandBarControlCollection Owner;
        public string Text { get; }
        public string ToolTip { get; }
        public string URN { get; }
        public CommandBarControlCollection SubItems { get; } = new CommandBarControlCollection();
        public ItemDisplayStyle DisplayStyle { get; set; }
        public Icon Icon { get; set; }
        public bool HasSeparator { get; set; }
        public Keys[] ShortcutKeys { get; set; }

        public void AddSubItem(CommandBarControl item) => SubItems.Add(item);
        public void AddSubItem(CommandBarControl item, int position) => SubItems.Insert(Math.Min(position, SubItems.Count), item);
    }

    public class CommandBarButton : CommandBarControl
    {
        readonly EventHandler click;
        public CommandBarButton(string text, string toolTip, EventHandler click, string urn, string helpText) : base(text, toolTip, urn) { this.click = click; }
        public void PerformClick() => click?.Invoke(this, EventArgs.Empty);
    }
}
