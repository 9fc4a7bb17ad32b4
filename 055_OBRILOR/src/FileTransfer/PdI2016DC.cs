using System;

namespace OBRILOR.FileTransfer
{
    [Serializable]
    [System.Diagnostics.DebuggerStepThrough]
    [System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name = "PdI2016DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2016DC : PdIBase
    {
		[System.Runtime.Serialization.OptionalField()]
		private System.Nullable<System.DateTime> DataFineField;
		
		[System.Runtime.Serialization.OptionalField()]
		private System.Nullable<System.DateTime> DataInizioField;
		
		[System.Runtime.Serialization.OptionalField()]
		private System.Nullable<System.DateTime> DataTrasmissioneTelematicaField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string DenominazioneSoggettoField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string DescrizioneDocumentoField;
		
		private int EsercizioFiscaleField;
		
		private PdIFileType FileTypeField;
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal System.Nullable<System.DateTime> DataFine
		{
			get
			{
				return this.DataFineField;
			}
			set
			{
				if ((this.DataFineField.Equals(value) != true))
				{
					this.DataFineField = value;
					this.RaisePropertyChanged("DataFine");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal System.Nullable<System.DateTime> DataInizio
		{
			get
			{
				return this.DataInizioField;
			}
			set
			{
				if ((this.DataInizioField.Equals(value) != true))
				{
					this.DataInizioField = value;
					this.RaisePropertyChanged("DataInizio");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal System.Nullable<System.DateTime> DataTrasmissioneTelematica
		{
			get
			{
				return this.DataTrasmissioneTelematicaField;
			}
			set
			{
				if ((this.DataTrasmissioneTelematicaField.Equals(value) != true))
				{
					this.DataTrasmissioneTelematicaField = value;
					this.RaisePropertyChanged("DataTrasmissioneTelematica");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string DenominazioneSoggetto
		{
			get
			{
				return this.DenominazioneSoggettoField;
			}
			set
			{
				if ((object.ReferenceEquals(this.DenominazioneSoggettoField, value) != true))
				{
					this.DenominazioneSoggettoField = value;
					this.RaisePropertyChanged("DenominazioneSoggetto");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string DescrizioneDocumento
		{
			get
			{
				return this.DescrizioneDocumentoField;
			}
			set
			{
				if ((object.ReferenceEquals(this.DescrizioneDocumentoField, value) != true))
				{
					this.DescrizioneDocumentoField = value;
					this.RaisePropertyChanged("DescrizioneDocumento");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
		internal int EsercizioFiscale
		{
			get
			{
				return this.EsercizioFiscaleField;
			}
			set
			{
				if ((this.EsercizioFiscaleField.Equals(value) != true))
				{
					this.EsercizioFiscaleField = value;
					this.RaisePropertyChanged("EsercizioFiscale");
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
	}
}
