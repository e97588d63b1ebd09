namespace _2048__the_Game.Properties
{
    /// <summary>
    /// The button arrows and the two sounds of Resources.resx.
    /// </summary>
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                {
                    resourceMan = new global::System.Resources.ResourceManager("_2048__the_Game.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Drawing.Bitmap u
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("u"))); }
        }

        internal static global::System.Drawing.Bitmap d
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("d"))); }
        }

        internal static global::System.Drawing.Bitmap l
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("l"))); }
        }

        internal static global::System.Drawing.Bitmap r
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("r"))); }
        }

        internal static global::System.IO.UnmanagedMemoryStream win
        {
            get { return ResourceManager.GetStream("win"); }
        }

        internal static global::System.IO.UnmanagedMemoryStream VGOMyMove
        {
            get { return ResourceManager.GetStream("VGOMyMove"); }
        }
    }
}
