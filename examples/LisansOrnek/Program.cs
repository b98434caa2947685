// Example of ELisansExtensions' public calls (README), run against the stand-ins: the licence service
// stand-in (stubs/LisansServer, started first; its URL may be given as the first argument) and UpdateTool.
// The update archive is served by this example itself on 127.0.0.1. Ends with UpdateManager.Launch,
// which starts UpdateTool.exe and exits.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.IO.Compression;
using System.Net;
using System.Threading;
using ELisansController;
using ELisansExtensions;
using ELisansExtensions.Lisans;

static class LisansOrnek
{
    static int Main(string[] args)
    {
        // ServiceManager
        Console.WriteLine("ExtractServiceConfiguration: " + ServiceManager.ExtractServiceConfiguration());
        Console.WriteLine("GetUrunName: " + ProductName.EPOSSYS.GetUrunName());
        byte[] gz = ServiceManager.Zip("Lisans bilgisi şöyle");
        Console.WriteLine("Zip: {0} bytes, Unzip: {1}", gz.Length, ServiceManager.Unzip(gz));

        // LisansClient: every operation, then its Async form (the stand-in refuses them all)
        var client = args.Length > 0 ? new LisansClient("BasicHttpBinding_Lisans", args[0]) : new LisansClient();
        var hw = HardwareInfo.GetAll();
        LicenseInfo info = new LicenseInfo();
        UpdateInfo update = null;
        string menu = null;
        Console.WriteLine("ActivateLicense: " + client.ActivateLicense("KOD", "SIFRE", hw, ProductName.EPOSSYS));
        Console.WriteLine("GetLicenseInformation: " + client.GetLicenseInformation("KOD", "SIFRE", Environment.MachineName, ref info));
        Console.WriteLine("LicenseRevocation: " + client.LicenseRevocation("KOD", "SIFRE", hw));
        Console.WriteLine("GetUpdateInformation: " + client.GetUpdateInformation("KOD", "SIFRE", ProductName.EPOSSYS, ref update));
        Console.WriteLine("LoadMenuList: " + client.LoadMenuList("KOD", "SIFRE", HardwareInfo.GetVolumeInfo(), ref menu, ProductName.EPOSSYS));
        Console.WriteLine("MessagesTest: " + client.MessagesTest(hw).Length + " messages");

        // Async forms, one after the other: Mono's WCF client ends one pending call at a time, and it cannot end
        // the operations with a ref parameter (it takes the End method's first argument for the IAsyncResult),
        // so those three report Mono's error here; on .NET they report the refusal like the others.
        var done = new AutoResetEvent(false);
        Func<AsyncCompletedEventArgs, Func<object>, string> show = (e, result) => e.Error != null ? "error " + e.Error.GetType().Name : Convert.ToString(result());
        client.ActivateLicenseCompleted += (s, e) => { Console.WriteLine("ActivateLicenseAsync: " + show(e, () => e.Result)); done.Set(); };
        client.GetLicenseInformationCompleted += (s, e) => { Console.WriteLine("GetLicenseInformationAsync: " + show(e, () => e.Result)); done.Set(); };
        client.LicenseRevocationCompleted += (s, e) => { Console.WriteLine("LicenseRevocationAsync: " + show(e, () => e.Result)); done.Set(); };
        client.GetUpdateInformationCompleted += (s, e) => { Console.WriteLine("GetUpdateInformationAsync: " + show(e, () => e.Result)); done.Set(); };
        client.LoadMenuListCompleted += (s, e) => { Console.WriteLine("LoadMenuListAsync: " + show(e, () => e.Result)); done.Set(); };
        client.MessagesTestCompleted += (s, e) => { Console.WriteLine("MessagesTestAsync: " + show(e, () => e.Result.Length + " messages")); done.Set(); };
        client.ActivateLicenseAsync("KOD", "SIFRE", hw, ProductName.EPOSSYS); done.WaitOne(30000);
        client.GetLicenseInformationAsync("KOD", "SIFRE", Environment.MachineName, info); done.WaitOne(30000);
        client.LicenseRevocationAsync("KOD", "SIFRE", hw); done.WaitOne(30000);
        client.GetUpdateInformationAsync("KOD", "SIFRE", ProductName.EPOSSYS, update); done.WaitOne(30000);
        client.LoadMenuListAsync("KOD", "SIFRE", HardwareInfo.GetVolumeInfo(), menu, ProductName.EPOSSYS); done.WaitOne(30000);
        client.MessagesTestAsync(hw); done.WaitOne(30000);
        client.Close();

        // UpdateManager: an archive served on 127.0.0.1 is saved, extracted and copied into the target folder
        string work = Path.Combine(Path.GetTempPath(), "lisans_ornek_" + Guid.NewGuid().ToString("N"));
        string target = Path.Combine(work, "uygulama"), save = Path.Combine(work, "indirilen");
        Directory.CreateDirectory(target);
        Directory.CreateDirectory(save);
        File.WriteAllText(Path.Combine(target, "oku.txt"), "eski sürüm");
        byte[] archive;
        using (var ms = new MemoryStream())
        {
            using (var zip = new ZipArchive(ms, ZipArchiveMode.Create))
            using (var w = new StreamWriter(zip.CreateEntry("oku.txt").Open()))
                w.Write("yeni sürüm");
            archive = ms.ToArray();
        }
        var port = new Random().Next(49200, 49900);
        var http = new HttpListener();
        http.Prefixes.Add("http://127.0.0.1:" + port + "/");
        http.Start();
        ThreadPool.QueueUserWorkItem(_ =>
        {
            while (http.IsListening)
            {
                try
                {
                    var ctx = http.GetContext();
                    ctx.Response.OutputStream.Write(archive, 0, archive.Length);
                    ctx.Response.Close();
                }
                catch (HttpListenerException) { }
            }
        });
        var files = new List<UpdateFile> { new UpdateFile { FileName = "guncelleme.zip", UpdatePath = "http://127.0.0.1:" + port + "/guncelleme.zip", ExtractPath = target } };
        UpdateManager.Install(files, save);
        http.Stop();
        Console.WriteLine("Install: oku.txt = {0}, oku.txt.eskisurum = {1}", File.ReadAllText(Path.Combine(target, "oku.txt")), File.ReadAllText(Path.Combine(target, "oku.txt.eskisurum")));

        // Launch: writes updateTetik.txt, starts UpdateTool.exe beside this program and ends this program
        Console.Out.Flush();
        UpdateManager.Launch(new UpdateArguments { UpdateTitle = "POS-SYS Güncelleme", ProductName = ProductName.EPOSSYS, LicenceCode = "KOD", LicencePass = "SIFRE", AppExecutePath = target, ReportFolderPath = Path.Combine(target, "Raporlar") });
        return 1;
    }
}
