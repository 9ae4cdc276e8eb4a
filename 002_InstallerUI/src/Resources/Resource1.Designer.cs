// The strongly typed access to Resource1.resx, as Visual Studio's resource generator writes it.
using System.Globalization;
using System.Resources;

namespace InstallerUI.Resources
{
    public class Resource1
    {
        private static ResourceManager resourceMan;
        private static CultureInfo resourceCulture;

        public static ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                {
                    resourceMan = new ResourceManager("InstallerUI.Resources.Resource1", typeof(Resource1).Assembly);
                }
                return resourceMan;
            }
        }

        public static CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        public static string btn_back
        {
            get { return ResourceManager.GetString("btn_back", resourceCulture); }
        }

        public static string btn_close
        {
            get { return ResourceManager.GetString("btn_close", resourceCulture); }
        }

        public static string btn_install
        {
            get { return ResourceManager.GetString("btn_install", resourceCulture); }
        }

        public static string btn_launch
        {
            get { return ResourceManager.GetString("btn_launch", resourceCulture); }
        }

        public static string btn_newfolder
        {
            get { return ResourceManager.GetString("btn_newfolder", resourceCulture); }
        }

        public static string btn_next
        {
            get { return ResourceManager.GetString("btn_next", resourceCulture); }
        }

        public static string btn_restartlater
        {
            get { return ResourceManager.GetString("btn_restartlater", resourceCulture); }
        }

        public static string btn_restartnow
        {
            get { return ResourceManager.GetString("btn_restartnow", resourceCulture); }
        }

        public static string btn_upgrade
        {
            get { return ResourceManager.GetString("btn_upgrade", resourceCulture); }
        }

        public static string confirm_upgrade
        {
            get { return ResourceManager.GetString("confirm_upgrade", resourceCulture); }
        }

        public static string default_failed_link
        {
            get { return ResourceManager.GetString("default_failed_link", resourceCulture); }
        }

        public static string default_installfolder_format
        {
            get { return ResourceManager.GetString("default_installfolder_format", resourceCulture); }
        }

        public static string default_startfolder
        {
            get { return ResourceManager.GetString("default_startfolder", resourceCulture); }
        }

        public static string default_upgrade_link
        {
            get { return ResourceManager.GetString("default_upgrade_link", resourceCulture); }
        }

        public static string folder_invalid
        {
            get { return ResourceManager.GetString("folder_invalid", resourceCulture); }
        }

        public static string launch_arguments
        {
            get { return ResourceManager.GetString("launch_arguments", resourceCulture); }
        }

        public static string launch_guid
        {
            get { return ResourceManager.GetString("launch_guid", resourceCulture); }
        }

        public static string launch_path
        {
            get { return ResourceManager.GetString("launch_path", resourceCulture); }
        }

        public static string minimum_cpu
        {
            get { return ResourceManager.GetString("minimum_cpu", resourceCulture); }
        }

        public static string minimum_hdd
        {
            get { return ResourceManager.GetString("minimum_hdd", resourceCulture); }
        }

        public static string minimum_ram
        {
            get { return ResourceManager.GetString("minimum_ram", resourceCulture); }
        }

        public static string minimum_ram_64
        {
            get { return ResourceManager.GetString("minimum_ram_64", resourceCulture); }
        }

        public static string new_folder_name
        {
            get { return ResourceManager.GetString("new_folder_name", resourceCulture); }
        }

        public static string nonadmin_error
        {
            get { return ResourceManager.GetString("nonadmin_error", resourceCulture); }
        }

        public static string progress_header_install
        {
            get { return ResourceManager.GetString("progress_header_install", resourceCulture); }
        }

        public static string progress_header_repair
        {
            get { return ResourceManager.GetString("progress_header_repair", resourceCulture); }
        }

        public static string progress_header_uninstall
        {
            get { return ResourceManager.GetString("progress_header_uninstall", resourceCulture); }
        }

        public static string progress_initialising
        {
            get { return ResourceManager.GetString("progress_initialising", resourceCulture); }
        }

        public static string service_stop_message
        {
            get { return ResourceManager.GetString("service_stop_message", resourceCulture); }
        }

        public static string succeeded_header_install
        {
            get { return ResourceManager.GetString("succeeded_header_install", resourceCulture); }
        }

        public static string succeeded_header_repair
        {
            get { return ResourceManager.GetString("succeeded_header_repair", resourceCulture); }
        }

        public static string succeeded_header_uninstall
        {
            get { return ResourceManager.GetString("succeeded_header_uninstall", resourceCulture); }
        }

        public static string succeeded_message_install
        {
            get { return ResourceManager.GetString("succeeded_message_install", resourceCulture); }
        }

        public static string succeeded_message_repair
        {
            get { return ResourceManager.GetString("succeeded_message_repair", resourceCulture); }
        }

        public static string succeeded_message_restart
        {
            get { return ResourceManager.GetString("succeeded_message_restart", resourceCulture); }
        }

        public static string succeeded_message_restart2
        {
            get { return ResourceManager.GetString("succeeded_message_restart2", resourceCulture); }
        }

        public static string succeeded_message_uninstall
        {
            get { return ResourceManager.GetString("succeeded_message_uninstall", resourceCulture); }
        }

        public static string uninstall_repair
        {
            get { return ResourceManager.GetString("uninstall_repair", resourceCulture); }
        }

        public static string uninstall_uninstall
        {
            get { return ResourceManager.GetString("uninstall_uninstall", resourceCulture); }
        }

        public static string update_message
        {
            get { return ResourceManager.GetString("update_message", resourceCulture); }
        }

        public static string upgrade_folder
        {
            get { return ResourceManager.GetString("upgrade_folder", resourceCulture); }
        }
    }
}
