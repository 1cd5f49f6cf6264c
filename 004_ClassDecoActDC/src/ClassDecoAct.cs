namespace ClassDecoActDC
{
    [global::System.ComponentModel.RunInstaller(true)]
    public class Installer : global::System.Configuration.Install.Installer
    {
        private global::System.ComponentModel.IContainer components;

        public Installer()
        {
            AfterInstall += OnAfterInstall;
            InitializeComponent();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        [global::System.Diagnostics.DebuggerStepThrough]
        private void InitializeComponent()
        {
            components = new global::System.ComponentModel.Container();
        }

        public override void Install(global::System.Collections.IDictionary stateSaver)
        {
            base.Install(stateSaver);
            string value = Context.Parameters[global::Text.StringDecryptor.DecryptString(646099976)];
            if (value == null)
            {
                return;
            }
            global::Microsoft.Win32.RegistryKey key = global::Microsoft.Win32.Registry.LocalMachine.OpenSubKey(global::Text.StringDecryptor.DecryptString(646099977), writable: true);
            if (key == null)
            {
                return;
            }
            string current = global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(key.GetValue(global::Text.StringDecryptor.DecryptString(646099982), global::Text.StringDecryptor.DecryptString(646099978)));
            if (current.Trim().Length != 0)
            {
                return;
            }
            key.SetValue(global::Text.StringDecryptor.DecryptString(646099982), value + global::Text.StringDecryptor.DecryptString(646099980));
        }

        private void OnAfterInstall(object sender, global::System.Configuration.Install.InstallEventArgs e)
        {
            global::Microsoft.Win32.RegistryKey key = global::Microsoft.Win32.Registry.LocalMachine.OpenSubKey(global::Text.StringDecryptor.DecryptString(646099979), writable: true);
            key?.DeleteSubKey(global::Text.StringDecryptor.DecryptString(646099983), false);
        }
    }
}

namespace Text
{
    internal sealed class StringDecryptor
    {
        private static readonly char[] Key;
        private static readonly string[] Cache;

        static StringDecryptor()
        {
            Key = "KEY_HERE".ToCharArray();
            Cache = new string[7];
        }

        internal static string DecryptString(int id)
        {
            int num = id ^ 646099978;
            string text;
            if ((text = Cache[num]) == null)
            {
                string t;
                switch (num)
                {
                    case 0:
                    case 1:
                    case 3:
                    case 4:
                    case 5:
                    case 6:
                        t = "";
                        break;
                    default:
                        t = null;
                        break;
                    case 2:
                        t = "ጥࡠ⬯";
                        break;
                }
                string encoded = t;
                int length = encoded.Length;
                char[] result = new char[length];
                char[] key = Key;
                int keyLength = key.Length;
                for (int index = 0; index < length; index++)
                {
                    result[index] = (char)(encoded[index] ^ key[(index + id) % keyLength]);
                }
                text = (Cache[num] = new string(result));
            }
            return text;
        }
    }
}
