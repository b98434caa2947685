using ELisansController;
using ELisansExtensions.Lisans;

namespace ELisansExtensions
{
    /// <summary>
    /// The licence calls the program makes (Lisanslama), each one request to the licence service through
    /// <see cref="LisansClient"/> with the endpoint of the program's configuration ("Lisans.ILisans").
    /// The service's answer is returned as it is; when the service cannot be reached the client's
    /// exception (EndpointNotFoundException, CommunicationException, TimeoutException) reaches the caller,
    /// which tells the user it could not connect.
    /// </summary>
    public class LannolixLisans
    {
        public LicenseStatus ActivateLicense(string licenseCode, string licensePass, HwInfo info, ProductName productName)
        {
            var client = new LisansClient();
            try
            {
                var status = client.ActivateLicense(licenseCode, licensePass, info, productName);
                client.Close();
                return status;
            }
            catch
            {
                client.Abort();
                throw;
            }
        }

        public LicenseStatus GetLicenseInformation(string licenseCode, string licensePass, string machineName, ref LicenseInfo licenseInformation)
        {
            var client = new LisansClient();
            try
            {
                var status = client.GetLicenseInformation(licenseCode, licensePass, machineName, ref licenseInformation);
                client.Close();
                return status;
            }
            catch
            {
                client.Abort();
                throw;
            }
        }

        public bool LicenseRevocation(string licenseCode, string licensePass, HwInfo volInfo)
        {
            var client = new LisansClient();
            try
            {
                var revoked = client.LicenseRevocation(licenseCode, licensePass, volInfo);
                client.Close();
                return revoked;
            }
            catch
            {
                client.Abort();
                throw;
            }
        }
    }
}
