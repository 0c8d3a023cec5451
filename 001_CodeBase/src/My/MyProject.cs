namespace CodeBase.My;

/// <summary>The default form instance that Main runs (VB's My.Forms).</summary>
internal static class MyProject
{
    internal static class Forms
    {
        private static eLManager manager;

        internal static eLManager eLManager
        {
            get
            {
                if (manager == null || manager.IsDisposed) manager = new eLManager();
                return manager;
            }
        }
    }
}
