// Stand-in for Outlook's New Contact and New Contact Group forms: a contact (names, e-mail, mobile number) or a group of contacts saved in Contacts.
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Outlook = Microsoft.Office.Interop.Outlook;

namespace OutlookHost
{
    /// <summary>
    /// Shows a modal form built by NewForm, whose OK and Cancel buttons also answer Enter and
    /// Escape. On OK, NewContact copies its four text boxes into a new contact item, and
    /// NewContactGroup adds a recipient to a new distribution list for each checked contact's first
    /// e-mail address; each then saves its item. Cancel returns before any item is created.
    /// </summary>
    internal static class ContactDialog
    {
        /// <summary>Asks for a contact's fields and saves it in the default Contacts folder (OK) or nothing (Cancel).</summary>
        internal static void NewContact(IWin32Window owner, Outlook.Application application)
        {
            string[] labels = { "First name", "Last name", "E-mail", "Mobile" };
            List<TextBox> boxes = new List<TextBox>();
            using (Form form = NewForm("Contact", 340, 170))
            {
                for (int i = 0; i < labels.Length; i++)
                {
                    form.Controls.Add(new Label { Text = labels[i], Location = new Point(10, 14 + i * 28), AutoSize = true });
                    TextBox box = new TextBox { Name = labels[i], Location = new Point(100, 10 + i * 28), Width = 228 };
                    form.Controls.Add(box);
                    boxes.Add(box);
                }
                if (form.ShowDialog(owner) != DialogResult.OK) return;
                Outlook.ContactItem contact = (Outlook.ContactItem)application.CreateItem(Outlook.OlItemType.olContactItem);
                contact.FirstName = boxes[0].Text;
                contact.LastName = boxes[1].Text;
                contact.Email1Address = boxes[2].Text;
                contact.MobileTelephoneNumber = boxes[3].Text;
                contact.Subject = contact.FullName;
                contact.Save();
            }
        }

        /// <summary>Asks for a group's name and its members (the contacts with an e-mail address) and saves it in Contacts.</summary>
        internal static void NewContactGroup(IWin32Window owner, Outlook.Application application)
        {
            using (Form form = NewForm("Contact Group", 340, 260))
            {
                form.Controls.Add(new Label { Text = "Name", Location = new Point(10, 14), AutoSize = true });
                TextBox name = new TextBox { Name = "Name", Location = new Point(100, 10), Width = 228 };
                CheckedListBox members = new CheckedListBox { Name = "Members", Location = new Point(10, 40), Size = new Size(318, 170), CheckOnClick = true };
                foreach (object item in application.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts).Items)
                {
                    Outlook.ContactItem contact = item as Outlook.ContactItem;
                    if (contact != null && !string.IsNullOrEmpty(contact.Email1Address)) members.Items.Add(new Member(contact));
                }
                form.Controls.Add(name);
                form.Controls.Add(members);
                if (form.ShowDialog(owner) != DialogResult.OK) return;
                Outlook.DistListItem group = (Outlook.DistListItem)application.CreateItem(Outlook.OlItemType.olDistributionListItem);
                group.DLName = name.Text;
                foreach (Member m in members.CheckedItems)
                    group.AddMember(application.Session.CreateRecipient(m.Contact.Email1Address));
                group.Save();
            }
        }

        private static Form NewForm(string title, int width, int height)
        {
            Form form = new Form { Text = title, ClientSize = new Size(width, height), StartPosition = FormStartPosition.CenterParent, MinimizeBox = false, MaximizeBox = false, ShowInTaskbar = false };
            Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK };
            Button cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel };
            FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
            buttons.Controls.Add(cancel);
            buttons.Controls.Add(ok);
            form.Controls.Add(buttons);
            form.AcceptButton = ok;
            form.CancelButton = cancel;
            return form;
        }

        private class Member
        {
            internal readonly Outlook.ContactItem Contact;

            internal Member(Outlook.ContactItem contact) { Contact = contact; }

            public override string ToString() { return Contact.FullName + " <" + Contact.Email1Address + ">"; }
        }
    }
}
