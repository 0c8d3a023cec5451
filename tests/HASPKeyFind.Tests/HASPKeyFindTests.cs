using System;
using System.Linq;
using System.Windows.Forms;
using Xunit;
using static HASPKeyFind.HASPKeyFindMod;

namespace HASPKeyFind.Tests
{
    // One class: the stand-in device's key is shared, so these tests do not run side by side.
    public class HASPKeyFindTests : IDisposable
    {
        public void Dispose() => AKSHASP.HaspApplication.AttachKey(0, null);

        // Plugs a key into the stand-in holding Fathom version "020" for 5 users at its block (16):
        // the profile at +10 is "Fth020" encrypted by that key.
        private static byte[] PlugInKeyWithFathom()
        {
            byte[] memory = new byte[1300];
            AKSHASP.HaspApplication.AttachKey(4711, new System.Collections.Generic.Dictionary<int, byte[]> { [65520] = memory });
            "02005".Select(c => (byte)c).ToArray().CopyTo(memory, 16);
            AKSHASP.HaspApplication application = new AKSHASP.HaspApplication();
            AKSHASP.Hasp key = application.Hasp(application.ProgNumDefaultFeature);
            key.Login("");
            AKSHASP.HaspCollection profile = application.Collection;
            foreach (char c in "Fth020".PadRight(16)) profile.Add((byte)c);
            key.Encrypt(profile);
            for (int i = 0; i < 6; i++) memory[26 + i] = profile.Item(i);
            key.Logout();
            return memory;
        }

        [Fact]
        public void WindowSaysThatNoKeyWasFound()
        {
            TreeView tree = new HASPKeyFindForm().KeyTree;
            Assert.Equal(new[] { "No key was found: Container not found (haspStatusContainerNotFound)." },
                tree.Nodes.Cast<TreeNode>().Select(n => n.Text));
        }

        [Fact]
        public void WindowListsTheProductOnTheKey()
        {
            PlugInKeyWithFathom();
            TreeNode key = new HASPKeyFindForm().KeyTree.Nodes[1];
            Assert.Equal("Key 4711", key.Text);
            Assert.Equal(new[] { "Fathom 2.0, users: 5" }, key.Nodes.Cast<TreeNode>().Select(n => n.Text));
        }

        [Fact]
        public void DecryptsTheProductCodeAndRejectsAChangedByte()
        {
            byte[] memory = PlugInKeyWithFathom();
            AKSHASP.HaspApplication application = new AKSHASP.HaspApplication();
            AKSHASP.Hasp key = application.Hasp(application.ProgNumDefaultFeature);
            key.Login("");
            AKSHASP.HaspFile file = (AKSHASP.HaspFile)key.GetFile();
            string returnString = "", returnError = "";
            DecryptUSBKeyMemory(26, GetAppEncryptString(aftHASPProdNumEnum.aftHASPProdNumFathom, "020"), key, file, ref returnString, ref returnError);
            Assert.Equal(("Fth020          ", ""), (returnString, returnError));
            memory[28] ^= 1;
            DecryptUSBKeyMemory(26, "Fth020", key, file, ref returnString, ref returnError);
            Assert.Equal("Key string fails to match @ pos 2", returnError);
        }

        [Theory]
        [InlineData(0, "Success (haspStatusOk).")]
        [InlineData(699, "Internal API error (haspStatusInternalError).")]
        [InlineData(42, "Unknown Status ( 42).")]
        public void StatusCodeTexts(long status, string text) => Assert.Equal(text, StatusCode(status));

        [Fact]
        public void IntegerReaderWalksTheFieldsAndFlagsErrors()
        {
            int pos = 0, value = 0, err = 0;
            GetIntegerData("12,,x,7", ref pos, sepTypeEnum.SepTypeComma, ref value, ref err);
            Assert.Equal((12, 4, 0), (value, pos, err));
            GetIntegerData("12,,x,7", ref pos, sepTypeEnum.SepTypeComma, ref value, ref err);
            Assert.Equal((5, -1), (pos, err));
            GetIntegerData("12,,x,7", ref pos, sepTypeEnum.SepTypeComma, ref value, ref err);
            Assert.Equal(2, err);
            pos = 7;
            GetIntegerData("12,,x,7", ref pos, sepTypeEnum.SepTypeComma, ref value, ref err);
            Assert.Equal((7, 8, 0), (value, pos, err));
            GetIntegerData("12,,x,7", ref pos, sepTypeEnum.SepTypeComma, ref value, ref err);
            Assert.Equal(1, err);
        }

        [Fact]
        public void SingleReaderKeepsTheDecimalsAndUsesTheSeparator()
        {
            int pos = 0, err = 0;
            float value = 0;
            GetSingleData("1.5  2.25", ref pos, sepTypeEnum.septypeDoubleSpace, ref value, ref err);
            Assert.Equal((1.5f, 0), (value, err));
            GetSingleData("1.5  2.25", ref pos, sepTypeEnum.septypeDoubleSpace, ref value, ref err);
            Assert.Equal((2.25f, 10, 0), (value, pos, err));
        }

        [Fact]
        public void StringReaderTrimsTheCommaFieldAndFlagsErrors()
        {
            string value = "", untrimmed = "";
            int err = 0;
            GetStringData(" a b ,c", 1, ref value, ref err);
            GetStringData(" a b ,c", 1, ref untrimmed, ref err, false);
            Assert.Equal(("a b", " a b ", 0), (value, untrimmed, err));
            GetStringData(",c", 1, ref value, ref err);
            Assert.Equal(("", -1), (value, err));
            GetStringData("ab", 3, ref value, ref err);
            Assert.Equal(1, err);
        }
    }
}
