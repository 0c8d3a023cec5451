// Stand-in for the HASP key library AKSHASP, the interop of a USB licence-key device. The device
// is not rebuilt: no key is ever present, so every login reports "no key" (status 7, container
// not found). Only a test's own call to HaspApplication.AttachKey plugs in a key with memory.
using System.Collections;
using System.Collections.Generic;

namespace AKSHASP
{
    /// <summary>Base of IHasp3 (006 declares IHasp3 itself).</summary>
    public interface IHasp2
    {
    }

    /// <summary>The session interface, in the shape 006's IHasp3.cs declares.</summary>
    public interface IHasp3 : IHasp2
    {
        int Decrypt(object Collection);
        int Encrypt(object Collection);
        object GetFile(int FileId = 65520);
        object GetSessionInfo(string Format);
        string KeyInfo { get; }
        int Login(string VendorCode);
        int Logout();
        string SessionInfo { get; }
        string ToString();
    }

    public class HaspApplication
    {
        // The key in the device: none, unless a test's own call attaches one.
        internal static int KeyId;
        internal static IDictionary<int, byte[]> KeyFiles;

        /// <summary>Plugs in a key with this ID and memory files (file id to bytes); null unplugs it.</summary>
        public static void AttachKey(int keyId, IDictionary<int, byte[]> files)
        {
            KeyId = keyId;
            KeyFiles = files;
        }

        public HaspCollection Collection => new HaspCollection();

        public HaspFeature ProgNumDefaultFeature => new HaspFeature();

        public HaspFeature FromProgNumFeature(int ProgNum) => new HaspFeature();

        public Hasp Hasp(HaspFeature Feature) => new Hasp();
    }

    public class HaspFeature
    {
        public int SetOptions(int Add, int Remove) => 0;
    }

    public class Hasp : IHasp3
    {
        private bool loggedIn;

        public string KeyInfo => "<haspformat format=\"keyinfo\"/>";

        public string SessionInfo => "<haspformat format=\"sessioninfo\"/>";

        public int Login(string VendorCode)
        {
            if (HaspApplication.KeyFiles == null) return 7;
            loggedIn = true;
            return 0;
        }

        public int Logout()
        {
            if (!loggedIn) return 503;
            loggedIn = false;
            return 0;
        }

        public bool IsLoggedIn() => loggedIn && HaspApplication.KeyFiles != null;

        public bool HasLegacy() => false;

        public HaspLegacy GetLegacy() => new HaspLegacy();

        public object GetFile(int FileId = 65520) => new HaspFile(this, FileId);

        /// <summary>Key information names the key and a stand-alone key type (0 network users).</summary>
        public object GetSessionInfo(string Format)
        {
            if (!IsLoggedIn()) return new HaspData(9, 0, "");
            if (Format != KeyInfo) return new HaspData(0, 0, "<hasp_info/>");
            return new HaspData(0, 0, "<hasp_info><keyspec><hasp><haspid>" + HaspApplication.KeyId +
                "</haspid><nethasptype>0</nethasptype></hasp></keyspec></hasp_info>");
        }

        public int Encrypt(object Collection) => Crypt((HaspCollection)Collection);

        public int Decrypt(object Collection) => Crypt((HaspCollection)Collection);

        // The key's own cipher is not rebuilt: each byte is mixed with the key ID and its position,
        // so Decrypt undoes Encrypt and another key gives other bytes. Buffers under 16 bytes are
        // refused with status 8, as the callers expect.
        private int Crypt(HaspCollection data)
        {
            if (!IsLoggedIn()) return 9;
            if (data.Count < 16) return 8;
            for (int i = 0; i < data.Count; i++)
                data.Bytes[i] ^= (byte)(HaspApplication.KeyId * 31 + i * 7 + 90);
            return 0;
        }
    }

    public class HaspFile
    {
        private readonly Hasp key;
        private readonly int fileId;

        internal HaspFile(Hasp key, int fileId)
        {
            this.key = key;
            this.fileId = fileId;
        }

        public int FilePos { get; set; }

        public bool IsLoggedIn() => key.IsLoggedIn();

        /// <summary>Size in bytes of a variant type: 17 (a byte) is the one the callers use.</summary>
        public int TypeSize(int VarType) => VarType == 17 || VarType == 16 ? 1 : VarType == 2 || VarType == 18 ? 2 : 4;

        public HaspData FileSize() => Memory(out byte[] memory) is int status ? new HaspData(status, 0, "") : new HaspData(0, memory.Length, "");

        public HaspData ReadByte()
        {
            if (Memory(out byte[] memory) is int status) return new HaspData(status, 0, "");
            if (FilePos < 0 || FilePos >= memory.Length) return new HaspData(1, 0, "");
            return new HaspData(0, memory[FilePos], "");
        }

        public int WriteByte(byte Value)
        {
            if (Memory(out byte[] memory) is int status) return status;
            if (FilePos < 0 || FilePos >= memory.Length) return 1;
            memory[FilePos] = Value;
            return 0;
        }

        // The file's memory, or the status that says why there is none (9 not logged in, 10 no such file).
        private int? Memory(out byte[] memory)
        {
            memory = null;
            if (!key.IsLoggedIn()) return 9;
            if (!HaspApplication.KeyFiles.TryGetValue(fileId, out memory)) return 10;
            return null;
        }
    }

    /// <summary>The result of a read: a status and one value seen as each type.</summary>
    public class HaspData
    {
        private readonly long value;

        internal HaspData(int status, long value, string text)
        {
            Status = status;
            this.value = value;
            String = text;
        }

        public int Status { get; }
        public byte Byte => (byte)value;
        public short Integer => (short)value;
        public int Long => (int)value;
        public string String { get; }
    }

    public class HaspCollection : IEnumerable
    {
        internal readonly List<byte> Bytes = new List<byte>();

        public int Count => Bytes.Count;

        public object Items => Bytes.ToArray();

        public void Clear() => Bytes.Clear();

        public void Add(byte Value) => Bytes.Add(Value);

        public byte Item(int Index) => Bytes[Index];

        public IEnumerator GetEnumerator() => Bytes.GetEnumerator();
    }

    public class HaspLegacy
    {
        public bool IsLoggedIn() => false;

        public int SetIdleTime(short Minutes) => 9;
    }
}
