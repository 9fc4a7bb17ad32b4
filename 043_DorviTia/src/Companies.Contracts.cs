/*
 * Declares the COM-facing contracts for company operations: a service interface whose methods each
 * take an auth token, reply envelopes with Status, Message and Data, and the company record shapes
 * used to create, update and look up companies. Every interface is dual, so COM clients can bind
 * early through the vtable or late by DispId. WebApiCompanyWrap is the only class here; it builds
 * a company record for CreateCompany and is exposed only through IWebApiCompanyWrap. The
 * list-style interfaces offer countRows and GetValue(index) so scripting clients can walk results
 * without .NET generics.
 */
using Newtonsoft.Json.Linq;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;


namespace DorviTia
{
    #region companyInterface
    /// <summary>
    /// DispIds are the numbers that late-bound callers use to reach these methods, so changing an
    /// existing one breaks those callers even if the name stays the same.
    /// </summary>
    [ComVisible(true)]
    [Guid("352e4121-8637-49e2-924b-1d2b4aef729c")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ICompanies
    {
        [DispId(1)]
        ICompanyResponse CreateCompany(string authToken, IWebApiCompanyWrap company);

        [DispId(2)]
        IFindCompanyResponse FindCompanyIdsByExternalReference(string authToken, string externalReference);

        [DispId(4)]
        ICompanyResponse UpdateCompany(string authToken, IWebApiCompanyUpdateWrap company);

        /// <summary>
        /// GetCompany returns the record itself rather than an envelope, so it has no Status or
        /// Message to report a failure.
        /// </summary>
        [DispId(6)]
        IWebApiCompanyUpdateWrap GetCompany(string authToken, double id);

        /// <summary>
        /// DeleteCompany reports its outcome only as a bool, with no message.
        /// </summary>
        [DispId(7)]
        bool DeleteCompany(string authToken, double id);

        [DispId(8)]
        IListCompaniesLookup GetAllCompaniesModifiedSince(string authToken, DateTime from);

        [DispId(9)]
        IListCompaniesLookup GetNotMappedCompanies(string authToken);
    }
    #endregion companyInterface
      
    /// <summary>
    /// Data is a double, the same numeric type that GetCompany and DeleteCompany use for a company
    /// id.
    /// </summary>
    [ComVisible(true)]
    [Guid("47a5dd3a-98ad-41b8-82d6-f8dc01b9349c")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ICompanyResponse
    {
        [DispId(1)]
        int Status { get; set; }

        [DispId(2)]
        string Message { get; set; }
        [DispId(3)]
        double Data { get; set; }        
    }

    /// <summary>
    /// Data is a non-generic IEnumerable, a type that COM can marshal as an enumerator for script
    /// loops.
    /// </summary>
    [ComVisible(true)]
    [Guid("e7383bb1-6a97-4a0b-b6db-cb2a1f86166f")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IFindCompanyResponse
    {
        [DispId(1)]
        int Status { get; set; }

        [DispId(2)]
        string Message { get; set; }

        [DispId(3)]
        IEnumerable Data { get; set; }
    }

    /// <summary>
    /// Has the same members as IWebApiCompanyWrap, but DispIds 17 and 18 are swapped:
    /// taxIdentificationNumber is 17 here and 18 there, and externalReferences is the reverse, so
    /// callers that bind by DispId must not treat the two interfaces as interchangeable.
    /// </summary>
    [ComVisible(true)]
    [Guid("53da75e5-c2f3-402b-888a-8e8b8311e6f4")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IWebApiCompanyUpdateWrap
    {        
        [DispId(1)]
        string companyName { get; set; }

        [DispId(2)]
        string code { get; set; }

        [DispId(3)]
        string address { get; set; }

        [DispId(4)]
        string city { get; set; }

        [DispId(5)]
        string province { get; set; }

        [DispId(6)]
        string region { get; set; }

        [DispId(7)]
        string state { get; set; }

        [DispId(8)]
        string zipCode { get; set; }

        [DispId(9)]
        string vatId { get; set; }

        [DispId(10)]
        string phones { get; set; }

        [DispId(11)]
        string mobilePhone { get; set; }

        [DispId(12)]
        string fax { get; set; }

        [DispId(13)]
        string emails { get; set; }

        [DispId(14)]
        string webSite { get; set; }

        /// <summary>
        /// Declared as a non-generic IEnumerable, the same type that
        /// IListSalesPerson.GetSalesPersonEnumerable returns.
        /// </summary>
        [DispId(15)]
        IEnumerable salesPersons { get; set; }

        [DispId(16)]
        double id { get; set; }

        [DispId(17)]
        string taxIdentificationNumber { get; set; }

        /// <summary>
        /// Declared as IEnumerable, the same type that
        /// IListExternalReference.GetExternalReferenceEnumerable returns.
        /// </summary>
        [DispId(18)]
        IEnumerable externalReferences { get; set; }     
    }

    [ComVisible(true)]
    [Guid("9632340a-e2e7-469c-a9b8-d2d0c346ca55")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IWebApiCompanyWrap
    {
        [DispId(1)]
        string companyName { get; set; }

        [DispId(2)]
        string code { get; set; }

        [DispId(3)]
        string address { get; set; }

        [DispId(4)]
        string city { get; set; }

        [DispId(5)]
        string province { get; set; }

        [DispId(6)]
        string region { get; set; }

        [DispId(7)]
        string state { get; set; }

        [DispId(8)]
        string zipCode { get; set; }

        [DispId(9)]
        string vatId { get; set; }

        [DispId(10)]
        string phones { get; set; }

        [DispId(11)]
        string mobilePhone { get; set; }

        [DispId(12)]
        string fax { get; set; }

        [DispId(13)]
        string emails { get; set; }

        [DispId(14)]
        string webSite { get; set; }

        [DispId(15)]
        IEnumerable salesPersons { get; set; }

        [DispId(16)]
        double id { get; set; }

        [DispId(17)]
        IEnumerable externalReferences { get; set; }

        [DispId(18)]
        string taxIdentificationNumber { get; set; }
    }

    /// <summary>
    /// ClassInterfaceType.None hides the class's own members from COM, so clients see only
    /// IWebApiCompanyWrap and its DispIds, and any member added only to the class stays invisible
    /// to them.
    /// </summary>
    [ComVisible(true)]
    [Guid("a7b13d52-8336-4c1f-a880-9c1745c72470")]
    [ClassInterface(ClassInterfaceType.None)]
    public class WebApiCompanyWrap : IWebApiCompanyWrap
    {
        public string companyName { get; set;  }
        public string code { get; set;  }
        public string address { get; set;  }
        public string city { get; set;  }
        public string province { get; set;  }
        public string region { get; set;  }
        public string state { get; set;  }
        public string zipCode { get; set; }
        public string vatId { get; set; }
        public string phones { get; set; }
        public string mobilePhone { get; set;  }
        public string fax { get; set;  }
        public string emails { get; set;  }
        public string webSite { get; set;  }
        public IEnumerable salesPersons { get; set; }
        public double id { get; set;  }
        public IEnumerable externalReferences { get; set;  }
        public string taxIdentificationNumber { get; set;  }
    }

    /// <summary>
    /// A list of user account strings that can be filled with Add; callers read it by index with
    /// countRows as the bound, or take it whole as an enumerable.
    /// </summary>
    [ComVisible(true)]
    [Guid("ace7e3f7-1cad-486e-bccb-0d614daabba5")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IListSalesPerson
    {
        [DispId(1)]
        string GetValue(int index);

        [DispId(2)]
        int countRows();

        [DispId(3)]
        void Add(string userAccount);

        [DispId(4)]
        IEnumerable GetSalesPersonEnumerable();
    }
         
    /// <summary>
    /// Same pattern as IListSalesPerson, but its items are IWebApiExternalReference type/value
    /// pairs instead of strings.
    /// </summary>
    [ComVisible(true)]
    [Guid("7878f64e-33e5-4a15-a4ee-40e8ea8088cf")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IListExternalReference
    {
        [DispId(1)]
        IWebApiExternalReference GetValue(int index);

        [DispId(2)]
        int countRows();

        [DispId(3)]
        void Add(IWebApiExternalReference externalReference);

        [DispId(4)]
        IEnumerable GetExternalReferenceEnumerable();
    }        

    /// <summary>
    /// A smaller company row holding name, code, vatId, id and lastModifiedDate; it is the item
    /// type of IListCompaniesLookup.
    /// </summary>
    [ComVisible(true)]
    [Guid("0ec0de0a-d3e8-4235-ab42-bc94aa9b02f4")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IWebApiCompanyLookupWrap
    {
        [DispId(1)]
        string companyName { get; set; }
               

        [DispId(2)]
        string code { get; set; }

        [DispId(3)]
        string vatId { get; set; }

        [DispId(4)]
        double id { get; set; }

        [DispId(5)]
        DateTime lastModifiedDate { get; set; }
    }

    /// <summary>
    /// Read-only from COM, since it has no Add; the GetAllCompaniesModifiedSince and
    /// GetNotMappedCompanies methods return it.
    /// </summary>
    [ComVisible(true)]
    [Guid("06dfd7a6-f192-4674-ac48-f725ebbc931d")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IListCompaniesLookup
    {
        [DispId(1)]
        IWebApiCompanyLookupWrap GetValue(int index);

        [DispId(2)]
        int countRows();
    }    

    #region externalReferenceInterface

    /// <summary>
    /// An external reference is a pair of free strings, type and value.
    /// </summary>
    [ComVisible(true)]
    [Guid("a47877bb-a051-4a12-ad35-19fbeebc54a9")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IWebApiExternalReference
    {
        [DispId(1)]
        string type { get; set; }

        [DispId(2)]
        string value { get; set; }
    }

    #endregion externalReferenceInterface
}
