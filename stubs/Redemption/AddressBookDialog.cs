// Stand-in for Redemption's address-book dialog (RDOAddressBook.ShowAddressBook): the entries on the left, a button and a list per recipient list on the right.
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Redemption
{
    internal static class AddressBookDialog
    {
        /// <summary>The entries chosen (one, with oneAddress; else those put in the lists, in list order); Nothing on Cancel.</summary>
        internal static List<RDOAddressEntry> Show(List<RDOAddressEntry> entries, string title, bool oneAddress, List<string> labels)
        {
            using (Form form = new Form())
            {
                form.Text = title;
                form.ClientSize = new Size(oneAddress ? 320 : 600, 380);
                form.StartPosition = FormStartPosition.CenterScreen;
                form.MinimizeBox = false;
                form.MaximizeBox = false;
                form.ShowInTaskbar = false;

                ListBox all = new ListBox { Dock = oneAddress ? DockStyle.Fill : DockStyle.Left, Width = 300, IntegralHeight = false };
                all.SelectionMode = oneAddress ? SelectionMode.One : SelectionMode.MultiExtended;
                all.Items.AddRange(entries.ToArray());
                RDOAddressEntry one = null;
                all.SelectedIndexChanged += (s, e) => one = (RDOAddressEntry)all.SelectedItem;

                List<ListBox> picked = new List<ListBox>();
                if (!oneAddress)
                {
                    TableLayoutPanel right = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 2, RowCount = labels.Count };
                    foreach (string label in labels)
                    {
                        Button add = new Button { Text = label, AutoSize = true };
                        ListBox list = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };
                        add.Click += (s, e) =>
                        {
                            foreach (object o in all.SelectedItems)
                                if (!list.Items.Contains(o)) list.Items.Add(o);
                        };
                        list.DoubleClick += (s, e) => { if (list.SelectedItem != null) list.Items.Remove(list.SelectedItem); };
                        right.RowStyles.Add(new RowStyle(SizeType.Percent, 100f / labels.Count));
                        right.Controls.Add(add);
                        right.Controls.Add(list);
                        picked.Add(list);
                    }
                    form.Controls.Add(right);
                }
                all.DoubleClick += (s, e) =>
                {
                    if (oneAddress) form.DialogResult = DialogResult.OK;
                    else foreach (object o in all.SelectedItems) if (!picked[0].Items.Contains(o)) picked[0].Items.Add(o);
                };

                Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK };
                Button cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel };
                FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
                buttons.Controls.Add(cancel);
                buttons.Controls.Add(ok);
                form.Controls.Add(all);
                form.Controls.Add(buttons);
                form.AcceptButton = ok;
                form.CancelButton = cancel;

                if (form.ShowDialog() != DialogResult.OK) return null;
                List<RDOAddressEntry> chosen = new List<RDOAddressEntry>();
                if (oneAddress && one != null) chosen.Add(one);
                // The entries of all lists are joined into one flat list, so the list an entry was
                // put in is lost; Redemption's recipients from its dialog keep their type (To, Cc
                // or Bcc).
                foreach (ListBox list in picked)
                    foreach (object o in list.Items) chosen.Add((RDOAddressEntry)o);
                return chosen;
            }
        }
    }
}
