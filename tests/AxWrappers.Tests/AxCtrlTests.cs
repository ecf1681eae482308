/*
 * Tests how AxCtrl passes table state, commands and events between its hosted table control and
 * the caller. CreateTable first creates the control through BeginInit and EndInit and then fills
 * it. RunCommand clicks a tool strip item by its name, so each test goes through the control's own
 * command path.
 */
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using AxAxTable;
using Xunit;

namespace AxWrappers.Tests
{
    public class AxCtrlTests
    {
        /// <summary>A wrapper whose control is created, with one attribute and three records.</summary>
        private static AxCtrl CreateTable()
        {
            var ax = new AxCtrl();
            ((ISupportInitialize)ax).BeginInit();
            ((ISupportInitialize)ax).EndInit();
            var name = ax.Table.Attributes.AddAttribute("Name", "");
            // Each AddNew record is filled through the attribute handle returned at the line
            // before. Meier appears twice, so the table has three records but two distinct names.
            foreach (var n in new[] { "Meier", "Schulz", "Meier" }) ax.Table.GetAllRecords().AddNew()[name] = n;
            return ax;
        }

        /// <summary>What a user does: runs a command from one of the table control's bars.</summary>
        private static void RunCommand(AxCtrl ax, string command) =>
            ax.Controls[0].Controls.OfType<FlowLayoutPanel>().SelectMany(p => p.Controls.OfType<ToolStrip>())
                .SelectMany(b => b.Items.OfType<ToolStripItem>()).First(i => i.Name == command).PerformClick();

        [Fact]
        public void ExecuteCommandHandsTheHandlersCancelBackToTheControl()
        {
            var ax = CreateTable();
            ax.Table.GetAttributeAtName("Name", 1).SelectValue("Schulz", true);
            ax.ExecuteCommand += (s, e) => e.pbCanceled = true;
            RunCommand(ax, "ZoomIn");
            // All three records are still qualified, so the canceled ZoomIn did not apply the
            // Schulz selection.
            Assert.Equal(3, ax.Table.GetQualifiedRecords().Count);
        }

        [Fact]
        public void TableUsedBeforeTheControlExistsThrows()
        {
            // This wrapper never went through BeginInit and EndInit, so it has no control yet.
            var ax = new AxCtrl();
            Assert.Throws<AxHosting.AxHost.InvalidActiveXStateException>(() => ax.Table);
        }

        [Fact]
        public void ControlEventReachesTheHandlerWithTheWrapperAsSender()
        {
            var ax = CreateTable();
            object sender = null;
            string command = null;
            ax.CommandExecuted += (s, e) => { sender = s; command = e.commandName; };
            // The handler runs only if the click is forwarded from the control to the wrapper's
            // CommandExecuted event.
            RunCommand(ax, "ShowAll");
            Assert.Same(ax, sender);
            Assert.Equal("ShowAll", command);
        }
    }
}
