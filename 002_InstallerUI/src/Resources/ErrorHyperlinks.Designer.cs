// The strongly typed access to ErrorHyperlinks.resx, as Visual Studio's resource generator writes it.
using System.Globalization;
using System.Resources;

namespace InstallerUI.Resources
{
    public class ErrorHyperlinks
    {
        private static ResourceManager resourceMan;
        private static CultureInfo resourceCulture;

        public static ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                {
                    resourceMan = new ResourceManager("InstallerUI.Resources.ErrorHyperlinks", typeof(ErrorHyperlinks).Assembly);
                }
                return resourceMan;
            }
        }

        public static CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        public static string error1603
        {
            get { return ResourceManager.GetString("error1603", resourceCulture); }
        }

        public static string error1618
        {
            get { return ResourceManager.GetString("error1618", resourceCulture); }
        }

        public static string error1925
        {
            get { return ResourceManager.GetString("error1925", resourceCulture); }
        }
    }
}
