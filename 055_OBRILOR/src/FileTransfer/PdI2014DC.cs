using System;

namespace OBRILOR.FileTransfer
{
    [Serializable]
    [System.Diagnostics.DebuggerStepThrough]
    [System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")]
	[System.Runtime.Serialization.DataContractAttribute(Name="PdI2014DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class PdI2014DC : PdIBase
    {
		private int AnnoRegistroField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string CodiceAOOField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string CodiceIPAField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string CodiceIdentificativoField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string CodiceIdentificativoRegistroField;
		
		[System.Runtime.Serialization.OptionalField()]
		private System.Nullable<System.DateTime> DataCreazioneRegistroField;
		
		[System.Runtime.Serialization.OptionalField()]
		private System.Nullable<System.DateTime> DataPrimaRegistrazioneField;
		
		[System.Runtime.Serialization.OptionalField()]
		private System.Nullable<System.DateTime> DataUltimaRegistrazioneField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string DenominazioneAmministrazioneField;
		
		private PdIFileType FileTypeField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string IdentificativoInternoDocumentoField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string IdentificativoInternoFascicoloField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string NumeroPrimaRegistrazioneField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string NumeroProgressivoRegistroField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string NumeroUltimaRegistrazioneField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string ResponsabileRegistroField;
		
		[System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
		internal int AnnoRegistro
		{
			get
			{
				return this.AnnoRegistroField;
			}
			set
			{
				if ((this.AnnoRegistroField.Equals(value) != true))
				{
					this.AnnoRegistroField = value;
					this.RaisePropertyChanged("AnnoRegistro");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string CodiceAOO
		{
			get
			{
				return this.CodiceAOOField;
			}
			set
			{
				if ((object.ReferenceEquals(this.CodiceAOOField, value) != true))
				{
					this.CodiceAOOField = value;
					this.RaisePropertyChanged("CodiceAOO");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string CodiceIPA
		{
			get
			{
				return this.CodiceIPAField;
			}
			set
			{
				if ((object.ReferenceEquals(this.CodiceIPAField, value) != true))
				{
					this.CodiceIPAField = value;
					this.RaisePropertyChanged("CodiceIPA");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string CodiceIdentificativo
		{
			get
			{
				return this.CodiceIdentificativoField;
			}
			set
			{
				if ((object.ReferenceEquals(this.CodiceIdentificativoField, value) != true))
				{
					this.CodiceIdentificativoField = value;
					this.RaisePropertyChanged("CodiceIdentificativo");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string CodiceIdentificativoRegistro
		{
			get
			{
				return this.CodiceIdentificativoRegistroField;
			}
			set
			{
				if ((object.ReferenceEquals(this.CodiceIdentificativoRegistroField, value) != true))
				{
					this.CodiceIdentificativoRegistroField = value;
					this.RaisePropertyChanged("CodiceIdentificativoRegistro");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal System.Nullable<System.DateTime> DataCreazioneRegistro
		{
			get
			{
				return this.DataCreazioneRegistroField;
			}
			set
			{
				if ((this.DataCreazioneRegistroField.Equals(value) != true))
				{
					this.DataCreazioneRegistroField = value;
					this.RaisePropertyChanged("DataCreazioneRegistro");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal System.Nullable<System.DateTime> DataPrimaRegistrazione
		{
			get
			{
				return this.DataPrimaRegistrazioneField;
			}
			set
			{
				if ((this.DataPrimaRegistrazioneField.Equals(value) != true))
				{
					this.DataPrimaRegistrazioneField = value;
					this.RaisePropertyChanged("DataPrimaRegistrazione");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal System.Nullable<System.DateTime> DataUltimaRegistrazione
		{
			get
			{
				return this.DataUltimaRegistrazioneField;
			}
			set
			{
				if ((this.DataUltimaRegistrazioneField.Equals(value) != true))
				{
					this.DataUltimaRegistrazioneField = value;
					this.RaisePropertyChanged("DataUltimaRegistrazione");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string DenominazioneAmministrazione
		{
			get
			{
				return this.DenominazioneAmministrazioneField;
			}
			set
			{
				if ((object.ReferenceEquals(this.DenominazioneAmministrazioneField, value) != true))
				{
					this.DenominazioneAmministrazioneField = value;
					this.RaisePropertyChanged("DenominazioneAmministrazione");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
		internal PdIFileType FileType
		{
			get
			{
				return this.FileTypeField;
			}
			set
			{
				if ((this.FileTypeField.Equals(value) != true))
				{
					this.FileTypeField = value;
					this.RaisePropertyChanged("FileType");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string IdentificativoInternoDocumento
		{
			get
			{
				return this.IdentificativoInternoDocumentoField;
			}
			set
			{
				if ((object.ReferenceEquals(this.IdentificativoInternoDocumentoField, value) != true))
				{
					this.IdentificativoInternoDocumentoField = value;
					this.RaisePropertyChanged("IdentificativoInternoDocumento");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string IdentificativoInternoFascicolo
		{
			get
			{
				return this.IdentificativoInternoFascicoloField;
			}
			set
			{
				if ((object.ReferenceEquals(this.IdentificativoInternoFascicoloField, value) != true))
				{
					this.IdentificativoInternoFascicoloField = value;
					this.RaisePropertyChanged("IdentificativoInternoFascicolo");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string NumeroPrimaRegistrazione
		{
			get
			{
				return this.NumeroPrimaRegistrazioneField;
			}
			set
			{
				if ((object.ReferenceEquals(this.NumeroPrimaRegistrazioneField, value) != true))
				{
					this.NumeroPrimaRegistrazioneField = value;
					this.RaisePropertyChanged("NumeroPrimaRegistrazione");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string NumeroProgressivoRegistro
		{
			get
			{
				return this.NumeroProgressivoRegistroField;
			}
			set
			{
				if ((object.ReferenceEquals(this.NumeroProgressivoRegistroField, value) != true))
				{
					this.NumeroProgressivoRegistroField = value;
					this.RaisePropertyChanged("NumeroProgressivoRegistro");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string NumeroUltimaRegistrazione
		{
			get
			{
				return this.NumeroUltimaRegistrazioneField;
			}
			set
			{
				if ((object.ReferenceEquals(this.NumeroUltimaRegistrazioneField, value) != true))
				{
					this.NumeroUltimaRegistrazioneField = value;
					this.RaisePropertyChanged("NumeroUltimaRegistrazione");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string ResponsabileRegistro
		{
			get
			{
				return this.ResponsabileRegistroField;
			}
			set
			{
				if ((object.ReferenceEquals(this.ResponsabileRegistroField, value) != true))
				{
					this.ResponsabileRegistroField = value;
					this.RaisePropertyChanged("ResponsabileRegistro");
				}
			}
		}
	}
}
