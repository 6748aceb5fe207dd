/*
 * Exposes the embedded "save" image as a Bitmap, read through one ResourceManager shared for this
 * assembly.
 */
namespace Office.UI.Properties
{
    /// <summary>Strongly typed access to Properties/Resources.resx.</summary>
    internal class Resources
    {
        private static System.Resources.ResourceManager rm =
            new System.Resources.ResourceManager("Office.UI.Properties.Resources", typeof(Resources).Assembly);

        internal static System.Drawing.Bitmap save
        {
            // A missing resource gives null.
            get { return (System.Drawing.Bitmap)rm.GetObject("save"); }
        }
    }
}
