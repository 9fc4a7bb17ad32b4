using System;

namespace OBRILOR.FileTransfer
{
    [Serializable]
    [System.Diagnostics.DebuggerStepThrough]
    [System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")]
	[System.Runtime.Serialization.DataContractAttribute(Name="PdI2015DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class PdI2015DC : PdIBase
    {
		[System.Runtime.Serialization.OptionalField()]
		private System.Nullable<System.DateTime> DataFineField;
		
		[System.Runtime.Serialization.OptionalField()]
		private System.Nullable<System.DateTime> DataInizioField;
		
		private PdIFileType FileTypeField;
		
		[System.Runtime.Serialization.OptionalField()]
		private System.Nullable<int> PaginaFinaleField;
		
		[System.Runtime.Serialization.OptionalField()]
		private System.Nullable<int> PaginaInizialeField;
		
		private int PeriodoImpostaField;
		
		[System.Runtime.Serialization.OptionalField()]
		private string TipoField;
		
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
		internal System.Nullable<int> PaginaFinale
		{
			get
			{
				return this.PaginaFinaleField;
			}
			set
			{
				if ((this.PaginaFinaleField.Equals(value) != true))
				{
					this.PaginaFinaleField = value;
					this.RaisePropertyChanged("PaginaFinale");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal System.Nullable<int> PaginaIniziale
		{
			get
			{
				return this.PaginaInizialeField;
			}
			set
			{
				if ((this.PaginaInizialeField.Equals(value) != true))
				{
					this.PaginaInizialeField = value;
					this.RaisePropertyChanged("PaginaIniziale");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
		internal int PeriodoImposta
		{
			get
			{
				return this.PeriodoImpostaField;
			}
			set
			{
				if ((this.PeriodoImpostaField.Equals(value) != true))
				{
					this.PeriodoImpostaField = value;
					this.RaisePropertyChanged("PeriodoImposta");
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string Tipo
		{
			get
			{
				return this.TipoField;
			}
			set
			{
				if ((object.ReferenceEquals(this.TipoField, value) != true))
				{
					this.TipoField = value;
					this.RaisePropertyChanged("Tipo");
				}
			}
		}
	}
}
