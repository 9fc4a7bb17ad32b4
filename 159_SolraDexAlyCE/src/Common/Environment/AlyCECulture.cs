using System;
using System.Globalization;
using System.Runtime.Serialization;
using System.Threading;


namespace SolraDex.AlyCE.Common.Environment
{
	/// <summary>
	/// Wraps the essential information about a culture.
	/// </summary>
	[DataContract(IsReference = true)]
	public class AlyCECulture  : IExtensibleDataObject
	{
		/// <summary>
		/// Holds members from newer contract versions so they survive a round trip through this
		/// type.
		/// </summary>
		private ExtensionDataObject _extensionData;
		private int _lcid;
		private string _name;
		private CultureInfo _cultureInfo;

		#region Properties

		ExtensionDataObject IExtensibleDataObject.ExtensionData { get { return _extensionData; } set { _extensionData = value; } }

		/// <summary>
		/// The LCID of this <see cref="AlyCECulture"/>.
		/// </summary>
		[DataMember]
		public int LCID
		{
			get { return _lcid; }
			internal set
			{
				// Dropping the cached CultureInfo makes the CultureInfo getter rebuild it on next
				// access.
				_lcid = value;
				_cultureInfo = null;
			}
		}

		/// <summary>
		/// The name of this <see cref="AlyCECulture"/>.
		/// </summary>
		[DataMember]
		public string Name
		{
			get { return _name; }
			internal set
			{
				// Clearing the cache here does not change the rebuilt culture, because the getter
				// uses only the LCID.
				_name = value;
				_cultureInfo = null;
			}
		}

		#endregion

		#region Construction

		/// <summary>
		/// Creates an instance of <see cref="AlyCECulture"/>, wrapping the current <see cref="Thread.CurrentCulture"/>.
		/// </summary>
		public AlyCECulture() : this(Thread.CurrentThread.CurrentCulture) { }

		/// <summary>
		/// Creates an instance of <see cref="AlyCECulture"/>, wrapping the <see cref="CultureInfo"/> for the specified named culture..
		/// </summary>
		public AlyCECulture(string cultureName) : this(new CultureInfo(cultureName)) { }


		/// <summary>
		/// Creates an instance of <see cref="AlyCECulture"/>, wrapping the <see cref="CultureInfo"/> for the specified named culture.
		/// </summary>
		public AlyCECulture(string name, bool useUserOverride) : this(new CultureInfo(name, useUserOverride)) { }

		/// <summary>
		/// Creates an instance of <see cref="AlyCECulture"/>, wrapping the <see cref="CultureInfo"/> for the specified culture.
		/// </summary>
		public AlyCECulture(int cultureCode) : this(new CultureInfo(cultureCode)) { }

		/// <summary>
		/// Creates an instance of <see cref="AlyCECulture"/>, wrapping the <see cref="CultureInfo"/> for the specified culture.
		/// </summary>
		public AlyCECulture(int culture, bool useUserOverride) : this(new CultureInfo(culture, useUserOverride)) { }

		/// <summary>
		/// Creates an instance of <see cref="AlyCECulture"/>, wrapping the parameter <paramref name="cultureInfo"/>.
		/// </summary>
		public AlyCECulture(CultureInfo cultureInfo)
		{
			// Rejected here because both initializers dereference it.
			if (cultureInfo == null) throw new ArgumentNullException("cultureInfo");

			// LCID and Name are taken from the same CultureInfo, so they agree at construction;
			// later internal setters can make them diverge.
			InitializeLCID(cultureInfo);
			InitializeName(cultureInfo);
		}

		private void InitializeLCID(CultureInfo cultureInfo)
		{
			_lcid = cultureInfo.LCID;
		}

		private void InitializeName(CultureInfo cultureInfo)
		{
			_name = cultureInfo.Name;
		}

		#endregion

		/// <summary>
		/// Returns the <see cref="CultureInfo"/> wrapped by this <see cref="AlyCECulture"/>.
		/// </summary>
		public CultureInfo CultureInfo
		{
			get
			{
				// Built lazily from the LCID only, so the useUserOverride argument given at
				// construction is not kept. After data contract deserialization the field is null
				// and gets rebuilt here.
				if (_cultureInfo == null) _cultureInfo = new CultureInfo(_lcid);
				return _cultureInfo;
			}
		}

		/// <summary>
		/// Returns a description of this culture containing its name.
		/// </summary>
		/// <returns>A text containing <see cref="Name"/>.</returns>
		public override string ToString()
		{
			return string.Format("AlyCECulture: {0}", Name);
		}
	}
}
