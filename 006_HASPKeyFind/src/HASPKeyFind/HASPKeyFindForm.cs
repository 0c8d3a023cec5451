using Microsoft.VisualBasic;
using System;
using System.Windows.Forms;
using System.Xml;

namespace HASPKeyFind
{
    /// <summary>
    /// Main window: the key found with each product on it, its version and users, or the reason
    /// no key was found. The first tree row is the header that GridCheckBoxSelect skips.
    /// </summary>
    internal sealed class HASPKeyFindForm : Form
    {
        // Passed to Login; the key library checks it.
        private const string VendorCode = "<HASP_VENDOR_CODE>";

        internal readonly TreeView KeyTree = new TreeView { Dock = DockStyle.Fill, CheckBoxes = true };

        public HASPKeyFindForm()
        {
            Text = "HASP Key Find";
            Width = 480;
            FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, AutoSize = true };
            foreach (string option in new[] { "All", "None", "Invert" })
            {
                Button select = new Button { Text = option };
                select.Click += (sender, e) => HASPKeyFindMod.GridCheckBoxSelect(option, KeyTree, 0);
                buttons.Controls.Add(select);
            }
            Button admin = new Button { Text = "Key admin page", AutoSize = true };
            admin.Click += (sender, e) => HASPKeyFindMod.LaunchApp("");
            buttons.Controls.Add(admin);
            Controls.Add(KeyTree);
            Controls.Add(buttons);
            FindKeys();
        }

        internal void FindKeys()
        {
            KeyTree.Nodes.Clear();
            TreeNode header = KeyTree.Nodes.Add("Keys found");
            AKSHASP.HaspApplication haspApplication = new AKSHASP.HaspApplication();
            AKSHASP.Hasp key = haspApplication.Hasp(haspApplication.ProgNumDefaultFeature);
            long status = key.Login(VendorCode);
            HASPKeyFindMod.EnableTree(KeyTree, status == 0);
            if (status != 0)
            {
                header.Text = "No key was found: " + HASPKeyFindMod.StatusCode(status);
                return;
            }
            XmlDocument info = new XmlDocument();
            info.LoadXml(((AKSHASP.HaspData)key.GetSessionInfo(key.KeyInfo)).String);
            TreeNode keyNode = KeyTree.Nodes.Add("Key " + info.SelectSingleNode("hasp_info/keyspec/hasp/haspid")?.InnerText);
            AKSHASP.HaspFile file = (AKSHASP.HaspFile)key.GetFile();
            foreach (HASPKeyFindMod.aftHASPProdNumEnum product in Enum.GetValues(typeof(HASPKeyFindMod.aftHASPProdNumEnum)))
            {
                if (product == HASPKeyFindMod.aftHASPProdNumEnum.aftHASPProdNumA2P && !HASPKeyFindMod.ShowA2P)
                {
                    continue;
                }
                // A product block holds three version characters, two user digits, and at +10
                // the product's encrypted profile.
                long offset = HASPKeyFindMod.GetMemoryOffsetFromApp(product);
                string version = ReadText(file, offset, 3);
                string returnString = "", returnError = "";
                HASPKeyFindMod.DecryptUSBKeyMemory(offset + 10, HASPKeyFindMod.GetAppEncryptString(product, version), key, file, ref returnString, ref returnError);
                if (returnError.Length == 0)
                {
                    keyNode.Nodes.Add(HASPKeyFindMod.GetNameFromApp(product) + " " + (Conversion.Val(version) / 10).ToString("0.0")
                        + ", users: " + Conversion.Val(ReadText(file, offset + 3, 2)));
                }
            }
            keyNode.Expand();
            key.Logout();
        }

        private static string ReadText(AKSHASP.HaspFile file, long start, int count)
        {
            string text = "";
            for (int i = 0; i < count; i++)
            {
                file.FilePos = (int)((start + i) * file.TypeSize(17));
                text += Strings.Chr(((AKSHASP.HaspData)file.ReadByte()).Byte);
            }
            return text;
        }
    }
}
