using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using BrasaFen;

namespace Converter.Tests
{
    /// <summary>
    /// Runs MilestonesProfessional.exe under mono as its own process, with HOME in a fresh folder so that
    /// the settings it reads (the Mono registry) are the ones the test writes there.
    /// </summary>
    internal sealed class ConverterRun : IDisposable
    {
        public ConverterRun()
        {
            Folder = Path.Combine(Path.GetTempPath(), "converter-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Folder);
        }

        public string Folder { get; }

        public string Output => Path.Combine(Folder, "out.xml");

        public static string Xer => Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "two-projects.xer");

        private string SettingsFile => Path.Combine(Folder, ".mono", "registry", "CurrentUser", "software",
            "vb and vba program settings", "milestones", "cyvovex", "values.xml");

        /// <summary>Writes FileConverterIn/Out, XERtoXML and FileConverterInXERProjID as GetSetting reads them.</summary>
        public void WriteSettings(string input, string xerToXml, string projectId)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(SettingsFile));
            new XElement("values",
                Value("FileConverterIn", input),
                Value("FileConverterOut", Output),
                Value("XERtoXML", xerToXml),
                Value("FileConverterInXERProjID", projectId)).Save(SettingsFile);
        }

        public string Setting(string name) =>
            XElement.Load(SettingsFile).Elements("value").Where(v => (string)v.Attribute("name") == name).Select(v => v.Value).FirstOrDefault();

        public Process Start()
        {
            var start = new ProcessStartInfo("mono", "\"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MilestonesProfessional.exe") + "\"")
            {
                UseShellExecute = false,
                WorkingDirectory = Folder,
            };
            start.EnvironmentVariables["HOME"] = Folder;
            start.EnvironmentVariables["MONO_IOMAP"] = "all";
            return Process.Start(start);
        }

        /// <summary>Runs the converter to its end and reads the PMXML it wrote with 008's ReadP6Xml.</summary>
        public MPCP6Xml.P6Project Convert(string xerToXml, string projectId)
        {
            WriteSettings(Xer, xerToXml, projectId);
            using (Process process = Start())
            {
                if (!process.WaitForExit(60000))
                {
                    process.Kill();
                    throw new TimeoutException("The converter did not end (a message box?)");
                }
            }
            return MPCP6Xml.ReadP6Xml(Output);
        }

        /// <summary>Runs xdotool (30 s at most) on the display in $DISPLAY and returns what it printed.</summary>
        public static string XDoTool(string arguments)
        {
            var start = new ProcessStartInfo("timeout", "30 xdotool " + arguments) { UseShellExecute = false, RedirectStandardOutput = true };
            using (Process process = Process.Start(start))
            {
                string output = process.StandardOutput.ReadToEnd();
                process.WaitForExit();
                return output.Trim();
            }
        }

        public void Dispose()
        {
            try { Directory.Delete(Folder, true); } catch (IOException) { }
        }

        private static XElement Value(string name, string value) =>
            new XElement("value", new XAttribute("name", name), new XAttribute("type", "string"), value);
    }
}
