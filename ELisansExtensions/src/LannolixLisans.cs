using System;
using System.Threading;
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
        // Mono's WCF client, called synchronously on a WinForms thread (Lisanslama), now and then posts its completion
        // to that thread's SynchronizationContext, which is blocked in the call: the call then waits until its timeout
        // and Lisanslama takes the offline path. The calls run without the context.
        static T WithoutSyncContext<T>(Func<T> call)
        {
            var context = SynchronizationContext.Current;
            SynchronizationContext.SetSynchronizationContext(null);
            try { return call(); }
            finally { SynchronizationContext.SetSynchronizationContext(context); }
        }

        public LicenseStatus ActivateLicense(string licenseCode, string licensePass, HwInfo info, ProductName productName)
        {
            var client = new LisansClient();
            try
            {
                var status = WithoutSyncContext(() => client.ActivateLicense(licenseCode, licensePass, info, productName));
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
                var answer = licenseInformation;
                var status = WithoutSyncContext(() => client.GetLicenseInformation(licenseCode, licensePass, machineName, ref answer));
                licenseInformation = answer;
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
                var revoked = WithoutSyncContext(() => client.LicenseRevocation(licenseCode, licensePass, volInfo));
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
