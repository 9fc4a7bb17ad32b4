/*
 * Declares the attributes that describe plug-ins and their menus, plus assembly-level start
 * settings. OxPlugInInfoAttribute stores raw text, description and tooltip strings. The SR
 * variants also keep a provider Type, checked once at construction, and pass each stored string
 * with that type to SRAttributeControler.GetString on every read. _StartInformationAttribute
 * gathers configuration, isolation and identity settings. Its GetInfo overloads copy them into a
 * new OxPlugInLoaderInfo, together with the text read from an _IOxAddOnInformation that a proxy
 * supplies for an assembly. Setting InheritsMandatoryConf can also change ConfFileMode.
 */
using System;
using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
	#region OxPlugInInfoAttribute

	/// <summary>
	/// Provide information about ISetupConfiguration
	/// </summary>
	[AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Assembly, AllowMultiple=false, Inherited=false)]
	public class OxPlugInInfoAttribute : OxBaseAttribute, _IOxAddOnInformation
	{
		#region Variable

		private bool autoLoad;
		private string description;
		private string text;
		private string toolTip;
		private bool ignore;

		#endregion
		#region Constructeur

		/// <summary>
		/// Leaves text, description and tooltip null. The one- and three-argument constructors set
		/// all three fields instead.
		/// </summary>
		public OxPlugInInfoAttribute()
		{
		}

		/// <summary>
		/// Description and tooltip become string.Empty rather than null, so readers of this form
		/// never see null for them.
		/// </summary>
		public OxPlugInInfoAttribute(string text) : this(text, string.Empty, string.Empty) {}

		public OxPlugInInfoAttribute(string text, string description, string toolTip)
		{
			this.TextValue = text;
			this.DescriptionValue = description;
			this.ToolTipValue = toolTip;
		}

		#endregion

		/// <summary>
		/// These protected accessors expose the raw stored strings. The SR subclasses read them as
		/// the input to resolution, because their public Text, Description and ToolTip return the
		/// resolved value instead.
		/// </summary>
		protected string DescriptionValue
		{
			get { return (description); }
			set { description = value;}
		}

		protected string TextValue
		{
			get { return (text); }
			set { text = value; }
		}

		protected string ToolTipValue
		{
			get { return (toolTip); }
			set { toolTip = value; }
		}

		public bool Ignore
		{
			get { return(ignore); }  
			set { ignore = value; }
		}

		/// <summary>
		/// Text du menu
		/// </summary>
		public virtual string Text
		{
			// Returns the stored string as is. The SR subclasses override this to resolve it
			// through their provider.
			get { return (text); }
		}

		public virtual string Description
		{
			get { return (description); }
		}

		public virtual string ToolTip
		{
			get { return (toolTip); }
		}
		#region AutoLoad

		/// <summary>
		/// Pour indiquer que ce plugin de base doit être automatiquement ajouté
		/// </summary>
		public bool AutoLoad
		{
			get { return autoLoad; }
			set { autoLoad = value; }
		}
		#endregion
	}

	#endregion

	#region OxRegisterPlugInTypeAttribute

	/// <summary>
	/// A repeatable assembly-level registration of a plug-in type, optionally paired with a uid.
	/// Both public constructors hand their arguments straight to OxAbstractPlugInTypeAttribute.
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple=true)]
	public class OxRegisterPlugInTypeAttribute : OxAbstractPlugInTypeAttribute
	{
		/// <summary>
		/// Sealed at false, so no subclass can change this answer.
		/// </summary>
		protected override sealed bool AutorisedEmptyUid
		{
			get { return(false); }
		}

		/// <summary>
		/// Protected, so it cannot be used in attribute syntax, only by derived types.
		/// </summary>
		protected OxRegisterPlugInTypeAttribute()
		{
		}

		/// <summary>
		/// Trie in the index parameter
		/// </summary>
		/// <param name="typeOfPlugIn">type of plugin</param>
		public OxRegisterPlugInTypeAttribute(Type typeOfPlugIn)
			: base(typeOfPlugIn)
		{
		}

		/// <summary>
		/// Trie in the index parameter
		/// </summary>
		/// <param name="uid">Yield UID of IOxCommandId</param>
		/// <param name="typeOfPlugIn">type of plugin</param>
		public OxRegisterPlugInTypeAttribute(string uid, Type typeOfPlugIn)
			: base(uid, typeOfPlugIn)
		{}
	}

	#endregion

	#region _StartInformationAttribute

	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
	public class _StartInformationAttribute : OxBaseAttribute
	{
		/// <summary>
		/// Created once when the type initializes and shared by every instance. The GetInfo
		/// overload without a proxy uses it.
		/// </summary>
		private static readonly IOxProxyLoaderInformation defaultProxyLoaderInformation = new ProxyLoaderInformation();
		
		internal static IOxProxyLoaderInformation DefaultProxyLoaderInformation
		{
			get { return(defaultProxyLoaderInformation); }
		}

		/// <summary>
		/// An attribute that never sets ExecutionMode reports AllDirectories.
		/// </summary>
		private OxPlugInExecutionMode executionMode = OxPlugInExecutionMode.AllDirectories;

		/// <summary>
		/// Both identity permissions default to true, while the two mandatory flags below default
		/// to false.
		/// </summary>
		private bool _AllowSharingWSIdentity = true;
		private bool _AllowSetIdentity = true;

		#region Property
		
		/// <summary>
		/// Holds the enum's default value until ConfFileMode or InheritsMandatoryConf sets it.
		/// </summary>
		private OxPlugInConfFileMode confFileMode;

		private OxIsolationMode _IsolationMode;

		private bool _SharingMandatoryWSIdentity = false;

		private bool _InheritsMandatoryConf = false;

		#endregion

		#region Constructeur

		public _StartInformationAttribute()
		{
		}

		#endregion

		public bool AllowSharingWSIdentity
		{
			get { return (_AllowSharingWSIdentity); }
			set { _AllowSharingWSIdentity = value; }
		}
	
		public bool AllowSetIdentity
		{
			get { return (_AllowSetIdentity); }
			set { _AllowSetIdentity = value; }
		}

		public bool SharingMandatoryWSIdentity
		{
			get { return (_SharingMandatoryWSIdentity); }
			set { _SharingMandatoryWSIdentity = value; }
		}

		public OxIsolationMode IsolationMode
		{
			get { return (_IsolationMode); }
			set { _IsolationMode = value; }
		}

		public bool InheritsMandatoryConf
		{
			get { return (_InheritsMandatoryConf); }
			set 
			{
				_InheritsMandatoryConf = value;

				// This only changes a mode that is still None. Setting true with ConfFileMode None
				// yields PriorityPlugIn, an explicit mode is kept, and setting false never resets
				// it. A later assignment of None to ConfFileMode is not undone.
				if (_InheritsMandatoryConf && (confFileMode == OxPlugInConfFileMode.None))
				{
					confFileMode = OxPlugInConfFileMode.PriorityPlugIn;
				}
			}
		}

		public IOxPlugInLoaderInfo GetInfo(System.Reflection.Assembly assembly, OxPlugInExecutionMode curenteExecutionMode)
		{
			return (GetInfo(assembly, defaultProxyLoaderInformation, curenteExecutionMode));
		}

		public IOxPlugInLoaderInfo GetInfo(System.Reflection.Assembly assembly, IOxProxyLoaderInformation proxy, OxPlugInExecutionMode curenteExecutionMode)
		{
			// Fetched outside the try, so if GetInformation throws there is nothing to free. The
			// finally block releases info once its strings have been copied into the result,
			// whether GetInfo succeeds or throws.
			_IOxAddOnInformation info = proxy.GetInformation(assembly);

			try
			{
				return (GetInfo(proxy.GetIdAssembly(assembly), info, curenteExecutionMode));
			}
			finally
			{
				ClassUtils.FreeAndNull(ref info);
			}
		}

		/// <summary>
		/// Builds a new OxPlugInLoaderInfo on each call from this attribute's settings, plus the
		/// caller's current execution mode.
		/// </summary>
		public IOxPlugInLoaderInfo GetInfo(IOxCommandId uid, _IOxAddOnInformation information, OxPlugInExecutionMode curenteExecutionMode)
		{
			OxPlugInLoaderInfo result =
				new OxPlugInLoaderInfo(uid)
				{

					ConfFileMode = (confFileMode),
					ExecutionMode = (executionMode),
					InheritsMandatoryConf = (_InheritsMandatoryConf),
					IsolationMode = (_IsolationMode),

					CurrentExecutionMode = curenteExecutionMode,

					SharingMandatoryWSIdentity = _SharingMandatoryWSIdentity,
					AllowSharingWSIdentity = _AllowSharingWSIdentity
				};

			// When information is null, Description, ToolTip and Text keep whatever defaults
			// OxPlugInLoaderInfo gives them.
			if (information != null)
			{
				result.Description = information.Description;
				result.ToolTip = information.ToolTip;
				result.Text = information.Text;
			}

			return (result);
		}

		#region ConfFileMode

		public OxPlugInConfFileMode ConfFileMode
		{
			get { return confFileMode; }
			set { confFileMode = value; }
		}
		#endregion
		#region ExecutionMode

		public OxPlugInExecutionMode ExecutionMode
		{
			get { return executionMode; }
			set { executionMode = value; }
		}

		#endregion
	}
	#endregion

	#region OxRootMenuGroupAttribute

	/// <summary>
	/// A root menu group whose text, description and tooltip are resolved through a provider type,
	/// which is required and checked at construction.
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple=true)]
	public sealed class OxSRRootMenuGroupAttribute : OxRootMenuGroupAttribute
	{
		private Type typeOfSRProvider;
		
		public OxSRRootMenuGroupAttribute(Type srProvider, string uid, string text, string description, string toolTip) : base(uid, text, description, toolTip)
		{
			// The base constructor has already stored the uid and strings. A null provider throws
			// OxArgumentNullException here, before CheckSRProvider is reached.
			if (srProvider == null)
			{
				throw(new OxArgumentNullException("srProvider"));
			}

			SRAttributeControler.CheckSRProvider(srProvider);
			
			typeOfSRProvider = srProvider;
		}

		public OxSRRootMenuGroupAttribute(Type srProvider, string uid, string text) : base(uid, text)
		{
			if (srProvider == null)
			{
				throw (new OxArgumentNullException("srProvider"));
			}

			SRAttributeControler.CheckSRProvider(srProvider);

			typeOfSRProvider = srProvider;
		}

		#region Properties

		public sealed override string Text
		{
			// Resolved on each read and not cached, with the stored TextValue as the argument to
			// GetString.
			get { return(SRAttributeControler.GetString(this.typeOfSRProvider, this.TextValue)); }
		}

		public sealed override string Description
		{
			get { return (SRAttributeControler.GetString(this.typeOfSRProvider, this.DescriptionValue)); }
		}

		public sealed override string ToolTip
		{
			get { return (SRAttributeControler.GetString(this.typeOfSRProvider, this.ToolTipValue)); }
		}

		/// <summary>
		/// <c>Type</c> implementing <c>ISRProvider</c>
		/// </summary>
		public Type TypeOfSRProvider
		{
			get { return(this.typeOfSRProvider); }
		}

		#endregion
	}

	#endregion

	#region OxPlugInInfoAttribute

	/// <summary>
	/// Provide information about PlugIn.
	/// </summary>
	[AttributeUsage(AttributeTargets.Class | AttributeTargets.Struct, AllowMultiple = false, Inherited = false)]
	public sealed class OxSRPlugInInfoAttribute : OxPlugInInfoAttribute
	{
		#region Variable

		/// <summary>
		/// Set once in every constructor after the null check and CheckSRProvider; never changed
		/// afterwards.
		/// </summary>
		private Type typeOfSRProvider;

		#endregion
		#region Constructeur

		/// <summary>
		/// Provide <c>Type</c> implementing <c>ISRProvider</c>
		/// </summary>
		public OxSRPlugInInfoAttribute(Type srProvider, string text, string description, string toolTip)
			: base(text, description, toolTip)
		{
			if (srProvider == null)
			{
				throw (new OxArgumentNullException("srProvider"));
			}

			SRAttributeControler.CheckSRProvider(srProvider);

			this.typeOfSRProvider = srProvider;
		}

		/// <summary>
		/// Provide <c>Type</c> implementing <c>ISRProvider</c>
		/// </summary>
		public OxSRPlugInInfoAttribute(Type srProvider)
		{
			// This constructor uses the base's parameterless constructor, so the three stored
			// strings stay null and GetString receives null for each of them.
			if (srProvider == null)
			{
				throw (new OxArgumentNullException("srProvider"));
			}

			SRAttributeControler.CheckSRProvider(srProvider);

			this.typeOfSRProvider = srProvider;
		}

		public OxSRPlugInInfoAttribute(Type srProvider, string text) : base(text)
		{
			if (srProvider == null)
			{
				throw (new OxArgumentNullException("srProvider"));
			}

			SRAttributeControler.CheckSRProvider(srProvider);

			this.typeOfSRProvider = srProvider;
		}
	
		#endregion

		#region Properties

		public sealed override string Text
		{
			// Sealed, so this resolution cannot be replaced further down.
			get { return (SRAttributeControler.GetString(this.typeOfSRProvider, this.TextValue)); }
		}

		public sealed override string Description
		{
			get { return (SRAttributeControler.GetString(this.typeOfSRProvider, this.DescriptionValue)); }
		}

		public sealed override string ToolTip
		{
			get { return (SRAttributeControler.GetString(this.typeOfSRProvider, this.ToolTipValue)); }
		}

		/// <summary>
		/// <c>Type</c> implementing <c>ISRProvider</c>
		/// </summary>
		public Type TypeOfSRProvider
		{
			get { return (this.typeOfSRProvider); }
		}
		#endregion
	}
	#endregion

	#region OxPlugInMenuInfoAttribute

	/// <summary>
	/// Fournit des informations sur l'action.
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly | AttributeTargets.Class | AttributeTargets.Struct, Inherited = false, AllowMultiple = true)]
	public sealed class OxSRPlugInActionInfoAttribute : OxPlugInActionInfoAttribute
	{
		/// <summary>
		/// Provider used to resolve the stored text, description and tooltip on each read.
		/// </summary>
		private Type typeOfSRProvider;
	

		#region Constructeur

		public OxSRPlugInActionInfoAttribute(Type srProvider, string uid, string text, string description, string toolTip)
			: base(uid, text, description, toolTip)
		{
			if (srProvider == null)
			{
				throw (new OxArgumentNullException("srProvider"));
			}

			SRAttributeControler.CheckSRProvider(srProvider);

			this.typeOfSRProvider = srProvider;
		}

		/// <summary>
		/// Throws OxArgumentException when the name is null or empty, per STRUtils.IsNullOrEmpty.
		/// </summary>
		private static void CheckRessourceName(string resourceName)
		{
			if (STRUtils.IsNullOrEmpty(resourceName))
			{
				throw (new OxArgumentException("resourceName"));
			}
		}

		#endregion

		#region Properties

		/// <summary>
		/// Text du menu
		/// </summary>
		public override string Text
		{
			// Not sealed here, but the class itself is sealed, so no further override is possible.
			get { return (SRAttributeControler.GetString(this.typeOfSRProvider, this.TextValue)); }
		}

		public override string Description
		{
			get { return (SRAttributeControler.GetString(this.typeOfSRProvider, this.DescriptionValue)); }
		}

		public override string ToolTip
		{
			get { return (SRAttributeControler.GetString(this.typeOfSRProvider, this.ToolTipValue)); }
		}

		public Type TypeOfSRProvider
		{
			get { return (this.typeOfSRProvider); }
		}
		#endregion
	}
	#endregion
}
