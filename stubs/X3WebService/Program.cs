// Starts the stand-in of the ERP web service (see X3Server.cs) for manual runs:
//   X3WebService.exe DATAFOLDER [PORT] [CONTEXTNAME]
// With a context name it also saves a connection context of that name pointing at itself in the
// X3 client's saved context file (AdxCnx.cfg under the application data folder), replacing a
// context of the same name, so the sign-in dialog offers it.
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading;

namespace X3WebService
{
    static class Program
    {
        static void Main(string[] args)
        {
            var server = new X3Server(args[0], args.Length > 1 ? int.Parse(args[1]) : 0);
            if (args.Length > 2)
                SaveContext(args[2], server.Port);
            Console.WriteLine("X3 web service stand-in at http://127.0.0.1:" + server.Port + "/adxwsvc/services/CAdxWebServiceXmlCC");
            Thread.Sleep(Timeout.Infinite);
        }

        static void SaveContext(string name, int port)
        {
            // The file name as the client forms it (backslashes: run with MONO_IOMAP=all).
            string file = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + @"\Sage\Safe X3 Client\V1\AdxCnx.cfg";
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            // ALIAS#SQLSERVER#PORT#TEXTE#PORTWAS#...#NUM#NOM#USER#...#APPHOST#NUM#SERVER#NUM#NUM#...#LANGUAGE#NUM#...#VERSION
            string[] fields = Enumerable.Repeat("", 32).ToArray();
            fields[0] = fields[12] = name;
            fields[1] = fields[17] = fields[19] = "127.0.0.1";
            fields[2] = "1801";
            fields[4] = port.ToString();
            fields[11] = fields[18] = fields[20] = fields[21] = fields[27] = "1";
            fields[26] = "ENG";
            var lines = File.Exists(file) ? File.ReadAllLines(file, Encoding.Unicode).Where(l => l.Split('#').ElementAtOrDefault(12) != name).ToList() : new System.Collections.Generic.List<string>();
            lines.Add(string.Join("#", fields) + "#");
            File.WriteAllLines(file, lines, Encoding.Unicode);
        }
    }
}
