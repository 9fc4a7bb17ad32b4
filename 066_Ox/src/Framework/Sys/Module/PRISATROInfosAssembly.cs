/*
 * Captures a snapshot of an assembly's descriptive attributes, names and versions at construction
 * and exposes them read-only, with identity taken from the assembly's GUID. The overrides used by
 * AbstractIdentifInstance compare, hash and test equality through that Id. For those checks,
 * strings are parsed as GUIDs and Assembly objects are reduced to their GUID. The comparison
 * operators require equal identity first and then compare significant versions, which are derived
 * from the file version under the assembly's significant-version rule. The Assembly object itself
 * is not serialized and is loaded again by simple name after deserialization.
 */
using System;
using System.Reflection;
using System.ComponentModel;
using System.Security.Permissions;
using System.Runtime.Serialization;
using System.Diagnostics;

using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.PRISATROReflection;

namespace Ox.Framework.Sys.Module
{
	/// <summary>
	/// Classe de description d'une assembly.
	/// </summary>
	/// <doc:summary>
	/// Summary description for PRISATROInfosAssembly.
	/// </doc:summary>
	[Serializable]
	[DebuggerDisplay("Title = {Title}; Version = {Vers}")]
	public class PRISATROInfosAssembly : AbstractIdentifInstance<Guid, IITCInfosAssembly>, IITCInfosAssembly
	{
		#region Variables Déclarées: Informations Communes

		/// <summary>
		/// Fixed at construction and carried through serialization, unlike the assembly field.
		/// </summary>
		private readonly Version
			assemblyVersion,
			significantVersion,
			fileVersion;

		private readonly String
			codeBase,
			assemblyName,
			fullNameAssembly;

		private readonly SignificantVersion significantVersionRule;

		private String
			title,
			description,
			configuration,
			company,
			product,
			copyright,
			trademark,
			culture,
			resume;

		/// <summary>
		/// Excluded from serialization and restored by SetAssemblyOnDeserialized, so after a round
		/// trip AssemblyClass returns whatever AssemblyUtils.Provider.Load yields for the stored
		/// simple name.
		/// </summary>
		[NonSerialized]
		private Assembly assembly;

		#endregion

		#region "AssemblyClass"

		public Assembly AssemblyClass
		{
			[ReflectionPermissionAttribute(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
			get { return assembly; }
		}

		[OnDeserialized]
		private void SetAssemblyOnDeserialized(StreamingContext context)
		{
			assembly = AssemblyUtils.Provider.Load(assemblyName);
		}

		#endregion

		#region Accesseurs Publiques Proprietes: Informations Communes

		#region FullNameAssembly

		public String FullNameAssembly
		{
			get { return fullNameAssembly; }
		}

		#endregion

		#region Title

		public String Title
		{
			get { return title; }
		}

		#endregion

		#region Description

		public String Description
		{
			get { return description; }
		}

		#endregion

		#region Resume

		public String Resume
		{
			get { return resume; }
		}

		#endregion

		#region Configuration

		public String Configuration
		{
			get { return configuration; }
		}

		#endregion

		#region Company

		public String Company
		{
			get { return company; }
		}

		#endregion

		#region Product

		public String Product
		{
			get { return product; }
		}

		#endregion

		#region Copyright

		public String Copyright
		{
			get { return copyright; }
		}

		#endregion

		#region Trademark

		public String Trademark
		{
			get { return trademark; }
		}

		#endregion

		#region Culture

		public String Culture
		{
			get { return culture; }
		}

		#endregion

		#region SignificantVersionRule

		public SignificantVersion SignificantVersionRule
		{
			get { return significantVersionRule; }
		}

		#endregion

		#region FileVersion

		public Version FileVersion
		{
			get { return fileVersion; }
		}

		#endregion

		#region SignificantVersion

		public Version SignificantVersion
		{
			get { return significantVersion; }
		}

		#endregion

		#region AssemblyVersion

		public Version AssemblyVersion
		{
			get { return assemblyVersion; }
		}

		#endregion

		#region IITCInfosFileAssembly.FileVersion

		/// <summary>
		/// The explicit interface members return these Version values as text through ToString.
		/// </summary>
		String IITCInfosFileAssembly.FileVersion
		{
			get { return fileVersion.ToString(); }
		}

		#endregion

		#region IITCInfosFileAssembly.SignificantVersion

		String IITCInfosFileAssembly.SignificantVersion
		{
			get { return significantVersion.ToString(); }
		}

		#endregion

		#region IITCInfosAssembly.AssemblyVersion

		String IITCInfosAssembly.AssemblyVersion
		{
			get { return assemblyVersion.ToString(); }
		}

		#endregion

		#endregion

		#region Constructors

		/// <summary>
		/// Main constructor.
		/// </summary>
		/// <exception cref="PRISATROArgNullException"/>
		public PRISATROInfosAssembly(Assembly assembly)
		{
			if (assembly == null) throw new PRISATROArgNullException("assembly");

			// PRISATROInfosModule falls back to this Id when it is given Guid.Empty, and it
			// rejects the assembly if this Id is empty too.
			SetId(_StandardAttributeUtils.GetGuid(assembly));

			title = _StandardAttributeUtils.GetAssemblyTitle(assembly);
			// DescriptionAttribute.Default.Description is passed as the fallback text.
			description = _StandardAttributeUtils.GetDescription(assembly, DescriptionAttribute.Default.Description, true);
			configuration = _StandardAttributeUtils.GetAssemblyConfiguration(assembly);
			company = _StandardAttributeUtils.GetAssemblyCompany(assembly);
			product = _StandardAttributeUtils.GetAssemblyProduct(assembly);
			copyright = _StandardAttributeUtils.GetAssemblyCopyright(assembly);
			trademark = _StandardAttributeUtils.GetAssemblyTrademark(assembly);
			culture = _StandardAttributeUtils.GetAssemblyCulture(assembly);
			resume = _StandardAttributeUtils.GetAssemblyResume(assembly);

			// Supplies CodeBase and the simple Name. SetAssemblyOnDeserialized later loads by that
			// simple name, while fullNameAssembly keeps the full display name that DoToString
			// returns.
			AssemblyName assemblyClassInfo = assembly.GetName();
			this.fullNameAssembly = assembly.FullName;

			if(assemblyClassInfo != null)
			{
				this.codeBase	= assemblyClassInfo.CodeBase;
				this.assemblyName = assemblyClassInfo.Name;
			}
			else 
			{
				this.codeBase = String.Empty;
				this.assemblyName = String.Empty;
			}

			this.assemblyVersion = _StandardAttributeUtils.GetAssemblyVersion(assembly);

			this.fileVersion = new Version(_StandardAttributeUtils.GetAssemblyFileVersion(assembly));

			this.significantVersionRule = _StandardAttributeUtils.GetDefinedSignificantVersion(assembly);
			// Must follow the assignments of fileVersion and the rule, because the significant
			// version is derived from both, and the ordering operators compare only this value.
			this.significantVersion = _StandardAttributeUtils.GetSignificantVersion(fileVersion, significantVersionRule);

			this.assembly = assembly;
		}

		#endregion

		#region Opérateurs Publiques

	    /// <summary>
	    /// The ordering operators first require both instances to be equal by identity; for
	    /// different assemblies they return false, and a null left operand throws. Versions are
	    /// compared with the left operand's rule only.
	    /// </summary>
	    public static Boolean operator < (PRISATROInfosAssembly v1, PRISATROInfosAssembly v2)
		{
			if (!v1.Equals(v2)) return false;
			return _ClassUtils.CompareVersion(v1.SignificantVersionRule, v1.significantVersion, v2.significantVersion) < 0;
		}

	    public static Boolean operator <= (PRISATROInfosAssembly v1, PRISATROInfosAssembly v2)
		{
			if (!v1.Equals(v2)) return false;
			return _ClassUtils.CompareVersion(v1.SignificantVersionRule, v1.significantVersion, v2.significantVersion) <= 0;
		}

	    /// <summary>
	    /// != is true for different assemblies or for null and an instance, and for the same
	    /// assembly only with a different significant version.
	    /// </summary>
	    public static Boolean operator != (PRISATROInfosAssembly v1, PRISATROInfosAssembly v2)
		{
			if (ReferenceEquals(v1, null) || !v1.Equals(v2)) return !ReferenceEquals(v1, v2);
			return _ClassUtils.CompareVersion(v1.SignificantVersionRule, v1.significantVersion, v2.significantVersion) != 0;
		}

	    /// <summary>
	    /// Trace: two nulls give true, and null with an instance gives false without calling
	    /// Equals. Different identities give false. Equal identities give true only when
	    /// CompareVersion reports 0, so two records of the same assembly with different significant
	    /// versions are unequal.
	    /// </summary>
	    public static Boolean operator == (PRISATROInfosAssembly v1, PRISATROInfosAssembly v2)
		{
			if (ReferenceEquals(v1, null) || !v1.Equals(v2)) return ReferenceEquals(v1, v2);
			return _ClassUtils.CompareVersion(v1.SignificantVersionRule, v1.significantVersion, v2.significantVersion) == 0;
		}

	    public static Boolean operator > (PRISATROInfosAssembly v1, PRISATROInfosAssembly v2)
		{
			if (!v1.Equals(v2)) return false;
			return _ClassUtils.CompareVersion(v1.SignificantVersionRule, v1.significantVersion, v2.significantVersion) > 0;
		}

	    public static Boolean operator >= (PRISATROInfosAssembly v1, PRISATROInfosAssembly v2)
		{
			if (!v1.Equals(v2)) return false;
			return _ClassUtils.CompareVersion(v1.SignificantVersionRule, v1.significantVersion, v2.significantVersion) >= 0;
		}

		#endregion

		#region Methodes Internes Redefinies: AbstractIdentifInstance

		/// <summary>
		/// Uses an exact runtime-type test, so only objects whose type is exactly String or exactly
		/// Assembly are accepted.
		/// </summary>
		protected sealed override Boolean ExtendSupportedType(object obj)
		{
			if (obj.GetType() == typeof(String))          return true;
			if (obj.GetType() == typeof(Assembly))        return true;

			return false;
		}

		/// <summary>
		/// Text is parsed with new Guid, which throws FormatException on malformed text. Any other
		/// object is cast to Assembly and compared by the GUID read from its attributes.
		/// </summary>
		protected sealed override int ExtendCompareTo(object obj)
		{
			if (obj.GetType() == typeof(String))
				return this.Id.CompareTo(new Guid((String)obj));
			else
				return this.Id.CompareTo(StandardAttributeUtils.GetGuid((Assembly) obj));
		}

		/// <summary>
		/// Uses the same parse-or-cast split as ExtendCompareTo, so a string or an Assembly is
		/// equal when it yields the same GUID as Id.
		/// </summary>
		protected sealed override Boolean ExtendEquals(object obj)
		{
			if (obj.GetType() == typeof(String))
				return this.Id.Equals(new Guid((String)obj));
			return this.Id.Equals(StandardAttributeUtils.GetGuid((Assembly) obj));
		}

		/// <summary>
		/// Hashing by Id alone matches DoEquals, which also compares only Id. Versions take no
		/// part, so two records of the same assembly at different versions hash alike.
		/// </summary>
		protected override int DoGetHashCode()
		{
			return Id.GetHashCode();
		}

		protected override string DoToString()
		{
			return fullNameAssembly;
		}

		protected override bool DoEquals(Guid other)
		{
			return this.Id.Equals(other);
		}

		protected override int DoCompareTo(Guid other)
		{
			return this.Id.CompareTo(other);
		}

		#endregion

		#region IITCInfosFileAssembly Members

		public String CodeBase
		{
			get { return codeBase; }
		}
		public String AssemblyName
		{
			get { return assemblyName; }
		}

		#endregion

		#region IITCInfosAssembly Membres

		/// <summary>
		/// Both lookups return null for any argument.
		/// </summary>
		public String GetInfos(String infoName)
		{
			return null;
		}

		public String[] GetNamesInfo()
		{
			return null;
		}

		#endregion

		#region IITCInfosModuleOrAssembly membres

		/// <summary>
		/// Returns true unconditionally.
		/// </summary>
		public bool IsLoad
		{
			get
			{
				return true;
			}
		}
		#endregion
	}
}
