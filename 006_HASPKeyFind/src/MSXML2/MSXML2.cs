using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MSXML2
{
    /// <summary>
    /// Only the DOM members this program uses are declared. GUID and DispIds must match the MSXML
    /// type library, and TypeIdentifier lets this local copy count as the same type.
    /// </summary>
    [ComImport]
    [Guid("2933BF80-7B36-11D2-B20E-00C04F983E60")]
    [TypeIdentifier]
    public interface IXMLDOMNode
    {
        [DispId(2)]
        string nodeName
        {
            [DispId(2)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        [DispId(8)]
        IXMLDOMNode firstChild
        {
            [DispId(8)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        /// <summary>
        /// Returns null after the last sibling, which ends a walk over the children.
        /// </summary>
        [DispId(11)]
        IXMLDOMNode nextSibling
        {
            [DispId(11)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        [DispId(21)]
        string nodeTypeString
        {
            [DispId(21)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        [DispId(24)]
        string text
        {
            [DispId(24)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(24)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        /// <summary>
        /// Struct marshalling passes a VARIANT, so the returned object's runtime type follows the
        /// node's data type.
        /// </summary>
        [DispId(25)]
        object nodeTypedValue
        {
            [DispId(25)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [DispId(25)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }

        /// <summary>
        /// These are plain methods because the getter returns a VARIANT while the setter takes a
        /// string, and a C# property cannot have two types.
        /// </summary>
        [DispId(26)]
        [return: MarshalAs(UnmanagedType.Struct)]
        [SpecialName]
        object get_dataType();

        [DispId(26)]
        [SpecialName]
        void set_dataType([In][MarshalAs(UnmanagedType.BStr)] string dataTypeName);
    }

    /// <summary>
    /// DefaultMember names errorCode because DispId 0 is the COM default member.
    /// </summary>
    [ComImport]
    [Guid("3EFAA426-272F-11D2-836F-0000F87A7782")]
    [DefaultMember("errorCode")]
    [TypeIdentifier]
    public interface IXMLDOMParseError
    {
        [DispId(0)]
        int errorCode
        {
            [DispId(0)]
            get;
        }

        [DispId(180)]
        string reason
        {
            [DispId(180)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        [DispId(181)]
        string srcText
        {
            [DispId(181)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        [DispId(182)]
        int line
        {
            [DispId(182)]
            get;
        }

        [DispId(183)]
        int linepos
        {
            [DispId(183)]
            get;
        }
    }
}
