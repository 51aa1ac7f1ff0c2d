using System.Management;


class ProcessConnection
{
    /// <summary>
    /// Impersonates the caller and enables privileges so that privileged WMI operations work.
    /// </summary>
    public static ConnectionOptions ProcessConnectionOptions()
    {
        //Security Privileges
        ConnectionOptions options = new ConnectionOptions();
        options.Impersonation = System.Management.ImpersonationLevel.Impersonate;
        options.Authentication = System.Management.AuthenticationLevel.Default;
        options.EnablePrivileges = true; //set EnablePrivileges to true to be able to perform privileged WMI operations
        return options;
    }
    public static ManagementScope ConnectionScope(string machineName, ConnectionOptions options, string path)
    {
        //Namespace: (//machinename) + path
        ManagementScope connectScope = new ManagementScope();
        // path must begin with a backslash. For example, machine "." and path "\root\cimv2" give
        // "\\.\root\cimv2". Connect throws if the namespace cannot be reached.
        connectScope.Path = new ManagementPath(@"\\" + machineName + path);
        connectScope.Options = options;
        connectScope.Connect();
        return connectScope;
    }
}
