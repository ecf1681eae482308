// Stand-in for the OLE DB Data Link dialog (COM ProgId "DataLinks", MSDASC) and the ADO connection (ProgId
// "ADODB.Connection") as AltaLin's two DataLinkDialog classes call them late-bound: instead of the provider property
// pages, a plain dialog with a text box to type or edit the connection string (OK/Cancel).
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace ADODB
{
    [ComVisible(true), ProgId("ADODB.Connection")]
    public class Connection
    {
        public string ConnectionString { get; set; } = "";
    }
}

namespace MSDASC
{
    [ComVisible(true), ProgId("DataLinks")]
    public class DataLinks
    {
        /// <summary>The window that owns the dialog.</summary>
        public int hWnd { get; set; }

        /// <summary>A new connection with the string typed, or Nothing on Cancel.</summary>
        public object PromptNew()
        {
            string text = Prompt("");
            return text == null ? null : new ADODB.Connection { ConnectionString = text };
        }

        /// <summary>Edits the connection's string in place; True on OK.</summary>
        public bool PromptEdit(ref object ppADOConnection)
        {
            var connection = (ADODB.Connection)ppADOConnection;
            string text = Prompt(connection.ConnectionString);
            if (text == null) return false;
            connection.ConnectionString = text;
            return true;
        }

        private string Prompt(string text)
        {
            using (var form = new Form { Text = "Data Link Properties", ClientSize = new Size(520, 96), FormBorderStyle = FormBorderStyle.FixedDialog,
                                         MinimizeBox = false, MaximizeBox = false, ShowInTaskbar = false, StartPosition = FormStartPosition.CenterParent })
            {
                var label = new Label { Text = "Connection string:", Location = new Point(12, 12), AutoSize = true };
                var box = new TextBox { Text = text, Location = new Point(12, 32), Width = 496 };
                var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(352, 62) };
                var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(433, 62) };
                form.Controls.AddRange(new Control[] { label, box, ok, cancel });
                form.AcceptButton = ok;
                form.CancelButton = cancel;
                return form.ShowDialog(Control.FromHandle(new IntPtr(hWnd))) == DialogResult.OK ? box.Text : null;
            }
        }
    }
}
