using System;
using System.Runtime.InteropServices;

namespace VALNEVIK.KM.Lib.FileStore.FileSystem
{
    //http://www.pinvoke.net/default.aspx/mpr/WNetAddConnection2.html 
    //----------------------------------------------------------------------------------------------------
    //
    /// <summary>
    /// Network Connection Class.
    /// </summary>
    //
    //----------------------------------------------------------------------------------------------------
    class WNetConnection
    {
        /// <summary>
        /// Makes a connection to a network resource.
        /// </summary>
        /// <param name="netResource"></param>
        /// <param name="password"></param>
        /// <param name="username"></param>
        /// <param name="flags"></param>
        /// <returns></returns>
        [System.Runtime.InteropServices.DllImport("mpr.dll", EntryPoint="WNetAddConnection2")]
        public extern static int WNetAddConnection2(NETRESOURCE netResource, string password, string username, int flags);
      
        /// <summary>
        /// Cancels a connection to a network resource.
        /// </summary>
        /// <param name="remoteNetResource"></param>
        /// <param name="flags"></param>
        /// <param name="Force"></param>
        /// <returns></returns>
        [System.Runtime.InteropServices.DllImport("mpr.dll", EntryPoint = "WNetCancelConnection2")]
        public extern static int WNetCancelConnection2(string remoteNetResource, int flags, bool Force);
        
        /// <summary>
        /// Connects to network resources.
        /// </summary>
        /// <param name="RemoteName">Name of the remote.</param>
        /// <param name="userName">Name of the user.</param>
        /// <param name="password">The password.</param>
        /// <returns></returns>
        public int ConnectToNetworkResources(string RemoteName, string userName, string password)
        {
            // Builds a disk-share NETRESOURCE. Only lpRemoteName, lpLocalName and dwType matter to
            // WNetAddConnection2.
            NETRESOURCE nr = new NETRESOURCE();
            nr.dwScope = ResourceScope.RESOURCE_GLOBALNET;
            nr.dwType = ResourceType.RESOURCETYPE_DISK;
            nr.dwDisplayType = ResourceDisplayType.RESOURCEDISPLAYTYPE_SHARE;
            nr.dwUsage = ResourceUsage.RESOURCEUSAGE_CONNECTABLE;
            // A null local name connects without mapping a drive letter.
            nr.lpLocalName = null;
            nr.lpRemoteName = RemoteName;
            nr.lpProvider = null;

            // The native signature takes the password before the user name, which is why the order
            // here is password then user. CONNECT_INTERACTIVE lets Windows prompt when the
            // supplied credentials are not enough. The result is 0 or a Win32 error code.
            int result = WNetAddConnection2(nr, password, userName, (int)(ConnectionType.CONNECT_UPDATE_RECENT | ConnectionType.CONNECT_INTERACTIVE));

            return result;
        }

        /// <summary>
        /// Disconnects from network resources.
        /// </summary>
        /// <param name="Remotename">The remotename.</param>
        /// <returns></returns>
        public int DisconnectFromNetworkResources(string Remotename)
        {
            // Flags 0 leave the user profile unchanged. Force true closes the connection even if
            // files are open on it.
            int result = WNetCancelConnection2(Remotename, 0, true);
            return result;
        }
        #region Structs, Enums

        /// <summary>
        /// struct NETRESOURCE - the structure that describes what network resources are to be connected to. It has a double use. You can use it when connecting to a resource, the structure is then the return value of the function. You can also use it when enumerating resources as using it to specify what resources to enumerate.
        /// </summary>
        /// <remarks>A true map is needed for successful invokation</remarks>
        [StructLayout(LayoutKind.Sequential)]
        public class NETRESOURCE
        {
            /// <summary>
            /// The value of this member is not used when calling the WNetAddConnection2 function.
            /// </summary>
            public ResourceScope dwScope;

            /// <summary>
            /// this member specifies the network resource type, if this member contains RESOURCETYPE_ANY, both disk and printer resources are enumerated.
            /// </summary>
            public ResourceType dwType;

            /// <summary>
            /// This member is not used when calling the WNetAddConnection2 function. This member specifies the user interface convention for the object. The receiving application can use this member to replace generic icons with icons that more accurately represent resources to the user. Generally, this value if RESOURCEDISPLAYTYPE_GENERIC
            /// </summary>
            public ResourceDisplayType dwDisplayType;

            /// <summary>
            /// This member is not used when calling the WNetAddConnection2 function. This member specifies whether the resource is a container or a connectable resource.
            /// </summary>
            public ResourceUsage dwUsage;

            /// <summary>
            /// This member specifies a pointer to a null-terminated string that names a local device. For disk drives, specify a string of the form “D:”, where D represents the disk drive letter (lowercase letters can be used). For print drives, specify a string of form “LPT1”. To make a connection without redirecting a device, set this member to a pointer to an empty string.
            /// </summary>
            public string lpLocalName;

            /// <summary>
            /// This member specifies a pointer to a null-terminated string that names a network resource. To obtain this string for any resource, call the WNetEnumResource function. To obtain the string for a resource a user has already connected to, call the WNetGetResourceInformation function.
            /// </summary>
            public string lpRemoteName;

            /// <summary>
            /// This member specifies a general comment provided by the provider.
            /// </summary>
            public string lpComment;

            /// <summary>
            /// If the function is successful and the call is executed interactively, this member points to a non-null string that names the provider of the network resource. If you specify non-null values for all other NETRESOURCE structure members, you must provide a value for this member if you specify CONNECT_INTERACTIVE in the dwFlags parameter. If this member is non-null, the function creates an entry in the user profile even if there is an error. If the connection is network-wide, lpProvider points to a string that indicates the service provider. If the connection is context-based, lpProvider is set to NULL.
            /// </summary>
            public string lpProvider;
        }

        /// <summary>
        /// The Connection type
        /// </summary>
        public enum ConnectionType : int
        { 
            /// <summary>
            /// These values are passed straight to mpr.dll and must match the Win32 constants.
            /// </summary>
            CONNECT_UPDATE_PROFILE = 0x00000001, 
            CONNECT_UPDATE_RECENT = 0x00000002, 
            CONNECT_TEMPORARY = 0x00000004, 
            CONNECT_INTERACTIVE = 0x00000008, 
            CONNECT_PROMPT = 0x00000010, 
            CONNECT_NEED_DRIVE = 0x00000020, 
            CONNECT_REFCOUNT = 0x00000040, 
            CONNECT_REDIRECT = 0x00000080, 
            CONNECT_LOCALDRIVE = 0x00000100,
            CONNECT_CURRENT_MEDIA = 0x00000200,
            CONNECT_DEFERRED = 0x00000400
        }
 
        /// <summary>
        /// the UI a network provider can use - If the receiving application is built on the Win32 application programming interface (API), it can define icons that it uses to display objects that do not have an exact match among these flags. 
        /// </summary>
        public enum ResourceDisplayType : int
        { 
            /// <summary>
            /// These values are passed in NETRESOURCE and must match the Win32 constants.
            /// </summary>
            RESOURCEDISPLAYTYPE_GENERIC = 0x00000000, 
            RESOURCEDISPLAYTYPE_DOMAIN = 0x00000001, 
            RESOURCEDISPLAYTYPE_SERVER = 0x00000002, 
            RESOURCEDISPLAYTYPE_SHARE = 0x00000003, 
            RESOURCEDISPLAYTYPE_FILE = 0x00000004, 
            RESOURCEDISPLAYTYPE_GROUP = 0x00000005, 
            RESOURCEDISPLAYTYPE_NETWORK = 0x00000006, 
            RESOURCEDISPLAYTYPE_ROOT = 0x00000007, 
            RESOURCEDISPLAYTYPE_SHAREADMIN = 0x00000008, 
            RESOURCEDISPLAYTYPE_DIRECTORY = 0x00000009, 
            RESOURCEDISPLAYTYPE_TREE = 0x0000000a, 
            RESOURCEDISPLAYTYPE_NDSCONTAINER = 0x0000000b, 
        } 

        /// <summary>
        /// the resource scope
        /// </summary>
        public enum ResourceScope : int
        { 
            RESOURCE_CONNECTED = 0x00000001, 
            RESOURCE_GLOBALNET = 0x00000002, 
            RESOURCE_REMEMBERED = 0x00000003, 
            RESOURCE_RECENT = 0x00000004, 
            RESOURCE_CONTEXT = 0x00000005, 
        } 
        
        /// <summary>
        /// Resource Type
        /// </summary>
        public enum ResourceType : int
        { 
            RESOURCETYPE_ANY = 0x00000000, 
            RESOURCETYPE_DISK = 0x00000001, 
            RESOURCETYPE_PRINT = 0x00000002, 
            RESOURCETYPE_RESERVED = 0x00000008, 
        }

        /// <summary>
        /// the resource usage
        /// </summary>
        public enum ResourceUsage : int
        { 
            RESOURCEUSAGE_CONNECTABLE = 0x00000001, 
            RESOURCEUSAGE_CONTAINER = 0x00000002, 
            RESOURCEUSAGE_NOLOCALDEVICE = 0x00000004, 
            RESOURCEUSAGE_SIBLING = 0x00000008, 
            RESOURCEUSAGE_ATTACHED = 0x00000010, 
            /// <summary>
            /// RESOURCEUSAGE_ALL is 0x1 | 0x2 | 0x10 = 0x13.
            /// </summary>
            RESOURCEUSAGE_ALL = (RESOURCEUSAGE_CONNECTABLE | RESOURCEUSAGE_CONTAINER | RESOURCEUSAGE_ATTACHED), 
        }
        #endregion
    }
}
