// Stand-in install host. Mono's installutil.exe makes each installer without an InstallContext
// and takes no /name=value parameters, so an installer that reads Context.Parameters cannot run
// under it. This host does the host's part: it parses /name=value into an InstallContext, makes
// each RunInstaller(true) installer of the assembly, and runs BeforeInstall, Install,
// AfterInstall and Commit on it.
using System;
using System.Collections;
using System.ComponentModel;
using System.Configuration.Install;
using System.Reflection;

static class InstallUtil
{
    // InstallUtil.exe [/name=value ...] Assembly.dll
    static int Main(string[] args)
    {
        if (args.Length == 0) { Console.Error.WriteLine("usage: InstallUtil.exe [/name=value ...] Assembly.dll"); return 1; }
        InstallContext context = new InstallContext();
        for (int i = 0; i < args.Length - 1; i++)
        {
            int eq = args[i].IndexOf('=');
            if (eq < 0) context.Parameters[args[i].Substring(1)] = "true";
            else context.Parameters[args[i].Substring(1, eq - 1)] = args[i].Substring(eq + 1);
        }
        string path = args[args.Length - 1];

        foreach (Type type in Assembly.LoadFrom(path).GetTypes())
        {
            RunInstallerAttribute run = (RunInstallerAttribute)Attribute.GetCustomAttribute(type, typeof(RunInstallerAttribute));
            if (run == null || !run.RunInstaller || !typeof(Installer).IsAssignableFrom(type)) continue;
            Installer installer = (Installer)Activator.CreateInstance(type);
            installer.Context = context;
            Hashtable state = new Hashtable();
            Raise(installer, "OnBeforeInstall", state);
            installer.Install(state);
            Raise(installer, "OnAfterInstall", state);
            installer.Commit(state);
            Console.WriteLine("Installed " + type.FullName);
        }
        return 0;
    }

    static void Raise(Installer installer, string name, IDictionary state)
    {
        typeof(Installer).GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(installer, new object[] { state });
    }
}
