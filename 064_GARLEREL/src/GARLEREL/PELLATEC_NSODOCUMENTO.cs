/*
 * Holds one document's fields for COM callers: a date, number, endpoint id, content and hub id,
 * plus a second date, number and endpoint id under the "_sost" names. The class exposes no
 * interface of its own (ClassInterfaceType.None), so COM clients reach these properties only
 * through _ICLS_NSODOCUMENTO. Dates start at the Unix epoch in UTC rather than DateTime.MinValue.
 * String fields start as "". Every string property except Content turns a null backing value into
 * "" on read.
 */
using System;
using System.Runtime.InteropServices;
using RestSharp;

namespace GARLEREL
{
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class PELLATEC_NSODOCUMENTO : _ICLS_NSODOCUMENTO
    {


        //set default
        DateTime filedocdata = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);
        string filedocnum = "";
        string endpointid = "";
        /// <summary>
        /// The auto-property has no initializer, so it holds null until Content is set.
        /// </summary>
        private string content { get; set; }
        string hubid = "";

        DateTime filedocdata_sost = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);
        string filedocnum_sost = "";
        string endpointid_sost = "";

        public DateTime FileDocData 
        {
            get
            { return filedocdata; }
            set
            { filedocdata = value; }
        }

        public string FileDocNum
        {
            get
            {
                // If a caller stores null, the getter returns "" instead. Setting null and then
                // reading gives "", not null.
                if (filedocnum == null)
                    return string.Empty;
                else
                    return filedocnum;
            }
            set
            { filedocnum = value; }
        }

        public string EndPointId
        {
            get
            {
                if (endpointid == null)
                    return string.Empty;
                else
                    return endpointid;
            }
            set
            { endpointid = value; }
        }

        public string Content
        {
            // Content has no null guard, unlike the other string properties, so an unset or null
            // value reads back as null.
            get
            { return content; }
            set
            { content = value; }
        }

        public string HubId
        {
            get
            {
                if (hubid == null)
                    return string.Empty;
                else
                    return hubid;
            }
            set
            { hubid = value; }
        }

        public DateTime FileDocData_sost
        {
            get
            { return filedocdata_sost; }
            set
            { filedocdata_sost = value; }
        }

        public string FileDocNum_sost
        {
            get
            {
                if (filedocnum_sost == null)
                    return string.Empty;
                else
                    return filedocnum_sost;
            }
            set
            { filedocnum_sost = value; }
        }

        public string EndPointId_sost
        {
            get
            {
                if (endpointid_sost == null)
                    return string.Empty;
                else
                    return endpointid_sost;
            }
            set
            { endpointid_sost = value; }
        }
    }
}
