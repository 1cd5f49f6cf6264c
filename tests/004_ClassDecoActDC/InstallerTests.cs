/*
 * Tests how ClassDecoActDC.Installer sets a value under the local machine registry from an install
 * parameter. It writes the parameter followed by a further string only when the value is missing
 * or a single space, leaves a value that is already set unchanged, and writes nothing when the
 * parameter is absent. Its AfterInstall step removes a subkey together with what it holds.
 */
using System;
using System.Collections;
using System.Configuration.Install;
using System.IO;
using System.Reflection;
using Microsoft.Win32;
using Xunit;

// Runs the installer as an install host does: an InstallContext with the parameters, Install,
// then the AfterInstall event. Mono keeps the machine registry in MONO_REGISTRY_PATH, set here
// to an emptied folder beside the tests before the registry is first used. The key, value and
// parameter names come from the installer's own string table, as the installer reads them.
public class InstallerTests
{
    /// <summary>
    /// A static constructor runs once, before the first test, so the registry store is emptied at
    /// the start of every test run.
    /// </summary>
    static InstallerTests()
    {
        string store = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registry");
        if (Directory.Exists(store)) Directory.Delete(store, true);
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", store);
    }

    /// <summary>
    /// Calls the installer assembly's non-public static lookup by reflection with an int id and
    /// returns the string it gives back.
    /// </summary>
    static string Hidden(int id)
    {
        MethodInfo lookup = typeof(ClassDecoActDC.Installer).Assembly.GetType("Text.StringDecryptor")
            .GetMethod("DecryptString", BindingFlags.NonPublic | BindingFlags.Static);
        return (string)lookup.Invoke(null, new object[] { id });
    }

    readonly string parameter = Hidden(646099976);
    readonly string keyName = Hidden(646099977);
    readonly string valueName = Hidden(646099982);

    ClassDecoActDC.Installer Install(string parameterValue)
    {
        ClassDecoActDC.Installer installer = new ClassDecoActDC.Installer { Context = new InstallContext() };
        // When the value is null the parameter is left out entirely, not set to an empty string.
        if (parameterValue != null) installer.Context.Parameters[parameter] = parameterValue;
        installer.Install(new Hashtable());
        return installer;
    }

    RegistryKey KeyWithValue(object value)
    {
        RegistryKey key = Registry.LocalMachine.CreateSubKey(keyName);
        // The value is always set or deleted here because the store is shared across tests;
        // DeleteValue with false does not throw when the value is missing.
        if (value == null) key.DeleteValue(valueName, false); else key.SetValue(valueName, value);
        return key;
    }

    [Fact]
    public void InstallWritesTheParameterWhereTheValueIsEmpty()
    {
        RegistryKey key = KeyWithValue(" ");
        Install(@"C:\Deco");
        // For the parameter C:\Deco, the stored value is C:\Deco followed by the suffix string.
        Assert.Equal(@"C:\Deco" + Hidden(646099980), key.GetValue(valueName));

        key = KeyWithValue(null);
        Install(@"D:\Deco");
        Assert.Equal(@"D:\Deco" + Hidden(646099980), key.GetValue(valueName));
    }

    [Fact]
    public void InstallKeepsAValueAlreadySet()
    {
        RegistryKey key = KeyWithValue(@"E:\Old");
        Install(@"C:\Deco");
        Assert.Equal(@"E:\Old", key.GetValue(valueName));
    }

    [Fact]
    public void InstallWithoutTheParameterWritesNothing()
    {
        RegistryKey key = KeyWithValue(null);
        Install(null);
        Assert.Null(key.GetValue(valueName));
    }

    [Fact]
    public void AfterInstallDeletesTheSubkeyWithWhatItHeld()
    {
        string parent = Hidden(646099979), child = Hidden(646099983);
        Registry.LocalMachine.CreateSubKey(parent).CreateSubKey(child).SetValue("marker", "x");
        ClassDecoActDC.Installer installer = Install(null);

        // OnAfterInstall is protected, so it is invoked by reflection with an empty state.
        typeof(Installer).GetMethod("OnAfterInstall", BindingFlags.NonPublic | BindingFlags.Instance)
            .Invoke(installer, new object[] { new Hashtable() });
        RegistryKey key = Registry.LocalMachine.OpenSubKey(parent);
        // These null checks let the test pass whether the parent key, the child key or only the
        // value is gone.
        key = key == null ? null : key.OpenSubKey(child);
        Assert.Null(key == null ? null : key.GetValue("marker"));
    }
}
