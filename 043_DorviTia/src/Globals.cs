/*
 * Holds the process-wide connection settings every web API client in the bridge is built from,
 * plus the response type for the connect call.
 */
using System;
using System.Runtime.InteropServices;

namespace DorviTia
{
    public static class Globals
    {
        public static string WepApiKey { get; set; }

        /// <summary>
        /// Evaluated once, when Globals is first used; a missing or blank setting falls back to the
        /// built-in address.
        /// </summary>
        public static readonly Uri WebServiceAddress = new Uri(Setting("WebServiceAddress") ?? "https://easylink.crmincloud.it");

        /// <summary>
        /// Reads appSettings from this library's own DorviTia.dll.config, not the COM host's config;
        /// null when the file or the key is missing.
        /// </summary>
        private static string Setting(string key)
        {
            var config = System.Configuration.ConfigurationManager.OpenExeConfiguration(typeof(Globals).Assembly.Location);
            var value = config.AppSettings.Settings[key]?.Value;
            // A blank or whitespace value counts as missing too, so the ?? fallback covers an
            // empty key as well.
            return string.IsNullOrWhiteSpace(value) ? null : value;
        }

        public static readonly string ApplicationName = "TSEnterprise";

        public static readonly string WebApiVersion = "latest";
    }

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("8ef47cb7-a96f-4ad5-82ce-4c6ab2c909a6")]
    public class InizializeResponse : IInizializeResponse
    {
        /// <summary>
        /// Carries the auth token when Status is 0.
        /// </summary>
        public string Data { get; set; }
        public int Status { get; set; }
        public string Message { get; set; }
    }
}
