using System;
using System.IO;
using System.Linq;
using System.Threading;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.IO;
using SolraDex.AlyCE.UI.Common.IO;
using Xunit;
using WinForms = System.Windows.Forms;

namespace Utilities.Tests
{
    /// <summary>
    /// 138 through FrameworkServices.FileSystem (which loads it by name) on a folder made here, and
    /// 162's dialogs, opened under Xvfb.
    /// </summary>
    public class FileSystemTests : IDisposable
    {
        private readonly string _root = Path.Combine(Path.GetTempPath(), "k4io_" + Guid.NewGuid().ToString("N"));

        public FileSystemTests()
        {
            Directory.CreateDirectory(_root);
        }

        public void Dispose()
        {
            Directory.Delete(_root, true);
        }

        [Fact]
        public void FileSystem_CopiesMovesFindsAndDeletesFiles()
        {
            var fs = FrameworkServices.FileSystem;
            var folder = fs.CreateFolderFromPath(Path.Combine(_root, "docs"), "");
            Assert.True(folder.FolderExists);

            var a = fs.OpenFileFromFolder(FileType.Text, folder, "a.txt", OpenFileMode.Write, "", true, false);
            File.WriteAllText(a.ServerAbsolutePath, "riga 1");
            Assert.Equal(6, a.FileSize);
            Assert.Equal("txt", a.FileExtension());

            var b = fs.GetFileFromFolder(FileType.File, folder, "b.txt");
            Assert.True(fs.CopyFile(a, b));
            Assert.True(fs.FileExistsFromFolder(folder, "b.txt"));
            Assert.Equal("riga 1", File.ReadAllText(b.ServerAbsolutePath));
            // b exists and is not to be overwritten: the silent copy fails.
            Assert.False(fs.CopyFile(a, b));

            var c = fs.GetFileFromFolder(FileType.File, folder, "c.txt");
            Assert.True(fs.MoveFile(b, c));
            Assert.Equal(new[] { "a.txt", "c.txt" }, folder.GetFileNames());
            Assert.Equal(new[] { "a.txt" }, folder.GetFileNames("a*"));

            Assert.True(fs.DeleteFile(c));
            Assert.False(fs.DeleteFile(c));
            Assert.Throws<Exception>(() => fs.DeleteFile(c, false));
            Assert.Equal(1, folder.FilesCount());

            Assert.True(fs.DeleteFolderFromPath(folder.Path, ""));
            Assert.False(Directory.Exists(Path.Combine(_root, "docs")));
        }

        [Fact]
        public void FileSystem_TempAndUniqueNames_AreNew()
        {
            var fs = FrameworkServices.FileSystem;

            var first = fs.GetTempName("csv");
            Assert.EndsWith(".csv", first);
            Assert.NotEqual(first, fs.GetTempName("csv"));
            Assert.NotEqual(fs.GetUniqueName(), fs.GetUniqueName());
            Assert.Throws<ArgumentException>(() => fs.CreateResource<IResource>());
            Assert.IsAssignableFrom<IFileZIP>(fs.CreateResource<IFileZIP>());
        }

        [Fact]
        public void ZipAndXmlFiles_AreWrittenAndReadBack()
        {
            var fs = FrameworkServices.FileSystem;
            var folder = fs.CreateFolderFromPath(Path.Combine(_root, "zip"), "");
            var text = fs.OpenFileFromFolder(FileType.File, folder, "dati.txt", OpenFileMode.Write, "", true, false);
            File.WriteAllText(text.ServerAbsolutePath, "contenuto");

            var zip = fs.CreateResource<IFileZIP>();
            zip.InitializeFromFolder(folder, "archivio.zip");
            zip.AddFile(text);
            Assert.True(zip.IsValid());
            var extracted = zip.ExtractFile("dati.txt", fs.CreateFolderFromPath(Path.Combine(_root, "out"), ""));
            Assert.Equal("contenuto", File.ReadAllText(extracted.ServerAbsolutePath));
            Assert.Null(zip.ExtractFile("manca.txt"));

            var xml = fs.CreateResource<IFileXML>();
            xml.InitializeFromFolder(folder, "conf.xml");
            xml.OpenForWrite(true, true);
            xml.WriteStartDocument();
            xml.WriteStartElement("conf");
            xml.WriteAttributeString("ditta", "1");
            xml.WriteElementString("nome", "ACME");
            xml.WriteEndElement();
            xml.WriteEndDocument();
            xml.Close();

            xml.OpenForRead();
            Assert.Equal(XmlNodeType.Element, xml.MoveToContent());
            Assert.Equal("conf", xml.NodeName);
            Assert.Equal("1", xml.GetAttributeByName("ditta"));
            xml.ReadStartElement("conf");
            Assert.Equal("ACME", xml.ReadElementString("nome"));
            xml.Close();
        }

        [Fact]
        public void Dialogs_OpenUnderXvfb_AndGiveTheChosenFile()
        {
            File.WriteAllText(Path.Combine(_root, "scelto.txt"), "x");
            var open = new DialogOpenFile { Title = "Apri documento", DefaultDirectory = _root, DefaultFileName = "scelto.txt" };
            var openResult = ShowAndClose(() => open.ShowDialog(FileType.Text), "Apri documento", WinForms.DialogResult.OK);
            Assert.Equal(UserAction.Ok, openResult);
            Assert.Equal(Path.Combine(_root, "scelto.txt"), open.File.CompleteFileName);

            var cancelled = new DialogOpenFile { Title = "Annulla" };
            Assert.Equal(UserAction.Cancel, ShowAndClose(() => cancelled.ShowDialog(FileType.File), "Annulla", WinForms.DialogResult.Cancel));
            Assert.Null(cancelled.File);

            var folder = new DialogFolder { Title = "Scegli la cartella", DefaultDirectory = _root };
            Assert.Equal(UserAction.Ok, ShowAndClose(() => folder.ShowDialog(), "Scegli la cartella", WinForms.DialogResult.OK));
            Assert.Equal(_root, folder.Folder.Path);
        }

        private static System.Collections.Generic.IEnumerable<WinForms.Control> Controls(WinForms.Control parent)
        {
            foreach (WinForms.Control control in parent.Controls)
            {
                yield return control;
                foreach (var inner in Controls(control)) yield return inner;
            }
        }

        /// <summary>
        /// Shows the dialog on an STA thread and, once its window is open, closes it with the result.
        /// </summary>
        private static UserAction ShowAndClose(Func<UserAction> show, string title, WinForms.DialogResult result)
        {
            UserAction action = UserAction.Abort;
            Exception error = null;
            var seen = false;
            var thread = new Thread(() =>
            {
                var timer = new WinForms.Timer { Interval = 200 };
                timer.Tick += (s, e) =>
                {
                    var form = WinForms.Application.OpenForms.Cast<WinForms.Form>().FirstOrDefault(f => f.Text == title || Controls(f).Any(c => c.Text == title));
                    if (form == null) return;
                    seen = true;
                    timer.Stop();
                    var accept = result == WinForms.DialogResult.OK ? Controls(form).OfType<WinForms.Button>().FirstOrDefault(b => b.Text.Replace("&", "") == "Open" || b.Text == "OK") : null;
                    if (accept != null) accept.PerformClick();
                    else form.DialogResult = result;
                };
                timer.Start();
                try { action = show(); }
                catch (Exception e) { error = e; }
                timer.Dispose();
            });
            thread.SetApartmentState(ApartmentState.STA);
            thread.Start();
            Assert.True(thread.Join(TimeSpan.FromSeconds(30)), "the dialog did not close");
            Assert.Null(error);
            Assert.True(seen, "the dialog window did not open");
            return action;
        }
    }
}
