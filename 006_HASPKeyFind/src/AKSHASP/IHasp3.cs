using System.Runtime.InteropServices;

namespace AKSHASP
{
    /// <summary>
    /// This embedded COM interface declaration must keep the GUID, DispIds and member order
    /// matching the registered type library, since calls bind to those rather than to the C# names.
    /// </summary>
    [ComImport]
    [Guid("BEE34654-8A21-492D-9FED-D86C0BEDC4BC")]
    [TypeIdentifier]
    public interface IHasp3 : IHasp2
    {
        [DispId(4)]
        int Decrypt([In][MarshalAs(UnmanagedType.IDispatch)] object Collection);

        [DispId(5)]
        int Encrypt([In][MarshalAs(UnmanagedType.IDispatch)] object Collection);

        /// <summary>
        /// When the caller omits the file id, the compiler passes 65520.
        /// </summary>
        [DispId(8)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetFile([In] int FileId = 65520);

        [DispId(10)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        object GetSessionInfo([In][MarshalAs(UnmanagedType.BStr)] string Format);

        [DispId(14)]
        string KeyInfo
        {
            [DispId(14)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        [DispId(15)]
        int Login([In][MarshalAs(UnmanagedType.BStr)] string VendorCode);

        [DispId(16)]
        int Logout();

        [DispId(17)]
        string SessionInfo
        {
            [DispId(17)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        /// <summary>
        /// This declaration, with its own DispId, is the one COM calls, rather than the object's
        /// ToString.
        /// </summary>
        [DispId(18)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ToString();
    }
}
