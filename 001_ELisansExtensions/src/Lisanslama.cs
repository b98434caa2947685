using ELisansController;
namespace ELisansExtensions
{
    public class LannolixLisans {
        public LicenseStatus ActivateLicense(string licenseCode, string licensePass, HwInfo info, ProductName productName) => default;
        public LicenseStatus GetLicenseInformation(string licenseCode, string licensePass, string machineName, ref LicenseInfo licenseInformation) => default;
        public bool LicenseRevocation(string licenseCode, string licensePass, HwInfo volInfo) => default;
    }
    public static class HardwareInfo {
        public static HwInfo GetAll() => null;
        public static object GetVolumeInfo() => null;
    }
    public static class LicenseTool {
        public enum RegDurum { Ok, AccessDenied }
        public static RegDurum InstallRegRecord(ProductName productName, object volumeInfo, string licenseCode, string licensePass, string p5) => default;
    }
}
