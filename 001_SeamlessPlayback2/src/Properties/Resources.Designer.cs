namespace SeamlessPlayback2.Properties
{
    /// <summary>
    /// Strongly typed access to Properties/Resources.resx (the Up and Down arrows of the list).
    /// </summary>
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                    resourceMan = new global::System.Resources.ResourceManager("SeamlessPlayback2.Properties.Resources", typeof(Resources).Assembly);
                return resourceMan;
            }
        }

        internal static global::System.Drawing.Bitmap icon_dow
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("icon_dow"))); }
        }

        internal static global::System.Drawing.Bitmap icon_up
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("icon_up"))); }
        }
    }
}
