// Stand-in for ELisansController, the licence service's data contracts (outside code, not to be had here).
using System.Runtime.Serialization;
namespace ELisansController
{
    public class LicenseInfo {
        public string CompanyName { get; set; }
        public System.DateTime LicenseDate { get; set; }
        public string LicensePackageInfo { get; set; }
        public string DealerName { get; set; }
        public string DealerAddress { get; set; }
    }
    public class HwInfo { }
    public enum ProductName { [EnumMember(Value = "EPOSSYS")] EPOSSYS }
    public enum LicenseStatus { Valid, InvalidInputParameter, InvalidProductKey, UserLimitExceeded }
    public class UpdateInfo { }
    public enum UpdateStatus { }
    public class UpdateFile { public string FileName { get; set; } public string UpdatePath { get; set; } public string ExtractPath { get; set; } }
}
