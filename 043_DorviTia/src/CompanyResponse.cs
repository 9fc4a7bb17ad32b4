/*
 * Defines the COM-visible data classes that the company and user methods return or take. These are
 * response envelopes with Status, Message and Data, flat wrappers whose property names match the
 * web API's JSON fields, and list classes that hand items to COM callers by count and index.
 * ConnectedByGlobalCredentialsContext is the one non-data class: it creates a web API client from
 * an auth token and the Globals settings, and the Companies methods construct one per call inside
 * a using block. The list classes wrap a generic List and expose countRows plus GetValue so a
 * caller can loop over them by position.
 */
using System;
using System.Runtime.InteropServices;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using SolraDex.EasyCRM.EasyLink.Contracts;
using static SolraDex.EasyCRM.EasyLink.Implementors.WebApi;
using SolraDex.EasyCRM.EasyLink.Utils;
using System.Collections.Generic;
using System.Linq;
using System.Net.Http;
using SolraDex.EasyCRM.EasyLink.Contracts.Users;
using System.Collections;
using SolraDex.EasyCRM.EasyLink.Contracts.Proxies;

namespace DorviTia
{
    //Companies
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("bf1a36ce-b6ec-4d34-b000-795579050c32")]
    public class CompanyResponse : ICompanyResponse
    {
        /// <summary>
        /// Set by Companies to 0 on success, 1 when an exception was caught (with its text in
        /// Message), and 2 when the API returned a non-positive id.
        /// </summary>
        public int Status { get; set; }
        public string Message { get; set; }
        /// <summary>
        /// Holds the company id as a double; a long id converts exactly up to 2^53.
        /// </summary>
        public double Data { get; set; }
    }

    public class ConnectedByGlobalCredentialsContext : IDisposable
    {
        public ConnectedByGlobalCredentialsContext(string authToken)
        {
            // The client is created here, so any exception from the factory is thrown by the
            // constructor itself. In CreateCompany, UpdateCompany and
            // FindCompanyIdsByExternalReference it lands in their catch and becomes Status 1.
            this.Client = DefaultClientFactory.ConnectByApiKey(Globals.WebServiceAddress, Globals.ApplicationName, Globals.WebApiVersion, authToken);
        }

        public IWebApiClient Client { get; }

        public void Dispose()
        {
        }
    }
    [ComVisible(true)]
    [Guid("e0016f6b-16ae-481e-8e40-a81372c2bd63")]
    [ClassInterface(ClassInterfaceType.None)]
    public class FindCompanyResponse : IFindCompanyResponse
    {
        public int Status { get; set; }
        public string Message { get; set; }
        /// <summary>
        /// Set to a List&lt;long&gt; of ids by FindCompanyIdsByExternalReference; the non-generic
        /// IEnumerable type lets COM enumerate it, since generic types are not COM-visible.
        /// </summary>
        public System.Collections.IEnumerable Data { get; set; }
    }
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("ac6d1639-c908-468d-b2ab-4b42caf181a1")]
    public class WebApiCompanyLookupWrap : IWebApiCompanyLookupWrap
    {
        /// <summary>
        /// These five properties line up with the select list both paging methods in Companies send
        /// to the API.
        /// </summary>
        public string companyName { get; set; }
        public string code { get; set; }
        public string vatId { get; set; }
        public double id { get; set; }
        public DateTime lastModifiedDate { get; set; }
    }
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("f928a1b5-a51b-4f6c-83c0-6104e8250bad")]
    public class ListCompaniesLookup : IListCompaniesLookup
    {
        /// <summary>
        /// Holds the caller's list itself rather than a copy, so items added to that list later
        /// also appear here.
        /// </summary>
        private List<IWebApiCompanyLookupWrap> companies;
        internal ListCompaniesLookup(List<IWebApiCompanyLookupWrap> _companies)
        {
            this.companies = _companies;
        }
        /// <summary>
        /// Enumerable.Count() on a List returns its Count property without enumerating.
        /// </summary>
        public int countRows()
        {
            return this.companies.Count();
        }
        /// <summary>
        /// index is zero-based from 0 to countRows()-1; anything else makes the List indexer throw
        /// ArgumentOutOfRangeException.
        /// </summary>
        public IWebApiCompanyLookupWrap GetValue(int index)
        {
            return this.companies[index];
        }
    }

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("4a6cef2d-b7c5-4ba7-bbd3-50c53f885b91")]
    public class WebApiCompanyUpdateWrap : IWebApiCompanyUpdateWrap
    {
        /// <summary>
        /// The parameterless constructor lets COM callers and Json.NET create an instance and fill
        /// properties one by one.
        /// </summary>
        public WebApiCompanyUpdateWrap()
        {
        }
        /// <summary>
        /// Copies a fixed set of fields from the API JSON by name; salesPersons and
        /// externalReferences are not read, so they stay null after this constructor.
        /// </summary>
        public WebApiCompanyUpdateWrap(JObject companyJson)
        {
            this.id = companyJson.Value<double>("id");
            this.companyName = companyJson.Value<string>("companyName");
            this.address = companyJson.Value<string>("address");
            this.city = companyJson.Value<string>("city");
            this.province = companyJson.Value<string>("province");
            this.region = companyJson.Value<string>("region");
            this.state = companyJson.Value<string>("state");
            this.zipCode = companyJson.Value<string>("zipCode");
            this.vatId = companyJson.Value<string>("vatId");
            this.phones = companyJson.Value<string>("phones");
            this.mobilePhone = companyJson.Value<string>("mobilePhone");
            this.fax = companyJson.Value<string>("fax");
            this.emails = companyJson.Value<string>("emails");
            this.webSite = companyJson.Value<string>("webSite");
            this.code = companyJson.Value<string>("code");
            this.taxIdentificationNumber = companyJson.Value<string>("taxIdentificationNumber");
        }
        public string companyName { get; set; }
        public string address { get; set; }
        public string city { get; set; }
        public string province { get; set; }
        public string region { get; set; }
        public string state { get; set; }
        public string zipCode { get; set; }
        public string vatId { get; set; }
        public string phones { get; set; }
        public string mobilePhone { get; set; }
        public string fax { get; set; }
        public string emails { get; set; }
        public string webSite { get; set; }
        /// <summary>
        /// Typed as the non-generic IEnumerable so it can take the sequence returned by
        /// ListSalesPerson.GetSalesPersonEnumerable.
        /// </summary>
        public IEnumerable salesPersons { get; set; }
        public string code { get; set; }
        public double id { get; set; }
        public string taxIdentificationNumber { get; set; }
        public IEnumerable externalReferences { get; set; }
    }
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("cda2e5d9-df4f-42a9-bb75-396e0a547fc5")]
    public class WebApiExternalReference : IWebApiExternalReference
    {
        public string type { get; set; }
        public string value { get; set; }
    }

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("829206c3-958e-4a8e-a5ee-07ca925bb0e5")]
    public class ListExternalReference : IListExternalReference
    {
        private List<IWebApiExternalReference> externalReferences;

        /// <summary>
        /// The list is created on the first Add, so countRows, GetExternalReferenceEnumerable and
        /// GetValue need at least one Add beforehand.
        /// </summary>
        public void Add(IWebApiExternalReference externalReference)
        {
            if (externalReferences == null)
            {
                externalReferences = new List<IWebApiExternalReference>();
            }
            externalReferences.Add(externalReference);
        }

        public int countRows()
        {
            return this.externalReferences.Count();
        }

        public IEnumerable GetExternalReferenceEnumerable()
        {
            return this.externalReferences.AsEnumerable();
        }

        public IWebApiExternalReference GetValue(int index)
        {
            return this.externalReferences[index];
        }
    }

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("468e0c6a-57dc-443d-b3e0-331f7353d31c")]
    public class ListSalesPerson : IListSalesPerson
    {
        private List<string> salesPerson;
        public void Add(string userAccount)
        {
            if (salesPerson == null)
            {
                salesPerson = new List<string>();
            }
            salesPerson.Add(userAccount);
        }

        public int countRows()
        {
            return this.salesPerson.Count();
        }

        /// <summary>
        /// Unlike countRows, this creates the empty list when nothing has been added, so a wrap
        /// with no sales persons can still be given an empty sequence.
        /// </summary>
        public IEnumerable GetSalesPersonEnumerable()
        {
            if (salesPerson == null)
            {
                salesPerson = new List<string>();
            }
            return this.salesPerson.AsEnumerable();
        }

        public string GetValue(int index)
        {
            return this.salesPerson[index];
        }
    }

    

    //Utenti
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("ad826633-78d4-4234-9415-85eb4732003d")]
    public class UserResponse : IUserResponse
    {
        public int Status { get; set; }
        public string Message { get; set; }
        public IListUsers Data { get; set; }
    }
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("a4fa0d46-6257-45a1-9537-a451d2784e3f")]
    public class ListUsers : IListUsers
    {
        private List<IWebApiUserWrap> users;
        internal ListUsers(List<IWebApiUserWrap> _users)
        {
            this.users = _users;
        }
        /// <summary>
        /// This constructor leaves users unset, so countRows and GetValue work only on instances
        /// built with a list.
        /// </summary>
        internal ListUsers()
        { }
        public int countRows()
        {
            return this.users.Count();
        }
        public IWebApiUserWrap GetValue(int index)
        {
            return this.users[index];
        }
    }
}
