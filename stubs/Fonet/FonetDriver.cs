// Stand-in for FO.NET's FonetDriver (not served by NuGet), written from its caller 062_VALLARIX:
// Make() and Render(foFile, pdfFile). It hands the rendering of the XSL-FO file to Debian's Apache FOP
// (`fop -fo in.fo -pdf out.pdf`); the FOP_COMMAND environment variable may name another fop launcher.
using System;
using System.Diagnostics;
using System.IO;

namespace Fonet
{
    public class FonetDriver
    {
        public static FonetDriver Make()
        {
            return new FonetDriver();
        }

        /// <summary>Renders the XSL-FO file foFile into the PDF file pdfFile.</summary>
        public void Render(string foFile, string pdfFile)
        {
            var psi = new ProcessStartInfo
            {
                FileName = Environment.GetEnvironmentVariable("FOP_COMMAND") ?? "fop",
                Arguments = "-q -fo \"" + foFile + "\" -pdf \"" + pdfFile + "\"",
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true,
                CreateNoWindow = true
            };
            using (var process = Process.Start(psi))
            {
                var stdout = process.StandardOutput.ReadToEndAsync();
                string stderr = process.StandardError.ReadToEnd();
                process.WaitForExit();
                stdout.Wait();
                if (process.ExitCode != 0 || !File.Exists(pdfFile) || new FileInfo(pdfFile).Length == 0)
                    throw new InvalidOperationException("FO rendering failed (exit code " + process.ExitCode + "): " + stderr.Trim());
            }
        }
    }
}
