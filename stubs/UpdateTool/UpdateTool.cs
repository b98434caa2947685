// Stand-in for UpdateTool.exe, the maker's updater that ELisansExtensions.UpdateManager.Launch starts
// (not to be had here). It takes Launch's arguments - "title" "licence code" "licence password" product
// "application path" "report folder" - and records the request in UpdateTool.log in the current folder (where Launch writes updateTetik.txt); it installs
// nothing (the licence service stand-in offers no updates).
using System;
using System.IO;

static class UpdateTool
{
    static int Main(string[] args)
    {
        if (args.Length != 6)
        {
            Console.Error.WriteLine("usage: UpdateTool \"title\" \"code\" \"password\" product \"appPath\" \"reportFolder\"");
            return 2;
        }
        var line = string.Format("{0:s} title={1} product={2} app={3} reports={4}", DateTime.Now, args[0], args[3], args[4], args[5]);
        File.AppendAllText("UpdateTool.log", line + Environment.NewLine);
        Console.WriteLine(line);
        return 0;
    }
}
