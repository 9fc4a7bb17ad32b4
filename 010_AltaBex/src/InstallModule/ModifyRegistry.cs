using Microsoft.Win32;
using System;
using System.Windows;


namespace AltaBex.InstallModule
{
    /// <summary>
    /// Reads and writes values under BaseRegistryKey\SubKey; every method reopens the subkey, so
    /// SubKey can be changed between calls.
    /// </summary>
    public class ModifyRegistry
    {
        /// <summary>
        /// When false, which is the default, errors are swallowed silently and reported only
        /// through the return value.
        /// </summary>
        private bool _showError;
        private string _subKey = "";
        private RegistryKey _baseRegistryKey = Registry.LocalMachine;


        public bool ShowError
        {
            get
            {
                return _showError;
            }
            set
            {
                _showError = value;
            }
        }

        public string SubKey
        {
            get
            {
                return _subKey;
            }
            set
            {
                _subKey = value;
            }
        }

        public RegistryKey BaseRegistryKey
        {
            get
            {
                return _baseRegistryKey;
            }
            set
            {
                _baseRegistryKey = value;
            }
        }

        ///<summary>
        /// To read a registry key.
        /// input: KeyName (string)
        /// output: value (string) 
        ///</summary>
        public string Read(string keyName)
        {
            // Returns null when the subkey is missing, when the value is missing, and when the
            // value is not a string.
            RegistryKey rk = _baseRegistryKey;
            RegistryKey sk1 = rk.OpenSubKey(_subKey);

            if (sk1 == null)
            {
                return null;
            }
            else
            {
                try
                {
                    // Value names are upper-cased on both read and write, so lookups match no
                    // matter how the caller cases them.
                    return (string)sk1.GetValue(keyName.ToUpper());
                }
                catch (Exception e)
                {
                    ShowErrorMessage(e, "Reading registry " + keyName.ToUpper());
                    return null;
                }
            }
        }

        ///<summary>
        /// To write into a registry key.
        /// input: KeyName (string) , Value (object)
        /// output: true or false 
        ///</summary>
        public bool Write(string keyName, object value, RegistryValueKind regking)
        {
            try
            {
                RegistryKey rk = _baseRegistryKey;
                // CreateSubKey creates any missing path and needs write access to it; it returns
                // true even if sk1 is null.
                RegistryKey sk1 = rk.CreateSubKey(_subKey);
                if (sk1 != null) sk1.SetValue(keyName.ToUpper(), value, regking);
                return true;
            }
            catch (Exception e)
            {
                ShowErrorMessage(e, "Writing registry " + keyName.ToUpper());
                return false;
            }
        }


        ///<summary>
        /// To delete a registry key.
        /// input: KeyName (string)
        /// output: true or false 
        ///</summary>
        public bool DeleteKey(string keyName)
        {
            try
            {
                RegistryKey rk = _baseRegistryKey;
                // Creates the subkey if it is missing before deleting; the value name is not
                // upper-cased here, unlike in Write.
                RegistryKey sk1 = rk.CreateSubKey(_subKey);
                if (sk1 == null) return true;
                sk1.DeleteValue(keyName);

                return true;
            }
            catch (Exception e)
            {
                ShowErrorMessage(e, "Deleting SubKey " + _subKey);
                return false;
            }
        }

        ///<summary>
        /// To delete a sub key and any child.
        /// input: void
        /// output: true or false 
        ///</summary>
        public bool DeleteSubKeyTree()
        {
            try
            {
                RegistryKey rk = _baseRegistryKey;
                RegistryKey sk1 = rk.OpenSubKey(_subKey);
                // A missing subkey counts as success.
                if (sk1 != null) rk.DeleteSubKeyTree(_subKey);
                return true;
            }
            catch (Exception e)
            {
                ShowErrorMessage(e, "Deleting SubKey " + _subKey);
                return false;
            }
        }

        ///<summary>
        /// Retrive the count of subkeys at the current key.
        /// input: void
        /// output: number of subkeys
        ///</summary>
        public int SubKeyCount()
        {
            try
            {
                RegistryKey rk = _baseRegistryKey;
                RegistryKey sk1 = rk.OpenSubKey(_subKey);
                // Both counters give 0 for a missing subkey and for an error alike.
                if (sk1 != null) return sk1.SubKeyCount;
                return 0;
            }
            catch (Exception e)
            {
                ShowErrorMessage(e, "Retriving subkeys of " + _subKey);
                return 0;
            }
        }


        ///<summary>
        /// Retrive the count of values in the key.
        /// input: void
        /// output: number of keys
        ///</summary>
        public int ValueCount()
        {
            try
            {
                RegistryKey rk = _baseRegistryKey;
                RegistryKey sk1 = rk.OpenSubKey(_subKey);
                if (sk1 != null) return sk1.ValueCount;
                return 0;
            }
            catch (Exception e)
            {
                ShowErrorMessage(e, "Retriving keys of " + _subKey);
                return 0;
            }
        }

        private void ShowErrorMessage(Exception e, string title)
        {
            // MessageBox with the Hand (error) icon; shown only when ShowError is set.
            if (_showError) MessageBox.Show(e.Message, title, MessageBoxButton.OK, MessageBoxImage.Hand);
        }
    }
}
