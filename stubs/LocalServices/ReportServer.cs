// Stand-in (not the product's service) of the report server's "rs" web service that 047_FWBOREPORTSERVICES calls, for
// its example: a SoapListener on 127.0.0.1 that serves only calls whose X-TS-TOKEN header is its token. It keeps a
// repository of folders and files: server_info answers its version and licence, upload_resource stores the file sent
// (creating the folders when asked), get_folder_resource and get_file_resource describe the resource asked,
// delete_resource removes it; a missing resource answers retcod 2.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;

namespace LocalServices
{
    public sealed class ReportServer : IDisposable
    {
        private const string Ns = "http://www.solradex.com/rs";
        private readonly SoapListener listener;
        private readonly string token;
        public string Version = "7.5";
        public string LicenseType = "Commercial";
        /// <summary>The repository by uri: kind ("folder" or the file type), label, description, size in bytes, creation time.</summary>
        public readonly Dictionary<string, string[]> Resources = new Dictionary<string, string[]>();

        public ReportServer(string token)
        {
            this.token = token;
            Resources["/"] = new[] { "folder", "root", "", "0", DateTime.Now.ToString("s") };
            listener = new SoapListener((action, body) =>
            {
                string op = action.Trim('"');
                if (listener.Headers.Last()["X-TS-TOKEN"] != this.token)
                    return SoapListener.Fault("Invalid token");
                return SoapListener.Envelope($"<{op}Response xmlns=\"{Ns}\"><result>{Answer(op, body)}</result></{op}Response>");
            }, "rs");
        }

        public string Address { get { return listener.Address; } }

        private static string Element(string body, string name) =>
            Regex.Match(body, "<(?:\\w+:)?" + name + "[^>]*>([^<]*)</").Groups[1].Value;

        private static string Parent(string uri) => uri.LastIndexOf('/') <= 0 ? "/" : uri.Substring(0, uri.LastIndexOf('/'));

        private string Answer(string op, string body)
        {
            string path = Element(body, "resourcePath");
            string[] resource;
            switch (op)
            {
                case "server_info":
                    return $"<retcod>0</retcod><message/><info><licenseType>{LicenseType}</licenseType><version>{Version}</version></info>";
                case "upload_resource":
                    string folder = "/" + Element(body, "pathToFolder").Trim('/');
                    if (!Resources.ContainsKey(folder) && Element(body, "createFolders") != "true")
                        return $"<retcod>2</retcod><message>folder {folder} not found</message>";
                    for (string f = folder; !Resources.ContainsKey(f); f = Parent(f))
                        Resources[f] = new[] { "folder", f.Substring(f.LastIndexOf('/') + 1), "", "0", DateTime.Now.ToString("s") };
                    string uri = (folder == "/" ? "" : folder) + "/" + Element(body, "name");
                    if (Resources.ContainsKey(uri) && Element(body, "overwrite") != "true")
                        return $"<retcod>3</retcod><message>{uri} exists</message>";
                    Resources[uri] = new[] { Element(body, "fileType"), Element(body, "name"), Element(body, "description"),
                        Convert.FromBase64String(Element(body, "fileData")).Length.ToString(), DateTime.Now.ToString("s") };
                    return $"<retcod>0</retcod><message>{uri} stored</message>";
                case "delete_resource":
                    if (!Resources.Remove(path))
                        return $"<retcod>2</retcod><message>{path} not found</message>";
                    foreach (string inside in Resources.Keys.Where(k => k.StartsWith(path + "/")).ToList())
                        Resources.Remove(inside);
                    return $"<retcod>0</retcod><message>{path} deleted</message>";
                case "get_folder_resource":
                case "get_file_resource":
                    bool isFolder = op == "get_folder_resource";
                    if (!Resources.TryGetValue(path, out resource) || (resource[0] == "folder") != isFolder)
                        return $"<retcod>2</retcod><message>{path} not found</message>";
                    string common = $"<version>1</version><permissionMask>1</permissionMask><creationDate>{resource[4]}</creationDate><updateDate>{resource[4]}</updateDate>"
                        + $"<label>{resource[1]}</label><description>{(isFolder ? Resources.Keys.Count(k => k != path && Parent(k) == path) + " resources" : resource[3] + " bytes " + resource[2])}</description><uri>{path}</uri>";
                    return isFolder ? $"<retcod>0</retcod><message/><folder>{common}</folder>" : $"<retcod>0</retcod><message/><file>{common}<type>{resource[0]}</type></file>";
            }
            return $"<retcod>1</retcod><message>{op} is not served here</message>";
        }

        public void Dispose()
        {
            listener.Dispose();
        }
    }
}
