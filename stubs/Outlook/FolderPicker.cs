// Stand-in for Outlook's "Select Folder" dialog (NameSpace.PickFolder): the stores' folder tree with OK and Cancel.
using System.Drawing;
using System.Windows.Forms;

namespace Microsoft.Office.Interop.Outlook
{
    internal static class FolderPicker
    {
        internal static MAPIFolder Pick(NameSpace session)
        {
            using (Form form = new Form())
            {
                form.Text = "Select Folder";
                form.ClientSize = new Size(320, 380);
                form.StartPosition = FormStartPosition.CenterScreen;
                form.MinimizeBox = false;
                form.MaximizeBox = false;
                form.ShowInTaskbar = false;

                TreeView tree = new TreeView { Dock = DockStyle.Fill, HideSelection = false };
                foreach (MAPIFolder store in session.Folders) tree.Nodes.Add(NodeOf(store));
                tree.ExpandAll();
                MAPIFolder picked = null;
                tree.AfterSelect += (s, e) => picked = (MAPIFolder)e.Node.Tag;
                tree.NodeMouseDoubleClick += (s, e) => form.DialogResult = DialogResult.OK;

                // Only OK and Cancel are offered; Outlook's Select Folder dialog also has a New
                // button for making a folder.
                Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK };
                Button cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel };
                FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
                buttons.Controls.Add(cancel);
                buttons.Controls.Add(ok);

                form.Controls.Add(tree);
                form.Controls.Add(buttons);
                form.AcceptButton = ok;
                form.CancelButton = cancel;

                return form.ShowDialog() == DialogResult.OK ? picked : null;
            }
        }

        private static TreeNode NodeOf(MAPIFolder folder)
        {
            TreeNode node = new TreeNode(folder.Name) { Tag = folder };
            foreach (MAPIFolder child in folder.Folders) node.Nodes.Add(NodeOf(child));
            return node;
        }
    }
}
