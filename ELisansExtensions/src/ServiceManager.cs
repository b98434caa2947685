/*
 * Holds helper calls for the licence library. One writes the WCF client section to a text file
 * beside the program. Another reads a ProductName's EnumMember alias. Zip and Unzip compress and
 * decompress UTF-8 text with gzip. Both move their bytes through CopyTo in 4 KB blocks, and Unzip
 * reverses Zip exactly.
 */
using ELisansController;
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Runtime.Serialization;
using System.Text;
using System.Windows.Forms;

namespace ELisansExtensions
{
    public static class ServiceManager
    {
        /// <summary>
        /// Servis konfigürasyonunu uygulama klasöründeki dosyaya yazar.
        /// </summary>
        public static bool ExtractServiceConfiguration()
        {

            try
            {

                // Overwrites WebServiceConfiguration.txt in the program's startup folder, since
                // append is false. Only an IOException gives false; any other exception goes to
                // the caller.
                var strmWriter = new StreamWriter($"{Application.StartupPath}\\WebServiceConfiguration.txt", false);
                strmWriter.Write("\r\n    <system.serviceModel>\r\n        <bindings>\r\n            <basicHttpBinding>\r\n                <binding name=\"BasicHttpBinding_Lisans\" />\r\n            </basicHttpBinding>\r\n        </bindings>\r\n        <client>\r\n            <endpoint address=\"http://license-service.example/Lisans.svc\"\r\n                binding=\"basicHttpBinding\" bindingConfiguration=\"BasicHttpBinding_Lisans\"\r\n                contract=\"Lisans.ILisans\" name=\"BasicHttpBinding_Lisans\" />\r\n        </client>\r\n    </system.serviceModel>\r\n");
                strmWriter.Flush();
                strmWriter.Close();
            }
            catch (IOException)
            {

                return false;
            }

            return true;

        }

        public static string GetUrunName(this ProductName tur)
        {
            Type type = typeof(ProductName);
            string name = Enum.GetName(type, tur);
            // Single throws unless exactly one EnumMember attribute is present, so every
            // ProductName member needs one. For EPOSSYS the Value is SYSPOS; a member marked
            // [EnumMember] with no Value falls back to its enum name.
            var aliasAttr = (EnumMemberAttribute[])type.GetField(name).GetCustomAttributes(typeof(EnumMemberAttribute), true);
            var aliasName = aliasAttr.Single();
            return aliasName.Value ?? tur.ToString();
        }

        public static void CopyTo(Stream src, Stream dest)
        {
            byte[] bytes = new byte[4096];

            int cnt;

            // Read returns 0 only at the end of the source, and each pass writes just the cnt
            // bytes read rather than the whole buffer.
            while ((cnt = src.Read(bytes, 0, bytes.Length)) != 0)
            {
                dest.Write(bytes, 0, cnt);
            }
        }

        public static byte[] Zip(string str)
        {
            var bytes = Encoding.UTF8.GetBytes(str);

            using (var msi = new MemoryStream(bytes))
            using (var mso = new MemoryStream())
            {
                // The GZipStream is disposed before ToArray because disposal writes the last
                // compressed block and the gzip trailer. Disposal also closes mso, but
                // MemoryStream.ToArray still works on a closed stream.
                using (var gs = new GZipStream(mso, CompressionMode.Compress))
                {
                    CopyTo(msi, gs);
                }

                return mso.ToArray();
            }
        }

        public static string Unzip(byte[] bytes)
        {
            using (var msi = new MemoryStream(bytes))
            using (var mso = new MemoryStream())
            {
                using (var gs = new GZipStream(msi, CompressionMode.Decompress))
                {
                    CopyTo(gs, mso);
                }

                // Bytes that are not gzip make the GZipStream throw an InvalidDataException inside
                // CopyTo.
                return Encoding.UTF8.GetString(mso.ToArray());
            }
        }

    }

}
