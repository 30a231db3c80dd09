// Stands in for comexp.exe, the outside archiver that BRL.FileService Compress runs:
//   comexp n <archive> <file>                 stores <file> under its bare name in a new zip <archive>
//   comexp -o x <archive> <entry> <dir>\      writes <entry> of <archive> to <dir>\<entry>, overwriting
// Exit code 0 on success, 1 otherwise (the caller checks for the output file).
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;

namespace ComExp
{
    static class Program
    {
        // Paths come with Windows separators; on Unix they become '/'. A stray quote left by an
        // unclosed or escaped quote on the command line is dropped.
        static string Fix(string p)
        {
            p = p.Trim().Trim('"');
            return Path.DirectorySeparatorChar == '/' ? p.Replace('\\', '/') : p;
        }

        static int Main(string[] args)
        {
            try
            {
                if (args.Length >= 3 && args[0] == "n")
                {
                    string archive = Fix(args[1]), file = Fix(args[2]);
                    if (File.Exists(archive)) File.Delete(archive);
                    using (ZipArchive zip = ZipFile.Open(archive, ZipArchiveMode.Create))
                        zip.CreateEntryFromFile(file, Path.GetFileName(file), CompressionLevel.Optimal);
                    return 0;
                }
                if (args.Length >= 5 && args[0] == "-o" && args[1] == "x")
                {
                    string archive = Fix(args[2]), entryName = Fix(args[3]);
                    string dir = Fix(string.Join(" ", args.Skip(4)));
                    using (ZipArchive zip = ZipFile.OpenRead(archive))
                    {
                        ZipArchiveEntry entry = zip.GetEntry(entryName)
                            ?? zip.Entries.FirstOrDefault(e => string.Equals(e.FullName, entryName, StringComparison.OrdinalIgnoreCase));
                        if (entry == null) { Console.Error.WriteLine("no entry " + entryName); return 1; }
                        Directory.CreateDirectory(dir);
                        entry.ExtractToFile(Path.Combine(dir, entryName), true);
                    }
                    return 0;
                }
                Console.Error.WriteLine("usage: comexp n <archive> <file> | comexp -o x <archive> <entry> <dir>\\");
                return 1;
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine(ex.Message);
                return 1;
            }
        }
    }
}
