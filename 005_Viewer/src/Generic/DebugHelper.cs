using System.Runtime.CompilerServices;

namespace Viewer.Generic
{
    internal static class DebugHelper
    {
        internal static void PrintToDo(string details = null, [CallerMemberName]string caller = null)
        {
#if DEBUG
            System.Diagnostics.Debug.WriteLine($"TODO! {caller} - {details}");
#else
            _ = details;
            _ = caller;
#endif
        }
    }
}
