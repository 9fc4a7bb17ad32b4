namespace SolraDex.Alyante.MG_TabelleModulo
{
	#region Using Directives
	using System;
	using System.ComponentModel;
	using System.ComponentModel.DataAnnotations;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	using SolraDex.AlyCE.Shared.Contracts.DataContracts;
	using SolraDex.AlyCE.Shared.Contracts.DomainModel;
	using SolraDex.AlyCE.Shared.DataContracts;
	using SolraDex.AlyCE.MetaData.Attributes;
    using SolraDex.AlyCE.Shared.Contracts;
    using SolraDex.Alyante.MG_TabelleModulo.Contracts;
using SolraDex.Alyante.CG_TabelleModulo.Contracts;

	#endregion

	/// <summary>
	/// Entità di dominio FlagArticoloVarianteMG
	/// </summary>
	[DataContract(IsReference = true)]
	[MetadataType(typeof(FlagArticoloVarianteMG_Validations))]
    public class FlagArticoloVarianteMG : BaseEntity,IFlagArticoloVarianteContract,IEntityWithTypedKey<FlagArticoloVarianteMG.FlagArticoloVarianteMGKey>
	{
		#region Static ctor
		
		/// <summary>
		/// Initializes static members of the <see cref="FlagArticoloVarianteMG"/> class.
		/// </summary>
		static FlagArticoloVarianteMG()
		{
		    // Same TypeDescriptor registration, for FlagArticoloVarianteMG_Validations.
		    TypeDescriptor.AddProviderTransparent(
		        new AssociatedMetadataTypeTypeDescriptionProvider(typeof (FlagArticoloVarianteMG), typeof (FlagArticoloVarianteMG_Validations)),
		        typeof (FlagArticoloVarianteMG));
		}

		#endregion
		
		#region ctor

		/// <summary>
		/// Initializes a new instance of the <see cref="FlagArticoloVarianteMG"/> class.
		/// </summary>
		public FlagArticoloVarianteMG() : base()
		{
		}

		#endregion
		#region Informations

		/// <summary>
		/// Informations about Entity
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "FlagArticoloVarianteMG";
            public const string EntitySetName = "FlagArticoloVarianteMGSet";
            public const string CodArtMg66 = "CodArtMg66";
            public const string DittaCg18 = "DittaCg18";
            public const string IndGestab = "IndGestab";
            public const string Prog = "Prog";
            public const string Parent = "Parent";
		}

		#endregion

		#region Database

		/// <summary>
		/// Informations about Database
		/// </summary>
	    public static class DatabaseInformations
	    {
	        public const string TableName = "MG6D_FLGTABARTVAR";
	        public const string CodArtMg66 = "MG6D_CODART_MG66";
	        public const string DittaCg18 = "MG6D_DITTA_CG18";
	        public const string IndGestab = "MG6D_INDGESTAB";
	        public const string Prog = "MG6D_PROG";
	    }

		#endregion

		#region Fields

		private string _codArtMg66;
		private decimal _dittaCg18;
	    private decimal _indGestab;
		private decimal _prog;
		
		#endregion
		#region Property
      
		/// <summary>
	    /// Gets or sets _codArtMg66
	    /// </summary>
	    [DataMember]
	    [MaxTextLength(25)]
	    [Mandatory]
	    internal string CodArtMg66
	    {
	        get
	        {
                // While an ArticoloMG parent is attached, the item code comes from its
                // CodiceArticoloMG and the field is ignored. A non-string value makes the cast
                // throw.
                if (Parent != null)
                    return (string)Parent.GetPropertyValue("CodiceArticoloMG");
	            return _codArtMg66;
	        }
	        private set
	        {
                // Only a detached entity with a new value raises events and updates the key.
                if (!Object.Equals(value, _codArtMg66) && Parent == null)
                {
                    OnPropertyChanging("CodArtMg66");
                    // The field must be stored before the key is updated. The key setter writes
                    // back into this property, and the now-equal value sends that call down the
                    // silent branch instead of recursing.
                    _codArtMg66 = value;
                    CurrentKey.CodArtMg66 = value;
                    OnPropertyChanged("CodArtMg66");
                    return;
                }
	            // Reached when the value is unchanged or a parent is attached. It stores the field
	            // without events and without touching the key.
	            _codArtMg66 = value;
	        }
	    }

	    /// <summary>
		/// Gets or sets DittaCg18
		/// </summary>
		[DataMember]
		[WellFormedNumber(5, 0)]
		[Mandatory]
        internal decimal DittaCg18
	    {
	        get
	        {
                // Unboxing to decimal throws on a null or non-decimal value from the parent's
                // Ditta.
                if (Parent != null)
                    return (decimal)Parent.GetPropertyValue("Ditta");
	            return _dittaCg18;
	        }
	        private set
	        {
                if (!Object.Equals(value, _dittaCg18) && Parent == null)
                {
                    OnPropertyChanging("DittaCg18");
                    // Same ordering as CodArtMg66: the field is assigned before the key so the
                    // key's write-back ends in the silent branch.
                    _dittaCg18 = value;
                    CurrentKey.DittaCg18 = value;
                    OnPropertyChanged("DittaCg18");
                    return;
                }
	            _dittaCg18 = value;
	        }
	    }
	    
      /// <summary>
      /// Gets or sets IndGestab
      /// </summary>
      [DataMember]
      [WellFormedNumber(2, 0)]
      [Mandatory]
      public decimal IndGestab
      {
          get { return _indGestab; }
          set
          {
              if (!Object.Equals(value, _indGestab))
              {
                  OnPropertyChanging("IndGestab");
                  _indGestab = value;
                  OnPropertyChanged("IndGestab");
              }
          }
      }

      /// <summary>
      /// Gets or sets Prog
      /// </summary>
      [DataMember]
      [WellFormedNumber(3, 0)]
      [Mandatory]
      public decimal Prog
      {
          get { return _prog; }
          set
          {
              if (!Object.Equals(value, _prog))
              {
                  OnPropertyChanging("Prog");
                  _prog = value;
                  OnPropertyChanged("Prog");
              }
          }
      }
              
        /// <summary>
        /// current key
        /// </summary>
        public FlagArticoloVarianteMGKey CurrentKey { get { return (FlagArticoloVarianteMGKey)((IEntityWithKey)this).CurrentKey; } }

      
        /// <summary>
        /// Parent
        /// </summary>
        [DataMember]
        public ArticoloMG Parent
        {
            // A parent that is not an ArticoloMG reads as null, so the entity falls back to its
            // own fields.
            get { return ((IEntity)this).ParentEntity as ArticoloMG; }
            internal set
            {
                if (!Object.Equals(value, ((IEntity)this).ParentEntity))
                {
                    OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = value;
                    if (value != null)
                    {
                        // ParentEntity is already set, so these assignments take the silent
                        // branch. They keep a copy of the article's code and company, and the copy
                        // remains after Parent is set back to null.
                        CodArtMg66 = (string) Parent.GetPropertyValue("CodiceArticoloMG");
                        DittaCg18 = (decimal) Parent.GetPropertyValue("Ditta");
                    }
                    OnPropertyChanged("Parent");
                }
            }
        }

        #endregion

		#region Equals and Hash code
		
		/// <summary>
		/// Determines whether the specified <see cref="FlagArticoloVarianteMG"/> is equal to this instance.
		/// </summary>
		/// <param name="obj">The <see cref="FlagArticoloVarianteMG"/> to compare with the current <see cref="FlagArticoloVarianteMG"/>.</param>
		/// <returns><c>true</c> if the specified <see cref="FlagArticoloVarianteMG"/> is equal to this instance; otherwise, <c>false</c>.</returns>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
                return false;
            FlagArticoloVarianteMG castedObj = (FlagArticoloVarianteMG)obj;
            // Key fields only; IndGestab is ignored. Under one article, flags with Prog 1 and Prog
            // 2 differ, while two flags with Prog 1 compare equal.
            if (!Object.Equals(this.CodArtMg66, castedObj.CodArtMg66) ||
                !Object.Equals(this.DittaCg18, castedObj.DittaCg18) ||
                !Object.Equals(this.Prog, castedObj.Prog))
                return false;
            if (!base.CustomEqualityEvaluationForAddedItems(castedObj))
                return false;
            ICanExtendEntityEquals<FlagArticoloVarianteMG> thisExtendable = this as ICanExtendEntityEquals<FlagArticoloVarianteMG>;
            if (thisExtendable == null)
                return true;
            return thisExtendable.ExtendEquals(castedObj);
        }

        /// <summary>
        /// Serves as a hash function for a particular type. 
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            // XOR of the same key fields as Equals. Moving the flag to another article changes the
            // hash.
            int result = (this.CodArtMg66 != null ? this.CodArtMg66.GetHashCode() : 0) ^ this.DittaCg18.GetHashCode() ^ this.Prog.GetHashCode();
            ICanExtendEntityEquals<FlagArticoloVarianteMG> thisExtendable = this as ICanExtendEntityEquals<FlagArticoloVarianteMG>;
            if (thisExtendable == null)
                return result;
            return result ^ thisExtendable.ExtendGetHashCode();
        }

        /// <summary>
        /// Implements the operator ==.
        /// </summary>
        /// <param name="obj">The obj.</param>
        /// <param name="other">The other.</param>
        /// <returns>
        /// The result of the operator.
        /// </returns>
        public static bool operator ==(FlagArticoloVarianteMG obj, FlagArticoloVarianteMG other)
        {
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }

        /// <summary>
        /// Implements the operator !=.
        /// </summary>
        /// <param name="obj">The obj.</param>
        /// <param name="other">The other.</param>
        /// <returns>
        /// The result of the operator.
        /// </returns>
        public static bool operator !=(FlagArticoloVarianteMG obj, FlagArticoloVarianteMG other)
        {
            return !(obj == other);
        }

        #endregion
		#region Key


		/// <summary>
		/// Create a new Empty Key
		/// </summary>
		/// <returns></returns>
		public override IEntityKey CreateKey()
		{
			return new FlagArticoloVarianteMGKey();
		}

		/// <summary>
		/// Creates a new Key with current values
		/// </summary>		
		/// <returns></returns>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new FlagArticoloVarianteMGKey((FlagArticoloVarianteMG) currentEntity);
		}

		/// <summary>
		/// Key for FlagArticoloVarianteMG
		/// </summary>
		[DataContract(IsReference = true)]
		public class FlagArticoloVarianteMGKey : BaseKey
		{
			
			private string _codArtMg66;
			private decimal _dittaCg18;
			private decimal _prog;
		
			#region ctor
			/// <summary>
			/// Initializes a new instance of the <see cref="FlagArticoloVarianteMGKey"/> class.
			/// </summary>
			public FlagArticoloVarianteMGKey() : base () {}
			
			/// <summary>
			/// Initializes a new instance of the <see cref="FlagArticoloVarianteMGKey"/> class.
			/// </summary>
			/// <param name="currentEntity">The current entity.</param>
            public FlagArticoloVarianteMGKey(FlagArticoloVarianteMG currentEntity) : base(currentEntity) { }	
		
			
			#endregion

			/// <summary>
			/// Proprietà _codArtMg66 del Key di FlagArticoloVarianteMG 
			/// </summary>
			[DataMember]
			public string CodArtMg66
			{
				get
				{
					// When attached, this goes through the entity, which in turn reads from the
					// parent article. So the key follows the article's current values.
					if (EntityOwner != null)
					{												
						return ((FlagArticoloVarianteMG) EntityOwner).CodArtMg66;					
					}
					return _codArtMg66;
				}
				set
				{
					_codArtMg66 = value;
					if (EntityOwner != null)
					{
						((FlagArticoloVarianteMG) EntityOwner).CodArtMg66 = value;
					}
				}
			}

			/// <summary>
			/// Proprietà DittaCg18 del Key di FlagArticoloVarianteMG 
			/// </summary>
			[DataMember]
			public decimal DittaCg18
			{
				get
				{
					if (EntityOwner != null)
					{												
						return ((FlagArticoloVarianteMG) EntityOwner).DittaCg18;					
					}
					return _dittaCg18;
				}
				set
				{
					_dittaCg18 = value;
					if (EntityOwner != null)
					{
						((FlagArticoloVarianteMG) EntityOwner).DittaCg18 = value;
					}
				}
			}

            /// <summary>
            /// Proprietà _Prog del Key di FlagArticoloVarianteMG 
            /// </summary>
            [DataMember]
            public decimal Prog
            {
                get
                {
                    if (EntityOwner != null)
                    {
                        return ((FlagArticoloVarianteMG)EntityOwner).Prog;
                    }
                    return _prog;
                }
                set
                {
                    // Stored first, then pushed to the owner, so the key and the entity agree on
                    // Prog.
                    _prog = value;
                    if (EntityOwner != null)
                    {
                        ((FlagArticoloVarianteMG)EntityOwner).Prog = value;
                    }
                }
            }
        }
		#endregion
    }
}
