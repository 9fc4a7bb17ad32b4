/*
 * Defines the VerifyStatus bus response, deserialized from a ContractDataResponse root and exposed
 * to COM through its interfaces. It carries a status, the registry codes found and an optional
 * error. The constructor creates Status and RegistryStatus, so both are non-null after
 * deserialization even when absent from the XML, while Error stays null unless the response
 * carries it.
 */
using System.Xml.Serialization;
using System.ComponentModel;
using System;
using System.Runtime.InteropServices;

namespace SolraDex.Alyante.TSIDclient
{
	[ComVisible(true)]
	[Guid("1ed7fd9d-d680-4d77-8655-e239d738342e")]
	[ClassInterface(ClassInterfaceType.None)]
	[ProgId("Solradex.Alyante.TSIDclient")]
	[XmlRootAttribute(ElementName="ContractDataResponse")]
	public class VerifyStatusOutcome : IMessageOutcome, IVerifyStatusOutcome
	{
		public VerifyStatusOutcome()
		{
			this.Status = new VerifyStatusOutcomeStatus();
			this.RegistryStatus = new VerifyStatusOutcomeRegistryStatus();
		}

		#region [ XmlElement ]
		public VerifyStatusOutcomeStatus Status
		{
			get; set;
		}

		/// <summary>
		/// IsNullable makes a null value serialize as an element marked xsi:nil instead of being
		/// omitted. An incoming nil element sets the property to null, replacing the instance the
		/// constructor made.
		/// </summary>
		[XmlElement(IsNullable=true)]
		public VerifyStatusOutcomeRegistryStatus RegistryStatus
		{
			get; set;
		}
	
		[XmlElement(IsNullable=true)]
		public VerifyStatusOutcomeError Error
		{
			get;set;
		}

		
		#endregion
	}

    /// <summary>
    /// Shares IVerifyStatusOutcomeStatus with SendMessageOutcomeStatus, so COM clients read both
    /// kinds of status through one interface.
    /// </summary>
    [ComVisible(true)]
    [Guid("8028063b-c047-4f7b-8e4e-4a83392d50de")]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("Solradex.Alyante.TSIDclient")]
    public class VerifyStatusOutcomeStatus : IVerifyStatusOutcomeStatus
    {

        #region [ XmlElement ]
        
        public string Code
        {
            get; set;
        }
        public string Description
        {
            get; set;
        }
        public string Type
        {
            get; set;
        }
        #endregion

    }

	[ComVisible(true)]
	[Guid("7b05550c-bd86-4ec7-a813-b053c4ddfb1e")]
	[ClassInterface(ClassInterfaceType.None)]
	[ProgId("Solradex.Alyante.TSIDclient")]
	public class VerifyStatusOutcomeRegistryStatus : IVerifyStatusOutcomeRegistryStatus
	{
		#region [ XmlElement ]
		public string CompanyCode
		{
			get;set;
		}
		public string InstallationCode
		{
			get; set;
		}
		public string EnvironmentCode
		{
			get; set;
		}
		public string Uri
		{
			get;set;
		}
		#endregion 

	}

	/// <summary>
	/// Every error field is a string, HResult included, so values are kept exactly as the text sent
	/// in the XML.
	/// </summary>
	[ComVisible(true)]
	[Guid("d0ea5d08-d544-4a4d-97da-d9be87de385b")]
	[ClassInterface(ClassInterfaceType.None)]
	[ProgId("Solradex.Alyante.TSIDclient")]
	public class VerifyStatusOutcomeError : IVerifyStatusOutcomeError
	{
		#region [ XmlElement ]
		public string Code
		{
			get;set;
		}
		public string Description
		{
			get;set;
		}
		public string HResult
		{
			get;set;
		}
		public string Source
		{
			get;set;
		}
		public string StackTrace
		{
			get;set;
		}
		public string InnerException
		{
			get;set;
		}
		public string TargetSite
		{
			get;set;
		}
		#endregion
	}

}
