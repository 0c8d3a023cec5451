using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;

namespace HASPKeyFind
{

    [StandardModule]
    internal sealed class HASPKeyFindMod
    {
        public static int DebugFlag;

        public static int DebugFileNum;

        public static bool ShowA2P;
        public enum actionEnum
        {
            actionSet = 0,
            actionAdd = 1,
            actionRemove = 2,
            actionUpgrade = 3,
            actionIncUser = 4,
            actionDecUser = 5,
            actionAppFeatureAdd = 6,
            actionAppFeatureRemove = 7,
            actionWipe = 8,
            actionActivate = 9,
            actionDeactivate = 10,
            actionInvalidate = 11,
            actionAutoUpdate = 12,
            actionReturnKey = 13,
            actionBlankKey = 14,
            actionBlankInactiveKey = 15,
            actionReValidate = 16,
            actionInitializeKey = 17
        }

        public enum aftHASPKeyType
        {
            aftHASPKeyTypeMax = 0,
            aftHASPKeyTypeNet10 = 1,
            aftHASPKeyTypeNet50 = 2,
            aftHASPKeyTypeNet250 = 3,
            aftHASPKeyTypeTime = 4
        }

        public enum sepTypeEnum
        {
            SepTypeComma = 0,
            septypeBlank = 1,
            sepTypeTab = 2,
            septypeBackSlash = 3,
            septypeDoubleSpace = 4,
            septypeForwardSlash = 5,
            septypeColon = 6,
            septypeNone = 7,
            septypeCRLF = 8
        }

        public enum ListSelectEnum
        {
            ListSelectAll = -1,
            ListSelectNone = 0,
            ListSelectInvert = 1,
        }

        // Products that can be stored on a A-F key.
        public enum aftHASPProdNumEnum
        {
            aftHASPProdNumFathom = 1, // at 16
            aftHASPProdNumArrow = 6, // at 96
            aftHASPProdNumImpulse = 9,
            aftHASPProdNumMercury = 11,
            aftHASPProdNumTitan = 16,
            aftHASPProdNumXStream = 20,

            aftHASPProdNumFthCST = 50,
            aftHASPProdNumFthGSC = 51,
            aftHASPProdNumFthXTS = 52,
            aftHASPProdNumFthSSL = 53,
            aftHASPProdNumFthNSL = 54,
            aftHASPProdNumFthAPS = 55,
            aftHASPProdNumFthANS = 56,

            aftHASPProdNumAroCST = 60,
            aftHASPProdNumAroGSC = 61,
            aftHASPProdNumAroXTS = 62,
            aftHASPProdNumAroAPS = 65,
            aftHASPProdNumAroANS = 66,

            aftHASPProdNumImpSSL = 73,
            aftHASPProdNumImpPFA = 74,

            aftHASPProdNumTorneviaData = 10,
            aftHASPProdNumCPViewer = 12, // at 192
            aftHASPProdNumCPAddin = 13, // at 208

            aftHASPProdNumSteamCalc = 8,
            aftHASPProdNumEUS = 7,

            aftHASPProdNumA2P = 19, // at 304
        }

        public enum userchangeEnum
        {
            userchangeNone = 0,
            userchangeNoUsersLeft = 1,
            userchangeAddFirstUser = 2
        }

        private static string DecimalSymbol = Strings.Mid(Strings.Format(1, "0.0"), 2, 1);
        private const string Comma = ",";

        private static AKSHASP.HaspApplication haspApp;

        [DllImport("user32", CharSet = CharSet.Ansi, ExactSpelling = true, EntryPoint = "GetClassNameA", SetLastError = true)]
        public static extern long GetClassName(long hWnd, [MarshalAs(UnmanagedType.VBByRefStr)]ref string lpClassName, long nMaxCount);

        [DllImport("user32", CharSet = CharSet.Ansi, ExactSpelling = true, EntryPoint = "GetWindowLongA", SetLastError = true)]
        public static extern long GetWindowLong(long hWnd, long nIndex);

        [DllImport("Shell32.DLL", CharSet = CharSet.Ansi, ExactSpelling = true, EntryPoint = "ShellExecuteA", SetLastError = true)]
        public static extern long ShellExecute(long hWnd, [MarshalAs(UnmanagedType.VBByRefStr)]ref string lpOperation, [MarshalAs(UnmanagedType.VBByRefStr)]ref string lpFile, [MarshalAs(UnmanagedType.VBByRefStr)]ref string lpParameters, [MarshalAs(UnmanagedType.VBByRefStr)]ref string lpDirectory, long nShowCmd);

        public static bool LaunchApp(string FullPathName, int AppType = 0, bool ShowWarnings = true, string CmdParams = null)
        {
            // Sentinel Admin service "Launch software"
            Process.Start("http://localhost:1947/_int_/devices.html");
            double d = default(double);
            if (d > 32.0)
            {
                return true;
            }
            return false;
        }

        public static void GridCheckBoxSelect(string SelectOption, TreeView Tree, long Column, bool HeaderRow = true)
        {
            checked
            {
                int HeaderIncrement = HeaderRow ? 1 : 0;
                TreeView gLocalTree = Tree;
                gLocalTree.Visible = false;
                int i;
                int j;
                int lastNode;
                int lastChild;
                TreeNode node;
                switch (SelectOption)
                {
                    case "All":
                        lastNode = gLocalTree.Nodes.Count - 1;
                        for (i = HeaderIncrement; i <= lastNode; i++)
                        {
                            node = gLocalTree.Nodes[i];
                            node.Checked = true;
                            lastChild = node.Nodes.Count - 1;
                            for (j = 0; j <= lastChild; j++)
                            {
                                node.Nodes[j].Checked = true;
                            }
                            node = null;
                        }
                        break;
                    case "None":
                        lastNode = gLocalTree.Nodes.Count - 1;
                        for (i = HeaderIncrement; i <= lastNode; i++)
                        {
                            node = gLocalTree.Nodes[i];
                            node.Checked = false;
                            lastChild = node.Nodes.Count - 1;
                            for (j = 0; j <= lastChild; j++)
                            {
                                node.Nodes[j].Checked = false;
                            }
                            node = null;
                        }
                        break;
                    case "Invert":
                        lastNode = gLocalTree.Nodes.Count - 1;
                        for (i = HeaderIncrement; i <= lastNode; i++)
                        {
                            node = gLocalTree.Nodes[i];
                            node.Checked = !node.Checked;
                            lastChild = node.Nodes.Count - 1;
                            for (j = 0; j <= lastChild; j++)
                            {
                                node.Nodes[j].Checked = !node.Nodes[j].Checked;
                            }
                            node = null;
                        }
                        break;
                }
                gLocalTree.Visible = true;
                gLocalTree = null;
            }
        }

        public static string CDecimalRead(string MyData)
        {
            return Replace(MyData, ".", HASPKeyFindMod.DecimalSymbol, true);
        }

        public static string Replace(string OrigString, string RemoveChar, string ReplaceWithChar = "", bool TrimString = true)
        {
            checked
            {
                if (Operators.CompareString(RemoveChar, ReplaceWithChar, false) == 0)
                {
                    return OrigString;
                }
                string MyData;
                if (TrimString)
                {
                    MyData = Strings.Trim(OrigString);
                }
                else
                {
                    MyData = OrigString;
                }
                if (Strings.Len(MyData) == 0)
                {
                    return "";
                }
                string ReplaceChar;
                if (Strings.Len(ReplaceWithChar) == 0)
                {
                    ReplaceChar = "\u0015";
                }
                else
                {
                    ReplaceChar = ReplaceWithChar;
                }
                long SourcePos = 1L;
                long DestinationPos;
                do
                {
                    DestinationPos = Strings.InStr(unchecked((int)SourcePos), MyData, RemoveChar, Microsoft.VisualBasic.CompareMethod.Binary);
                    if (DestinationPos > 1L)
                    {
                        MyData = unchecked(Strings.Left(MyData, (int)(DestinationPos - 1L)) + ReplaceChar + HASPKeyFindMod.RightX(MyData, DestinationPos + (long)Strings.Len(RemoveChar) - 1L));
                    }
                    else
                    {
                        if (DestinationPos == 1L)
                        {
                            MyData = ReplaceChar + HASPKeyFindMod.RightX(MyData, DestinationPos + (long)Strings.Len(RemoveChar) - 1L);
                        }
                    }
                }
                while (DestinationPos != 0L);
                return MyData;
            }
        }

        public static string RightX(string InString, long Cutoff)
        {
            if (unchecked((long)Strings.Len(InString) - Cutoff) > 0L)
            {
                return Strings.Right(InString, checked((int)(unchecked((long)Strings.Len(InString) - Cutoff))));
            }
            return "";
        }

        public static void GetIntegerData(string WholeLine, ref int IPos, HASPKeyFindMod.sepTypeEnum SeparatorType, ref int ReturnInt, ref int ErrFlag)
        {
            ProjectData.ClearProjectError();
            checked
            {
                try
                {
                    ErrFlag = 0;
                    string Sep = GetSepTypeCharacter(SeparatorType);
                    int Length = Strings.Len(WholeLine);
                    if (IPos == 0)
                    {
                        IPos = 1;
                    }
                    else
                    {
                        if (IPos < 0 | IPos > Length)
                        {
                            ErrFlag = 1;
                            return;
                        }
                    }
                    int FirstSep = Strings.InStr(IPos, WholeLine, Sep, Microsoft.VisualBasic.CompareMethod.Binary);
                    if (FirstSep == 0)
                    {
                        string RightString = Strings.Right(WholeLine, Length - IPos + 1);
                        ReturnInt = Conversions.ToInteger(RightString);
                        IPos = Length + 1;
                    }
                    else
                    {
                        if (FirstSep > IPos)
                        {
                            string ReturnString = Strings.Mid(WholeLine, IPos, FirstSep - IPos);
                            ReturnInt = Conversions.ToInteger(ReturnString);
                            IPos = FirstSep + 1;
                        }
                        else
                        {
                            IPos = FirstSep + 1;
                            ErrFlag = -1;
                        }
                    }
                }
                catch (Exception exception) when ((exception is InvalidCastException | exception is OverflowException | exception is ArgumentException))
                {
                    ProjectData.SetProjectError(exception);
                    ErrFlag = 2;
                    ProjectData.ClearProjectError();
                }
            }
        }

        public static void GetLongData(string WholeLine, ref int IPos, HASPKeyFindMod.sepTypeEnum SeparatorType, ref long ReturnLong, ref int ErrFlag)
        {
            ProjectData.ClearProjectError();
            checked
            {
                try
                {
                    ErrFlag = 0;
                    string Sep = GetSepTypeCharacter(SeparatorType);
                    int Length = Strings.Len(WholeLine);
                    if (IPos == 0)
                    {
                        IPos = 1;
                    }
                    else
                    {
                        if (IPos < 0 | IPos > Length)
                        {
                            ErrFlag = 1;
                            return;
                        }
                    }
                    int FirstSep = Strings.InStr(IPos, WholeLine, Sep, Microsoft.VisualBasic.CompareMethod.Binary);
                    if (FirstSep == 0)
                    {
                        string RightString = Strings.Right(WholeLine, Length - IPos + 1);
                        ReturnLong = Conversions.ToLong(RightString);
                        IPos = Length + 1;
                    }
                    else
                    {
                        if (FirstSep > IPos)
                        {
                            string ReturnString = Strings.Mid(WholeLine, IPos, FirstSep - IPos);
                            ReturnLong = Conversions.ToLong(ReturnString);
                            IPos = FirstSep + 1;
                        }
                        else
                        {
                            IPos = FirstSep + 1;
                            ErrFlag = -1;
                        }
                    }
                }
                catch (Exception exception) when ((exception is InvalidCastException | exception is OverflowException | exception is ArgumentException))
                {
                    ProjectData.SetProjectError(exception);
                    ErrFlag = 2;
                    ProjectData.ClearProjectError();
                }
            }
        }

        public static string GetSepTypeCharacter(HASPKeyFindMod.sepTypeEnum SepType)
        {
            switch (SepType)
            {
                case sepTypeEnum.SepTypeComma:
                    return ",";
                case sepTypeEnum.septypeBlank:
                    return " ";
                case sepTypeEnum.sepTypeTab:
                    return "\t";
                case sepTypeEnum.septypeBackSlash:
                    return "\\";
                case sepTypeEnum.septypeDoubleSpace:
                    return "  ";
                case sepTypeEnum.septypeForwardSlash:
                    return "/";
                case sepTypeEnum.septypeColon:
                    return ":";
                default:
                    return ",";
            }
        }

        public static void GetSingleData(string WholeLine, ref int IPos, HASPKeyFindMod.sepTypeEnum SeparatorType, ref float ReturnSingle, ref int ErrFlag)
        {
            ProjectData.ClearProjectError();
            checked
            {
                try
                {
                    ErrFlag = 0;
                    string Sep = GetSepTypeCharacter(SeparatorType);
                    int Length = Strings.Len(WholeLine);
                    if (IPos == 0)
                    {
                        IPos = 1;
                    }
                    else
                    {
                        if (IPos < 0 | IPos > Length)
                        {
                            ErrFlag = 1;
                            return;
                        }
                    }
                    int FirstSep = Strings.InStr(IPos, WholeLine, Sep, Microsoft.VisualBasic.CompareMethod.Binary);
                    if (FirstSep == 0)
                    {
                        string RightString = Strings.Right(WholeLine, Length - IPos + 1);
                        ReturnSingle = CSingle(RightString, true, false);
                        IPos = Length + 1;
                    }
                    else
                    {
                        if (FirstSep > IPos)
                        {
                            string ReturnString = Strings.Mid(WholeLine, IPos, FirstSep - IPos);
                            ReturnSingle = CSingle(ReturnString, true, false);
                            IPos = FirstSep + 1;
                        }
                        else
                        {
                            IPos = FirstSep + 1;
                            ErrFlag = -1;
                        }
                    }
                }
                catch (Exception exception) when ((exception is InvalidCastException | exception is OverflowException | exception is ArgumentException))
                {
                    ProjectData.SetProjectError(exception);
                    ErrFlag = 2;
                    ProjectData.ClearProjectError();
                }
            }
        }

        public static float CSingle(string InString, bool SwitchDecimal = false, bool IgnoreStringAfterComma = false)
        {
            Information.Err().Number = 0;
            checked
            {
                InString = Strings.Trim(InString);
                float CSingle;
                if (SwitchDecimal)
                {
                    InString = CDecimalRead(InString);
                }
                if (Strings.Len(InString) > 0)
                {
                    if (Versioned.IsNumeric(RuntimeHelpers.GetObjectValue(InString)))
                    {
                        CSingle = Conversions.ToSingle(InString);
                    }
                    else
                    {
                        CSingle = Conversions.ToSingle(Conversion.Val(InString));
                    }
                }
                else
                {
                    CSingle = 0f;
                }
                if (Information.Err().Number > 0)
                {
                    CSingle = 0f;
                }
                return CSingle;
            }
        }

        public static string Crypt(ref string Action, ref string Key, ref string Src)
        {
            string Dest = default(string);
            int Offset = default(int);
            checked
            {
                int KeyLen = Strings.Len(Key);
                int SrcPos;
                int i;
                int j;
                int k;
                int l;
                int srcAsc;
                if (Operators.CompareString(Action, "E", false) == 0)
                {
                    VBMath.Randomize();
                    i = (int)Math.Round(unchecked((double)(float)((double)(VBMath.Rnd() * 10000f % 255f) + 1.0)));
                    Dest = Conversion.Hex(i);
                    if (Strings.Len(Dest) == 1)
                    {
                        Dest = "0" + Dest;
                    }
                    SrcPos = 1;
                    k = Strings.Len(Src);
                    for (j = SrcPos; j <= k; j++)
                    {
                        srcAsc = (Strings.Asc(Strings.Mid(Src, j, 1)) + i) % 255;
                        if (Offset < KeyLen)
                        {
                            Offset++;
                        }
                        else
                        {
                            Offset = 1;
                        }
                        srcAsc ^= Strings.Asc(Strings.Mid(Key, Offset, 1));
                        Dest += string.Format(Conversion.Hex(srcAsc), "@@").PadLeft(2);
                        i = srcAsc;
                    }
                }
                else
                {
                    if (Operators.CompareString(Action, "D", false) == 0)
                    {
                        i = (int)Math.Round(Conversion.Val("&H" + Strings.Left(Src, 2)));
                        l = Strings.Len(Src);
                        int resPos;
                        for (j = 3; j <= l; j += 2)
                        {
                            srcAsc = (int)Math.Round(Conversion.Val("&H" + Strings.Trim(Strings.Mid(Src, j, 2))));
                            if (Offset < KeyLen)
                            {
                                Offset++;
                            }
                            else
                            {
                                Offset = 1;
                            }
                            resPos = (srcAsc ^ Strings.Asc(Strings.Mid(Key, Offset, 1)));
                            if (resPos <= i)
                            {
                                resPos = 255 + resPos - i;
                            }
                            else
                            {
                                resPos -= i;
                            }
                            Dest += Conversions.ToString(Strings.Chr(resPos));
                            i = srcAsc;
                        }
                    }
                }
                return Dest;
            }
        }

        public static string GetKey(int KeyCode)
        {
            string Key = default(string);
            switch (KeyCode)
            {
                case 1:
                    Key = "PLACEHOLDER_KEY_1";
                    break;
                case 2:
                    Key = "PLACEHOLDER_KEY_2";
                    break;
            }
            return Strings.Trim(Key);
        }

        public static void GetStringData(string WholeLine, int IPos, ref string ReturnString, ref int ErrFlag, bool TrimString = true)
        {
            ProjectData.ClearProjectError();
            checked
            {
                try
                {
                    ErrFlag = 0;
                    string Sep = ",";
                    int Length = Strings.Len(WholeLine);
                    if (IPos == 0)
                    {
                        IPos = 1;
                    }
                    else
                    {
                        if (IPos < 0 | IPos > Length)
                        {
                            ErrFlag = 1;
                            return;
                        }
                    }
                    int FirstSep = Strings.InStr(IPos, WholeLine, Sep, Microsoft.VisualBasic.CompareMethod.Binary);
                    if (FirstSep == 0)
                    {
                        ReturnString = Strings.Right(WholeLine, Length - IPos + 1);
                        IPos = Length + 1;
                    }
                    else
                    {
                        if (FirstSep > IPos)
                        {
                            ReturnString = Strings.Mid(WholeLine, IPos, FirstSep - IPos);
                            IPos = FirstSep + 1;
                        }
                        else
                        {
                            IPos = FirstSep + 1;
                            ReturnString = "";
                            ErrFlag = -1;
                        }
                    }
                    if (TrimString)
                    {
                        ReturnString = Strings.Trim(ReturnString);
                    }
                }
                catch (Exception exception) when ((exception is InvalidCastException | exception is OverflowException | exception is ArgumentException))
                {
                    ProjectData.SetProjectError(exception);
                    ErrFlag = 2;
                    ProjectData.ClearProjectError();
                }
            }
        }

        public static int InIDE(long inhwnd)
        {
            long ClassNameLength = default(long);
            string ClassName;
            checked
            {
                ClassName = Strings.Space(32);
                ClassName = Strings.Left(ClassName, (int)ClassNameLength);
                if (Strings.InStr(ClassName, "RT", Microsoft.VisualBasic.CompareMethod.Binary) != 0)
                {
                    return 0;
                }
                return -1;
            }
        }

        public static void EnableGrid(DataGridView LocalGrid, bool State)
        {
            DataGridView gLocalGrid = LocalGrid;
            gLocalGrid.BackColor = State ? Color.Gray : Color.Gainsboro;
            gLocalGrid.Enabled = State;
            gLocalGrid = null;
        }

        public static void EnableTree(TreeView LocalTree, bool State)
        {
            TreeView gLocalTree = LocalTree;
            gLocalTree.BackColor = State ? Color.White : Color.WhiteSmoke;
            gLocalTree.Enabled = State;
            gLocalTree = null;
        }

        public static void dbgDumpCollection(AKSHASP.HaspCollection collection)
        {
            Debug.Print("-------------------");
            IEnumerator enumerator = null;
            try
            {
                enumerator = collection.GetEnumerator();
                object item;
                while (enumerator.MoveNext())
                {
                    item = RuntimeHelpers.GetObjectValue(enumerator.Current);
                    Debug.Print(Conversions.ToString(Strings.Chr(Conversions.ToInteger(item))) + " --> " + Conversions.ToString(item) + ", " + Conversion.Hex(RuntimeHelpers.GetObjectValue(item)));
                }
            }
            finally
            {
                if (enumerator is IDisposable)
                {
                    (enumerator as IDisposable).Dispose();
                }
            }
            Debug.Print("-------------------");
        }

        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        public static void DecryptUSBKeyMemory(long StartLoc, string EncryptString, AKSHASP.Hasp key, AKSHASP.HaspFile file, ref string ReturnString, ref string ReturnError)
        {
            object ByteObject;
            checked
            {
                ReturnError = "";
                ReturnString = "";
                long Length = Strings.Len(EncryptString);
                AKSHASP.HaspApplication haspApplication = new AKSHASP.HaspApplication();
                AKSHASP.HaspCollection collection = (AKSHASP.HaspCollection)haspApplication.Collection;
                if (null == collection)
                {
                    ReturnError = "Failed to get HaspCollection object";
                    return;
                }

                AKSHASP.HaspCollection collectionLocal = collection;
                collectionLocal.Clear();
                long StartPos = 1L;
                long StopPos = Length;
                long i;
                for (i = StartPos; i <= StopPos; i++)
                {
                    collectionLocal.Add(Encoding.ASCII.GetBytes(Strings.Mid(EncryptString, (int)i, 1))[0]);
                }
                collectionLocal = null;
                if (collection.Count < 16)
                {
                    i = checked(collection.Count + 1);
                    int StopPos2 = 16;
                    while (i <= StopPos2)
                    {
                        collection.Add(Encoding.ASCII.GetBytes(" ")[0]);
                        i++;
                    }
                }
                long status = key.Encrypt(collection);
                if (status != 0L)
                {
                    ReturnError = "Error encrypting key information: " + HASPKeyFindMod.StatusCode(status);
                }
                else
                {
                    StopPos = Length - 1L;
                    for (i = 0L; i <= StopPos; i++)
                    {
                        file.FilePos = (int)(checked((StartLoc + i) * file.TypeSize(17)));
                        // ======== Debugging ========
                        if (HASPKeyFindMod.DebugFlag == 1)
                        {
                            FileSystem.Print(HASPKeyFindMod.DebugFileNum, new object[]
                                {
                                    "  Encrypt pos = " + Conversions.ToString(file.FilePos) + ", " + Conversions.ToString(i)
                                });
                        }
                        // ===========================
                        AKSHASP.HaspData haspData = (AKSHASP.HaspData)file.ReadByte();
                        if (0 != haspData.Status)
                        {
                            ReturnError = "Error getting byte #" + Conversions.ToString(i);
                            // ======== Debugging ========
                            if ( HASPKeyFindMod.DebugFlag == 1)
                            {
                                FileSystem.Print( HASPKeyFindMod.DebugFileNum, new object[]
                                    {
                                        "  Error getting byte #" + Conversions.ToString(i)
                                    });
                            }
                            // ===========================
                            return;
                        }
                        // ======== Debugging ========
                        if ( HASPKeyFindMod.DebugFlag == 1)
                        {
                            FileSystem.Print(HASPKeyFindMod.DebugFileNum, new object[]
                                {
                                    "  Result = " + Conversions.ToString(haspData.Byte) + ", " + collection.Item((int)i)
                                });
                        }
                        // ===========================
                        ByteObject = NewLateBinding.LateIndexGet(collection.Items, new object[]
                            {
                                i
                            }, null);
                        if (Operators.ConditionalCompareObjectNotEqual(ByteObject, haspData.Byte, false))
                        {
                            ReturnError = "Key string fails to match @ pos " + Conversions.ToString(i);
                            return;
                        }
                    }
                    status = key.Decrypt(collection);
                    if (status != 0L)
                    {
                        ReturnError = "Error decrypting key information: " + HASPKeyFindMod.StatusCode(status);
                        // ======== Debugging ========
                        if (HASPKeyFindMod.DebugFlag == 1)
                        {
                            FileSystem.Print(HASPKeyFindMod.DebugFileNum, new object[]
                                {
                                    "  Error decrypting key information: " + HASPKeyFindMod.StatusCode(status)
                                });
                        }
                        // ===========================
                    }
                    else
                    {
                        IEnumerator enumerator = null;
                        try
                        {
                            enumerator = collection.GetEnumerator();
                            while (enumerator.MoveNext())
                            {
                                ByteObject = RuntimeHelpers.GetObjectValue(enumerator.Current);
                                ReturnString = ReturnString + Conversions.ToString(Strings.Chr(Conversions.ToInteger(ByteObject)));
                            }
                        }
                        finally
                        {
                            if (enumerator is IDisposable)
                            {
                                (enumerator as IDisposable).Dispose();
                            }
                        }
                        // ======== Debugging ========
                        if ( HASPKeyFindMod.DebugFlag == 1)
                        {
                            FileSystem.Print( HASPKeyFindMod.DebugFileNum, new object[]
                                {
                                    "  ReturnString: " + ReturnString
                                });
                        }
                        // ===========================
                    }
                }
            }
        }

        public static string GetAppEncryptString(aftHASPProdNumEnum AppNum, string AppVerString)
        {
            string ProgID = default(string);
            switch (AppNum)
            {
                case aftHASPProdNumEnum.aftHASPProdNumFathom:
                    ProgID = "Fth";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthCST:
                    ProgID = "FCS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthGSC:
                    ProgID = "FGS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthXTS:
                    ProgID = "FXT";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthSSL:
                    ProgID = "FSS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthNSL:
                    ProgID = "FNS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthAPS:
                    ProgID = "FAP";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthANS:
                    ProgID = "FAN";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumArrow:
                    ProgID = "Aro";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroCST:
                    ProgID = "ACS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroGSC:
                    ProgID = "AGS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroXTS:
                    ProgID = "AXT";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroAPS:
                    ProgID = "APS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroANS:
                    ProgID = "ANS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumImpulse:
                    ProgID = "Imp";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumImpSSL:
                    ProgID = "ISS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumImpPFA:
                    ProgID = "IPF";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumXStream:
                    ProgID = "XSm";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumMercury:
                    ProgID = "Mrc";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumTitan:
                    ProgID = "Ttn";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumTorneviaData:
                    ProgID = "Cpk";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumCPViewer:
                    ProgID = "Cpv";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumCPAddin:
                    ProgID = "Cpa";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumSteamCalc:
                    ProgID = "Stm";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumEUS:
                    ProgID = "EUS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumA2P:
                    ProgID = "A2P";
                    break;
            }
            return ProgID + AppVerString;
        }

        // This listing is straight from the Aladdin docs.  "haspStatus.htm"
        public static string StatusCode(long status)
        {
            string returnMessage = "";
            checked
            {
                if (status == 0L)
                {
                    returnMessage = "Success (haspStatusOk).";
                }
                else
                {
                    if (status == 1L)
                    {
                        returnMessage = "Invalid memory address (haspStatusInvalidAddress).";
                    }
                    else
                    {
                        if (status == 2L)
                        {
                            returnMessage = "Unknown/invalid feature id option (haspStatusInvalidFeature).";
                        }
                        else
                        {
                            if (status == 3L)
                            {
                                returnMessage = "Memory allocation failed (haspStatusEnoughMemory).";
                            }
                            else
                            {
                                if (status == 4L)
                                {
                                    returnMessage = "Too many open features (haspStatusManyOpenFeatures).";
                                }
                                else
                                {
                                    if (status == 5L)
                                    {
                                        returnMessage = "Feature access denied (haspStatusAccessDenied).";
                                    }
                                    else
                                    {
                                        if (status == 6L)
                                        {
                                            returnMessage = "Incompatible feature (haspStatusIncompatibleFeature).";
                                        }
                                        else
                                        {
                                            if (status == 7L)
                                            {
                                                returnMessage = "Container not found (haspStatusContainerNotFound).";
                                            }
                                            else
                                            {
                                                if (status == 8L)
                                                {
                                                    returnMessage = "En-/decryption length too short (haspStatusBufferTooShort).";
                                                }
                                                else
                                                {
                                                    if (status == 9L)
                                                    {
                                                        returnMessage = "Invalid handle (haspStatusInvalidHandle).";
                                                    }
                                                    else
                                                    {
                                                        if (status == 10L)
                                                        {
                                                            returnMessage = "Invalid file id / memory descriptor (haspStatusInvalidFile).";
                                                        }
                                                        else
                                                        {
                                                            if (status == 11L)
                                                            {
                                                                returnMessage = "Driver or support daemon version too old (haspStatusDriverTooOld).";
                                                            }
                                                            else
                                                            {
                                                                if (status == 12L)
                                                                {
                                                                    returnMessage = "Real time support not available (haspStatusNoTime).";
                                                                }
                                                                else
                                                                {
                                                                    if (status == 13L)
                                                                    {
                                                                        returnMessage = "Generic error from host system call (haspStatusSystemError).";
                                                                    }
                                                                    else
                                                                    {
                                                                        if (status == 14L)
                                                                        {
                                                                            returnMessage = "Hardware key driver not found (haspStatusDriverNotFound).";
                                                                        }
                                                                        else
                                                                        {
                                                                            if (status == 15L)
                                                                            {
                                                                                returnMessage = "Unrecognized info format (haspStatusInvalidFormat).";
                                                                            }
                                                                            else
                                                                            {
                                                                                if (status == 16L)
                                                                                {
                                                                                    returnMessage = "Request not supported (haspStatusRequestNotSupported).";
                                                                                }
                                                                                else
                                                                                {
                                                                                    if (status == 17L)
                                                                                    {
                                                                                        returnMessage = "Invalid update object (haspStatusInvalidUpdateObject).";
                                                                                    }
                                                                                    else
                                                                                    {
                                                                                        if (status == 18L)
                                                                                        {
                                                                                            returnMessage = "Key with requested id was not found (haspStatusKeyIdNotFound).";
                                                                                        }
                                                                                        else
                                                                                        {
                                                                                            if (status == 19L)
                                                                                            {
                                                                                                returnMessage = "Update data consistency check failed (haspStatusInvalidUpdateData).";
                                                                                            }
                                                                                            else
                                                                                            {
                                                                                                if (status == 20L)
                                                                                                {
                                                                                                    returnMessage = "Update not supported by this key (haspStatusUpdateNotSupported).";
                                                                                                }
                                                                                                else
                                                                                                {
                                                                                                    if (status == 21L)
                                                                                                    {
                                                                                                        returnMessage = "Update counter mismatch (haspStatusInvalidUpdateCounter).";
                                                                                                    }
                                                                                                    else
                                                                                                    {
                                                                                                        if (status == 22L)
                                                                                                        {
                                                                                                            returnMessage = "Invalid vendor code (haspStatusInvalidVendorCode).";
                                                                                                        }
                                                                                                        else
                                                                                                        {
                                                                                                            if (status == 23L)
                                                                                                            {
                                                                                                                returnMessage = "Requested encryption algorithm not supported (haspStatusEncryptionNotSupported).";
                                                                                                            }
                                                                                                            else
                                                                                                            {
                                                                                                                if (status == 24L)
                                                                                                                {
                                                                                                                    returnMessage = "Invalid date / time (haspStatusInvalidTime).";
                                                                                                                }
                                                                                                                else
                                                                                                                {
                                                                                                                    if (status == 25L)
                                                                                                                    {
                                                                                                                        returnMessage = "Clock out of power (haspStatusNoBatteryPower).";
                                                                                                                    }
                                                                                                                    else
                                                                                                                    {
                                                                                                                        if (status == 26L)
                                                                                                                        {
                                                                                                                            returnMessage = "Update requested ack., but no area to return it (haspStatusUpdateNoACK).";
                                                                                                                        }
                                                                                                                        else
                                                                                                                        {
                                                                                                                            if (status == 27L)
                                                                                                                            {
                                                                                                                                returnMessage = "Terminal services (remote terminal) detected (haspStatusTerminalServiceDetected).";
                                                                                                                            }
                                                                                                                            else
                                                                                                                            {
                                                                                                                                if (status == 28L)
                                                                                                                                {
                                                                                                                                    returnMessage = "Feature type not implemented (haspStatusFeatureNotImplemented).";
                                                                                                                                }
                                                                                                                                else
                                                                                                                                {
                                                                                                                                    if (status == 29L)
                                                                                                                                    {
                                                                                                                                        returnMessage = "Unknown algorithm (haspStatusUnknownAlgorithm).";
                                                                                                                                    }
                                                                                                                                    else
                                                                                                                                    {
                                                                                                                                        if (status == 30L)
                                                                                                                                        {
                                                                                                                                            returnMessage = "Signature check failed (haspStatusInvalidSignature).";
                                                                                                                                        }
                                                                                                                                        else
                                                                                                                                        {
                                                                                                                                            if (status == 31L)
                                                                                                                                            {
                                                                                                                                                returnMessage = "Feature not found (haspStatusFeatureNotFound).";
                                                                                                                                            }
                                                                                                                                            else
                                                                                                                                            {
                                                                                                                                                if (status == 32L)
                                                                                                                                                {
                                                                                                                                                    returnMessage = "Trace log is not enabled (haspStatusNoLog).";
                                                                                                                                                }
                                                                                                                                                else
                                                                                                                                                {
                                                                                                                                                    if (status == 500L)
                                                                                                                                                    {
                                                                                                                                                        returnMessage = "Calling invalid object (haspStatusInvalidObject).";
                                                                                                                                                    }
                                                                                                                                                    else
                                                                                                                                                    {
                                                                                                                                                        if (status == 501L)
                                                                                                                                                        {
                                                                                                                                                            returnMessage = "A parameter is invalid (haspStatusInvalidParameter).";
                                                                                                                                                        }
                                                                                                                                                        else
                                                                                                                                                        {
                                                                                                                                                            if (status == 502L)
                                                                                                                                                            {
                                                                                                                                                                returnMessage = "Already logged in (haspStatusAlreadyLoggedIn).";
                                                                                                                                                            }
                                                                                                                                                            else
                                                                                                                                                            {
                                                                                                                                                                if (status == 503L)
                                                                                                                                                                {
                                                                                                                                                                    returnMessage = "Already logged out (haspStatusAlreadyLoggedOut).";
                                                                                                                                                                }
                                                                                                                                                                else
                                                                                                                                                                {
                                                                                                                                                                    if (status == 525L)
                                                                                                                                                                    {
                                                                                                                                                                        returnMessage = "Unable to excecute/complete the operation (haspStatusOperationFailed).";
                                                                                                                                                                    }
                                                                                                                                                                    else
                                                                                                                                                                    {
                                                                                                                                                                        if (status == 600L)
                                                                                                                                                                        {
                                                                                                                                                                            returnMessage = "No classic memory extension block available (haspStatusNoExtensionBlock).";
                                                                                                                                                                        }
                                                                                                                                                                        else
                                                                                                                                                                        {
                                                                                                                                                                            if (status == 650L)
                                                                                                                                                                            {
                                                                                                                                                                                returnMessage = "Invalid port type (haspStatusInvalidPortType).";
                                                                                                                                                                            }
                                                                                                                                                                            else
                                                                                                                                                                            {
                                                                                                                                                                                if (status == 651L)
                                                                                                                                                                                {
                                                                                                                                                                                    returnMessage = "Invalid port (haspStatusInvalidPort).";
                                                                                                                                                                                }
                                                                                                                                                                                else
                                                                                                                                                                                {
                                                                                                                                                                                    if (status == 698L)
                                                                                                                                                                                    {
                                                                                                                                                                                        returnMessage = "Capability isn't available (haspStatusNotImplemented).";
                                                                                                                                                                                    }
                                                                                                                                                                                    else
                                                                                                                                                                                    {
                                                                                                                                                                                        if (status == 699L)
                                                                                                                                                                                        {
                                                                                                                                                                                            returnMessage = "Internal API error (haspStatusInternalError).";
                                                                                                                                                                                        }
                                                                                                                                                                                    }
                                                                                                                                                                                }
                                                                                                                                                                            }
                                                                                                                                                                        }
                                                                                                                                                                    }
                                                                                                                                                                }
                                                                                                                                                            }
                                                                                                                                                        }
                                                                                                                                                    }
                                                                                                                                                }
                                                                                                                                            }
                                                                                                                                        }
                                                                                                                                    }
                                                                                                                                }
                                                                                                                            }
                                                                                                                        }
                                                                                                                    }
                                                                                                                }
                                                                                                            }
                                                                                                        }
                                                                                                    }
                                                                                                }
                                                                                            }
                                                                                        }
                                                                                    }
                                                                                }
                                                                            }
                                                                        }
                                                                    }
                                                                }
                                                            }
                                                        }
                                                    }
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
                if (0 == Strings.Len(returnMessage))
                {
                    returnMessage = "Unknown Status (" + Conversion.Str(RuntimeHelpers.GetObjectValue(status)) + ").";
                }
                return returnMessage;
            }
        }

        // Get memory offset of AF product
        public static long GetMemoryOffsetFromApp(aftHASPProdNumEnum AppNum)
        {
            long returnVal = default(long);
            switch (AppNum)
            {
                case aftHASPProdNumEnum.aftHASPProdNumFathom:
                    returnVal = 16L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthCST:
                    returnVal = 800L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthGSC:
                    returnVal = 816L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthXTS:
                    returnVal = 832L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthSSL:
                    returnVal = 848L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthNSL:
                    returnVal = 864L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthAPS:
                    returnVal = 880L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthANS:
                    returnVal = 896L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumArrow:
                    returnVal = 96L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroCST:
                    returnVal = 960L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroGSC:
                    returnVal = 976L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroXTS:
                    returnVal = 992L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroAPS:
                    returnVal = 1040L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroANS:
                    returnVal = 1056L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumImpulse:
                    returnVal = 144L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumImpSSL:
                    returnVal = 1168L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumImpPFA:
                    returnVal = 1184L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumXStream:
                    returnVal = 320L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumMercury:
                    returnVal = 176L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumTitan:
                    returnVal = 256L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumTorneviaData:
                    returnVal = 160L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumCPViewer:
                    returnVal = 192L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumCPAddin:
                    returnVal = 208L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumSteamCalc:
                    returnVal = 128L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumEUS:
                    returnVal = 112L;
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumA2P:
                    returnVal = 304L;
                    break;
            }
            return returnVal;
        }

        public static string GetNameFromApp(aftHASPProdNumEnum AppNum)
        {
            string returnVal = default(string);
            switch (AppNum)
            {
                case aftHASPProdNumEnum.aftHASPProdNumFathom:
                    returnVal = "Fathom";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthCST:
                    returnVal = "Fathom CST";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthGSC:
                    returnVal = "Fathom GSC";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthXTS:
                    returnVal = "Fathom XTS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthSSL:
                    returnVal = "Fathom SSL";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthNSL:
                    returnVal = "Fathom NSL";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthAPS:
                    returnVal = "Fathom APS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumFthANS:
                    returnVal = "Fathom ANS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumArrow:
                    returnVal = "Arrow";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroCST:
                    returnVal = "Arrow CST";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroGSC:
                    returnVal = "Arrow GSC";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroXTS:
                    returnVal = "Arrow XTS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroAPS:
                    returnVal = "Arrow APS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumAroANS:
                    returnVal = "Arrow ANS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumImpulse:
                    returnVal = "Impulse";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumImpSSL:
                    returnVal = "Impulse SSL";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumImpPFA:
                    returnVal = "Impulse PFA";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumXStream:
                    returnVal = "XStream";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumMercury:
                    returnVal = "Mercury";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumTitan:
                    returnVal = "Titan";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumTorneviaData:
                    returnVal = "Tornevia Data";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumCPViewer:
                    returnVal = "Tornevia Viewer";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumCPAddin:
                    returnVal = "Tornevia Add-in";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumSteamCalc:
                    returnVal = "SteamCalc";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumEUS:
                    returnVal = "EUS";
                    break;
                case aftHASPProdNumEnum.aftHASPProdNumA2P:
                    returnVal = "A2P";
                    break;
            }
            return returnVal;
        }
    }
}
