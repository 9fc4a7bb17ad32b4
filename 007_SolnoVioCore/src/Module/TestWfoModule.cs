/*
 * Nancy module under /wfo whose /test route returns "OK:" and the current UTC time in invariant
 * culture.
 */
using System;
using System.Globalization;
using Nancy;
using WebApiNancyExtensions;

namespace SolnoVio.Core.Module
{
    public class TestWfoModule : SecureModule
    {
        public TestWfoModule() : base("/wfo")
        {
            Get["/test"] = args => string.Format("OK: {0}", Convert.ToString(DateTime.UtcNow, CultureInfo.InvariantCulture));
        }
    }
}
