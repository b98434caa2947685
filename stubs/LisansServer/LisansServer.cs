// Stand-in for the maker's licence web service (the ILisans service that ELisansExtensions.Lisans.LisansClient
// calls), which cannot be had here. It hosts the same contract (name ILisans, namespace http://tempuri.org/,
// the same actions and parameters) with WCF on basicHttpBinding at a 127.0.0.1 address, and refuses every
// request: no licence is ever Valid, no licence, update or menu data is ever sent.
// Usage: mono LisansServer.exe [http://127.0.0.1:PORT/Lisans.svc]   (prints "listening <url>" once open)
using System;
using System.ServiceModel;
using System.Threading;
using ELisansController;

namespace LisansServer
{
    [ServiceContract(Name = "ILisans", Namespace = "http://tempuri.org/")]
    public interface ILisans
    {
        [OperationContract(Action = "http://tempuri.org/ILisans/ActivateLicense", ReplyAction = "http://tempuri.org/ILisans/ActivateLicenseResponse")]
        LicenseStatus ActivateLicense(string licenseCode, string licensePass, HwInfo info, ProductName productName);

        [OperationContract(Action = "http://tempuri.org/ILisans/GetLicenseInformation", ReplyAction = "http://tempuri.org/ILisans/GetLicenseInformationResponse")]
        LicenseStatus GetLicenseInformation(string licenseCode, string licensePass, string machineName, ref LicenseInfo licenseInformation);

        [OperationContract(Action = "http://tempuri.org/ILisans/LicenseRevocation", ReplyAction = "http://tempuri.org/ILisans/LicenseRevocationResponse")]
        bool LicenseRevocation(string licenseCode, string licensePass, HwInfo volInfo);

        [OperationContract(Action = "http://tempuri.org/ILisans/GetUpdateInformation", ReplyAction = "http://tempuri.org/ILisans/GetUpdateInformationResponse")]
        UpdateStatus GetUpdateInformation(string licenseCode, string licensePass, ProductName productName, ref UpdateInfo updateInformation);

        [OperationContract(Action = "http://tempuri.org/ILisans/LoadMenuList", ReplyAction = "http://tempuri.org/ILisans/LoadMenuListResponse")]
        bool LoadMenuList(string licenseCode, string licensePass, string volumeMd5, ref string menuList, ProductName productName);

        [OperationContract(Action = "http://tempuri.org/ILisans/MessagesTest", ReplyAction = "http://tempuri.org/ILisans/MessagesTestResponse")]
        string[] MessagesTest(HwInfo info);
    }

    /// <summary>Answers every operation with a refusal.</summary>
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Multiple)]
    public class RefusingLisans : ILisans
    {
        static void Log(string op, object answer) => Console.WriteLine("{0:HH:mm:ss} {1} -> {2}", DateTime.Now, op, answer);

        public LicenseStatus ActivateLicense(string licenseCode, string licensePass, HwInfo info, ProductName productName)
        {
            Log("ActivateLicense " + productName, LicenseStatus.InvalidInputParameter);
            return LicenseStatus.InvalidInputParameter;
        }

        public LicenseStatus GetLicenseInformation(string licenseCode, string licensePass, string machineName, ref LicenseInfo licenseInformation)
        {
            licenseInformation = null;
            Log("GetLicenseInformation", LicenseStatus.InvalidInputParameter);
            return LicenseStatus.InvalidInputParameter;
        }

        public bool LicenseRevocation(string licenseCode, string licensePass, HwInfo volInfo)
        {
            Log("LicenseRevocation", false);
            return false;
        }

        public UpdateStatus GetUpdateInformation(string licenseCode, string licensePass, ProductName productName, ref UpdateInfo updateInformation)
        {
            updateInformation = null;
            Log("GetUpdateInformation " + productName, UpdateStatus.InvalidLicense);
            return UpdateStatus.InvalidLicense;
        }

        public bool LoadMenuList(string licenseCode, string licensePass, string volumeMd5, ref string menuList, ProductName productName)
        {
            menuList = null;
            Log("LoadMenuList " + productName, false);
            return false;
        }

        public string[] MessagesTest(HwInfo info)
        {
            Log("MessagesTest", "no messages");
            return new string[0];
        }
    }

    static class Program
    {
        static int Main(string[] args)
        {
            var address = new Uri(args.Length > 0 ? args[0] : "http://127.0.0.1:48231/Lisans.svc");
            if (address.Host != "127.0.0.1" && address.Host != "localhost")
            {
                Console.Error.WriteLine("LisansServer listens on 127.0.0.1 only.");
                return 2;
            }
            var host = new ServiceHost(new RefusingLisans(), address);
            host.AddServiceEndpoint(typeof(ILisans), new BasicHttpBinding { HostNameComparisonMode = HostNameComparisonMode.Exact }, ""); // listen on that address only
            host.Open();
            Console.WriteLine("listening " + address);
            Console.Out.Flush();
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }
    }
}
