using ELisansController;
using Microsoft.Win32;
using System;
using System.IO;
using System.Security;

namespace ELisansExtensions
{
    /// <summary>
    /// Writes an activated licence to the machine's registry, HKLM\SOFTWARE\LANNOLIX\&lt;product&gt;
    /// (the product's EnumMember value, e.g. SYSPOS), with the values the program reads back at start
    /// (genel.GetLisansAnahtari): Lisans_Kodu, Lisans_Sifre, Terminal, Tescil (the volume info).
    /// </summary>
    public static class LicenseTool
    {
        public enum RegDurum
        {
            Ok,
            /// <summary>No right to write the machine's registry (not run as administrator).</summary>
            AccessDenied,
            /// <summary>The registry could not be written for another reason.</summary>
            Error
        }

        public static RegDurum InstallRegRecord(ProductName productName, object volumeInfo, string licenseCode, string licensePass, string terminal)
        {
            try
            {
                using (var key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\LANNOLIX\" + productName.GetUrunName()))
                {
                    key.SetValue("Lisans_Kodu", licenseCode);
                    key.SetValue("Lisans_Sifre", licensePass);
                    key.SetValue("Terminal", terminal);
                    key.SetValue("Tescil", Convert.ToString(volumeInfo));
                }
                return RegDurum.Ok;
            }
            catch (Exception ex) when (ex is UnauthorizedAccessException || ex is SecurityException)
            {
                return RegDurum.AccessDenied;
            }
            catch (IOException)
            {
                return RegDurum.Error;
            }
        }
    }
}
