/*
 * Stores a set of extension fields (twelve strings, six dates, four flags and fifteen nullable
 * numbers) for one parent DocumentoTestataMG. The three key values are DittaCg18, NumregCo99 and
 * Prog. Every data property raises change notifications only when its value actually changes.
 * While Parent is set, DittaCg18 and NumregCo99 are read live from the parent's Ditta and NumReg
 * properties; otherwise they come from local fields. The nested key class reads and writes these
 * three values through its EntityOwner. Equality and hashing use only the three key values plus
 * optional extension hooks. Two static classes list the column names and the property names used
 * in notifications.
 */
using System;
using System.ComponentModel;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.Alyante.MG_Documenti.Contracts;

namespace SolraDex.Alyante.MG_Documenti
{
    /// <summary>
    ///   Class DocumentoTestataPersonalizzataMG.
    /// </summary>
	// === START CUSTOM CODE AREA [AreaType=DataContractAttribute] ===
	// --- Put here your user defined code for DataContractAttribute ---
	[DataContract(IsReference = true)]
    // === END CUSTOM CODE AREA ===
    [MetadataType(typeof(DocumentoTestataPersonalizzataMG_Validations))]
    public class DocumentoTestataPersonalizzataMG
        : BaseEntity, IEntityWithTypedKey< DocumentoTestataPersonalizzataMG.DocumentoTestataPersonalizzataMGKey >
	// === START CUSTOM CODE AREA [AreaType=ClassDeclaration] ===
	// --- Put here your user defined code for ClassDeclaration ---
	// === END CUSTOM CODE AREA ===

	{ 
		// === START CUSTOM CODE AREA [AreaType=ClassAttribute] ===
		// --- Put here your user defined code for ClassAttribute ---
		// === END CUSTOM CODE AREA ===
	
        static DocumentoTestataPersonalizzataMG()
        {
            // Registers the validation metadata class as a type description provider, so
            // TypeDescriptor-based readers see the attributes declared on
            // DocumentoTestataPersonalizzataMG_Validations as if they sat on this type. A static
            // constructor runs once per type per AppDomain, before any instance is created.
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoTestataPersonalizzataMG), typeof(DocumentoTestataPersonalizzataMG_Validations)), typeof(DocumentoTestataPersonalizzataMG));
        }

		public DocumentoTestataPersonalizzataMG() : base()
		{ 
		
			// Writes the backing field directly, so this starting value of 1 raises no
			// PropertyChanging or PropertyChanged event.
			_prog = 1;
	
			
			
	
			// === START CUSTOM CODE AREA [AreaType=ClassConstructor] ===
			// --- Put here your user defined code for ClassConstructor ---
			// === END CUSTOM CODE AREA ===
		}

        #region // DataProperties
		#region Alfpers1
        
        
        private string _alfpers1;
		/// <summary>
		/// Alfpers1 to Alfpers4 carry a MaxTextLength of 144 and Alfpers5 to Alfpers12 carry 72.
		/// The limit is checked only where the validation attributes are evaluated; this setter
		/// stores text of any length.
		/// </summary>
		[MaxTextLength(144)]
		[DataMember]
		public string Alfpers1
		{
			get
			{ 
                return _alfpers1;
			}
			set
			{ 
				// object.Equals treats two nulls as equal and compares strings by value. Assigning
				// the same text again, or null over null, therefore raises no events.
				if (!object.Equals(value, _alfpers1))
				{ 
					 // Changing is raised before the assignment, so listeners can still read the
					 // old value through the getter. Changed follows only after the new value is
					 // stored.
					 OnPropertyChanging("Alfpers1");
                    _alfpers1 = value;

                    OnPropertyChanged("Alfpers1");
			    }
			} 
		}		
		#endregion		
		
		#region Alfpers10
        
        
        private string _alfpers10;
		[MaxTextLength(72)]
		[DataMember]
		public string Alfpers10
		{
			get
			{ 
                return _alfpers10;
			}
			set
			{ 
				if (!object.Equals(value, _alfpers10))
				{ 
					 OnPropertyChanging("Alfpers10");
                    _alfpers10 = value;

                    OnPropertyChanged("Alfpers10");
			    }
			} 
		}		
		#endregion		
		
		#region Alfpers11
        
        
        private string _alfpers11;
		[MaxTextLength(72)]
		[DataMember]
		public string Alfpers11
		{
			get
			{ 
                return _alfpers11;
			}
			set
			{ 
				if (!object.Equals(value, _alfpers11))
				{ 
					 OnPropertyChanging("Alfpers11");
                    _alfpers11 = value;

                    OnPropertyChanged("Alfpers11");
			    }
			} 
		}		
		#endregion		
		
		#region Alfpers12
        
        
        private string _alfpers12;
		[MaxTextLength(72)]
		[DataMember]
		public string Alfpers12
		{
			get
			{ 
                return _alfpers12;
			}
			set
			{ 
				if (!object.Equals(value, _alfpers12))
				{ 
					 OnPropertyChanging("Alfpers12");
                    _alfpers12 = value;

                    OnPropertyChanged("Alfpers12");
			    }
			} 
		}		
		#endregion		
		
		#region Alfpers2
        
        
        private string _alfpers2;
		[MaxTextLength(144)]
		[DataMember]
		public string Alfpers2
		{
			get
			{ 
                return _alfpers2;
			}
			set
			{ 
				if (!object.Equals(value, _alfpers2))
				{ 
					 OnPropertyChanging("Alfpers2");
                    _alfpers2 = value;

                    OnPropertyChanged("Alfpers2");
			    }
			} 
		}		
		#endregion		
		
		#region Alfpers3
        
        
        private string _alfpers3;
		[MaxTextLength(144)]
		[DataMember]
		public string Alfpers3
		{
			get
			{ 
                return _alfpers3;
			}
			set
			{ 
				if (!object.Equals(value, _alfpers3))
				{ 
					 OnPropertyChanging("Alfpers3");
                    _alfpers3 = value;

                    OnPropertyChanged("Alfpers3");
			    }
			} 
		}		
		#endregion		
		
		#region Alfpers4
        
        
        private string _alfpers4;
		[MaxTextLength(144)]
		[DataMember]
		public string Alfpers4
		{
			get
			{ 
                return _alfpers4;
			}
			set
			{ 
				if (!object.Equals(value, _alfpers4))
				{ 
					 OnPropertyChanging("Alfpers4");
                    _alfpers4 = value;

                    OnPropertyChanged("Alfpers4");
			    }
			} 
		}		
		#endregion		
		
		#region Alfpers5
        
        
        private string _alfpers5;
		[MaxTextLength(72)]
		[DataMember]
		public string Alfpers5
		{
			get
			{ 
                return _alfpers5;
			}
			set
			{ 
				if (!object.Equals(value, _alfpers5))
				{ 
					 OnPropertyChanging("Alfpers5");
                    _alfpers5 = value;

                    OnPropertyChanged("Alfpers5");
			    }
			} 
		}		
		#endregion		
		
		#region Alfpers6
        
        
        private string _alfpers6;
		[MaxTextLength(72)]
		[DataMember]
		public string Alfpers6
		{
			get
			{ 
                return _alfpers6;
			}
			set
			{ 
				if (!object.Equals(value, _alfpers6))
				{ 
					 OnPropertyChanging("Alfpers6");
                    _alfpers6 = value;

                    OnPropertyChanged("Alfpers6");
			    }
			} 
		}		
		#endregion		
		
		#region Alfpers7
        
        
        private string _alfpers7;
		[MaxTextLength(72)]
		[DataMember]
		public string Alfpers7
		{
			get
			{ 
                return _alfpers7;
			}
			set
			{ 
				if (!object.Equals(value, _alfpers7))
				{ 
					 OnPropertyChanging("Alfpers7");
                    _alfpers7 = value;

                    OnPropertyChanged("Alfpers7");
			    }
			} 
		}		
		#endregion		
		
		#region Alfpers8
        
        
        private string _alfpers8;
		[MaxTextLength(72)]
		[DataMember]
		public string Alfpers8
		{
			get
			{ 
                return _alfpers8;
			}
			set
			{ 
				if (!object.Equals(value, _alfpers8))
				{ 
					 OnPropertyChanging("Alfpers8");
                    _alfpers8 = value;

                    OnPropertyChanged("Alfpers8");
			    }
			} 
		}		
		#endregion		
		
		#region Alfpers9
        
        
        private string _alfpers9;
		[MaxTextLength(72)]
		[DataMember]
		public string Alfpers9
		{
			get
			{ 
                return _alfpers9;
			}
			set
			{ 
				if (!object.Equals(value, _alfpers9))
				{ 
					 OnPropertyChanging("Alfpers9");
                    _alfpers9 = value;

                    OnPropertyChanged("Alfpers9");
			    }
			} 
		}		
		#endregion		
		
		#region Datapers1
        
        
        private Nullable<DateTime> _datapers1;
		[DataMember]
		public Nullable<DateTime> Datapers1
		{
			get
			{ 
                return _datapers1;
			}
			set
			{ 
				// The nullable date is boxed for object.Equals: an empty value boxes to null, so
				// clearing an already empty date does nothing. Two dates compare by ticks,
				// ignoring DateTimeKind.
				if (!object.Equals(value, _datapers1))
				{ 
					 OnPropertyChanging("Datapers1");
                    _datapers1 = value;

                    OnPropertyChanged("Datapers1");
			    }
			} 
		}		
		#endregion		
		
		#region Datapers2
        
        
        private Nullable<DateTime> _datapers2;
		[DataMember]
		public Nullable<DateTime> Datapers2
		{
			get
			{ 
                return _datapers2;
			}
			set
			{ 
				if (!object.Equals(value, _datapers2))
				{ 
					 OnPropertyChanging("Datapers2");
                    _datapers2 = value;

                    OnPropertyChanged("Datapers2");
			    }
			} 
		}		
		#endregion		
		
		#region Datapers3
        
        
        private Nullable<DateTime> _datapers3;
		[DataMember]
		public Nullable<DateTime> Datapers3
		{
			get
			{ 
                return _datapers3;
			}
			set
			{ 
				if (!object.Equals(value, _datapers3))
				{ 
					 OnPropertyChanging("Datapers3");
                    _datapers3 = value;

                    OnPropertyChanged("Datapers3");
			    }
			} 
		}		
		#endregion		
		
		#region Datapers4
        
        
        private Nullable<DateTime> _datapers4;
		[DataMember]
		public Nullable<DateTime> Datapers4
		{
			get
			{ 
                return _datapers4;
			}
			set
			{ 
				if (!object.Equals(value, _datapers4))
				{ 
					 OnPropertyChanging("Datapers4");
                    _datapers4 = value;

                    OnPropertyChanged("Datapers4");
			    }
			} 
		}		
		#endregion		
		
		#region Datapers5
        
        
        private Nullable<DateTime> _datapers5;
		[DataMember]
		public Nullable<DateTime> Datapers5
		{
			get
			{ 
                return _datapers5;
			}
			set
			{ 
				if (!object.Equals(value, _datapers5))
				{ 
					 OnPropertyChanging("Datapers5");
                    _datapers5 = value;

                    OnPropertyChanged("Datapers5");
			    }
			} 
		}		
		#endregion		
		
		#region Datapers6
        
        
        private Nullable<DateTime> _datapers6;
		[DataMember]
		public Nullable<DateTime> Datapers6
		{
			get
			{ 
                return _datapers6;
			}
			set
			{ 
				if (!object.Equals(value, _datapers6))
				{ 
					 OnPropertyChanging("Datapers6");
                    _datapers6 = value;

                    OnPropertyChanged("Datapers6");
			    }
			} 
		}		
		#endregion		
		
		#region DittaCg18
        
        
        /// <summary>
        /// Local copy of the key value; the getter returns it only while the entity has no Parent.
        /// </summary>
        private decimal _dittaCg18;
		
		/// <summary>
		/// Declared internal with a private setter, so only code inside this class, including the
		/// nested key class, can assign it.
		/// </summary>
		[WellFormedNumber(5, 0)]
		[DataMember]
		[Mandatory]
		internal decimal DittaCg18
		{
			get
			{ 
                decimal result;
                // === START CUSTOM CODE AREA [AreaType=DataMemberGetter] ===
                // --- Put here your user defined code for DataMemberGetter ---
                if (Parent != null) // recupero valore dal padre
                {
                    // Reads the parent's Ditta through GetPropertyValue and unboxes it as decimal.
                    // Nothing is cached, so each read reflects the parent's current value.
                    result = (decimal)Parent.GetPropertyValue("Ditta");
                } // === END CUSTOM CODE AREA ===
                else
                {
                    // On a detached entity this returns the last value stored by the setter or
                    // copied by the Parent setter, or 0 if neither has happened.
                    result = _dittaCg18;
                }

                return result;
			}
            private set
			{ 
            // The notifying branch runs only for a detached entity receiving a different value. It
            // raises events, stores the value and pushes it into CurrentKey.
            if (!object.Equals(value, _dittaCg18) && Parent == null)
				{ 
					OnPropertyChanging("DittaCg18");
                    _dittaCg18 = value;
					// This must come after the field assignment. When the key's owner is this
					// entity, the key setter writes back into this property. Because _dittaCg18
					// already holds the value, that re-entry takes the else branch instead of
					// looping.
					CurrentKey.DittaCg18 = value;
		            OnPropertyChanged("DittaCg18");
				}
				else
				{ 
				// Covers both an attached entity and an unchanged value: the value is stored
				// silently, with no events and no key update. While Parent is set the getter
				// ignores this field, but the value becomes visible again once Parent is cleared.
				_dittaCg18 = value;
				} 
            
			} 
		}
		#endregion		
		
		#region FlgPers1
        
        
        private Nullable<decimal> _flgPers1;
		/// <summary>
		/// The Flag attribute is read by validation, not by this setter, which accepts any decimal
		/// or null.
		/// </summary>
		[Flag]
		[DataMember]
		public Nullable<decimal> FlgPers1
		{
			get
			{ 
                return _flgPers1;
			}
			set
			{ 
				if (!object.Equals(value, _flgPers1))
				{ 
					 OnPropertyChanging("FlgPers1");
                    _flgPers1 = value;

                    OnPropertyChanged("FlgPers1");
			    }
			} 
		}		
		#endregion		
		
		#region FlgPers2
        
        
        private Nullable<decimal> _flgPers2;
		[Flag]
		[DataMember]
		public Nullable<decimal> FlgPers2
		{
			get
			{ 
                return _flgPers2;
			}
			set
			{ 
				if (!object.Equals(value, _flgPers2))
				{ 
					 OnPropertyChanging("FlgPers2");
                    _flgPers2 = value;

                    OnPropertyChanged("FlgPers2");
			    }
			} 
		}		
		#endregion		
		
		#region FlgPers3
        
        
        private Nullable<decimal> _flgPers3;
		[Flag]
		[DataMember]
		public Nullable<decimal> FlgPers3
		{
			get
			{ 
                return _flgPers3;
			}
			set
			{ 
				if (!object.Equals(value, _flgPers3))
				{ 
					 OnPropertyChanging("FlgPers3");
                    _flgPers3 = value;

                    OnPropertyChanged("FlgPers3");
			    }
			} 
		}		
		#endregion		
		
		#region FlgPers4
        
        
        private Nullable<decimal> _flgPers4;
		[Flag]
		[DataMember]
		public Nullable<decimal> FlgPers4
		{
			get
			{ 
                return _flgPers4;
			}
			set
			{ 
				if (!object.Equals(value, _flgPers4))
				{ 
					 OnPropertyChanging("FlgPers4");
                    _flgPers4 = value;

                    OnPropertyChanged("FlgPers4");
			    }
			} 
		}		
		#endregion		
		
		#region IdmediaCg99
        
        
        private Nullable<decimal> _idmediaCg99;
		
		/// <summary>
		/// Although the column carries a Cg99 suffix like the key fields, this is an ordinary
		/// nullable data property. It takes no part in equality, hashing or the key.
		/// </summary>
		[WellFormedNumber(12, 0)]
		[DataMember]
		public Nullable<decimal> IdmediaCg99
		{
			get
			{ 
                return _idmediaCg99;
			}
			set
			{ 
				if (!object.Equals(value, _idmediaCg99))
				{ 
					 OnPropertyChanging("IdmediaCg99");
                    _idmediaCg99 = value;

                    OnPropertyChanged("IdmediaCg99");
			    }
			} 
		}		
		#endregion		
		
		#region IndPers1
        
        
        private Nullable<decimal> _indPers1;
		/// <summary>
		/// Follows the same notify-on-change pattern as the other properties, with
		/// WellFormedNumber(2, 0) left to the validation layer.
		/// </summary>
		[WellFormedNumber(2, 0)]
		[DataMember]
		public Nullable<decimal> IndPers1
		{
			get
			{ 
                return _indPers1;
			}
			set
			{ 
				if (!object.Equals(value, _indPers1))
				{ 
					 OnPropertyChanging("IndPers1");
                    _indPers1 = value;

                    OnPropertyChanged("IndPers1");
			    }
			} 
		}		
		#endregion		
		
		#region IndPers2
        
        
        private Nullable<decimal> _indPers2;
		[WellFormedNumber(2, 0)]
		[DataMember]
		public Nullable<decimal> IndPers2
		{
			get
			{ 
                return _indPers2;
			}
			set
			{ 
				if (!object.Equals(value, _indPers2))
				{ 
					 OnPropertyChanging("IndPers2");
                    _indPers2 = value;

                    OnPropertyChanged("IndPers2");
			    }
			} 
		}		
		#endregion		
		
		#region Numpers1
        
        
        private Nullable<decimal> _numpers1;
		/// <summary>
		/// All twelve Numpers properties share WellFormedNumber(17, 6) and the same setter pattern;
		/// only their backing fields and notification names differ.
		/// </summary>
		[WellFormedNumber(17, 6)]
		[DataMember]
		public Nullable<decimal> Numpers1
		{
			get
			{ 
                return _numpers1;
			}
			set
			{ 
				if (!object.Equals(value, _numpers1))
				{ 
					 OnPropertyChanging("Numpers1");
                    _numpers1 = value;

                    OnPropertyChanged("Numpers1");
			    }
			} 
		}		
		#endregion		
		
		#region Numpers10
        
        
        private Nullable<decimal> _numpers10;
		[WellFormedNumber(17, 6)]
		[DataMember]
		public Nullable<decimal> Numpers10
		{
			get
			{ 
                return _numpers10;
			}
			set
			{ 
				if (!object.Equals(value, _numpers10))
				{ 
					 OnPropertyChanging("Numpers10");
                    _numpers10 = value;

                    OnPropertyChanged("Numpers10");
			    }
			} 
		}		
		#endregion		
		
		#region Numpers11
        
        
        private Nullable<decimal> _numpers11;
		[WellFormedNumber(17, 6)]
		[DataMember]
		public Nullable<decimal> Numpers11
		{
			get
			{ 
                return _numpers11;
			}
			set
			{ 
				if (!object.Equals(value, _numpers11))
				{ 
					 OnPropertyChanging("Numpers11");
                    _numpers11 = value;

                    OnPropertyChanged("Numpers11");
			    }
			} 
		}		
		#endregion		
		
		#region Numpers12
        
        
        private Nullable<decimal> _numpers12;
		[WellFormedNumber(17, 6)]
		[DataMember]
		public Nullable<decimal> Numpers12
		{
			get
			{ 
                return _numpers12;
			}
			set
			{ 
				if (!object.Equals(value, _numpers12))
				{ 
					 OnPropertyChanging("Numpers12");
                    _numpers12 = value;

                    OnPropertyChanged("Numpers12");
			    }
			} 
		}		
		#endregion		
		
		#region Numpers2
        
        
        private Nullable<decimal> _numpers2;
		[WellFormedNumber(17, 6)]
		[DataMember]
		public Nullable<decimal> Numpers2
		{
			get
			{ 
                return _numpers2;
			}
			set
			{ 
				if (!object.Equals(value, _numpers2))
				{ 
					 OnPropertyChanging("Numpers2");
                    _numpers2 = value;

                    OnPropertyChanged("Numpers2");
			    }
			} 
		}		
		#endregion		
		
		#region Numpers3
        
        
        private Nullable<decimal> _numpers3;
		[WellFormedNumber(17, 6)]
		[DataMember]
		public Nullable<decimal> Numpers3
		{
			get
			{ 
                return _numpers3;
			}
			set
			{ 
				if (!object.Equals(value, _numpers3))
				{ 
					 OnPropertyChanging("Numpers3");
                    _numpers3 = value;

                    OnPropertyChanged("Numpers3");
			    }
			} 
		}		
		#endregion		
		
		#region Numpers4
        
        
        private Nullable<decimal> _numpers4;
		[WellFormedNumber(17, 6)]
		[DataMember]
		public Nullable<decimal> Numpers4
		{
			get
			{ 
                return _numpers4;
			}
			set
			{ 
				if (!object.Equals(value, _numpers4))
				{ 
					 OnPropertyChanging("Numpers4");
                    _numpers4 = value;

                    OnPropertyChanged("Numpers4");
			    }
			} 
		}		
		#endregion		
		
		#region Numpers5
        
        
        private Nullable<decimal> _numpers5;
		[WellFormedNumber(17, 6)]
		[DataMember]
		public Nullable<decimal> Numpers5
		{
			get
			{ 
                return _numpers5;
			}
			set
			{ 
				if (!object.Equals(value, _numpers5))
				{ 
					 OnPropertyChanging("Numpers5");
                    _numpers5 = value;

                    OnPropertyChanged("Numpers5");
			    }
			} 
		}		
		#endregion		
		
		#region Numpers6
        
        
        private Nullable<decimal> _numpers6;
		[WellFormedNumber(17, 6)]
		[DataMember]
		public Nullable<decimal> Numpers6
		{
			get
			{ 
                return _numpers6;
			}
			set
			{ 
				if (!object.Equals(value, _numpers6))
				{ 
					 OnPropertyChanging("Numpers6");
                    _numpers6 = value;

                    OnPropertyChanged("Numpers6");
			    }
			} 
		}		
		#endregion		
		
		#region Numpers7
        
        
        private Nullable<decimal> _numpers7;
		[WellFormedNumber(17, 6)]
		[DataMember]
		public Nullable<decimal> Numpers7
		{
			get
			{ 
                return _numpers7;
			}
			set
			{ 
				if (!object.Equals(value, _numpers7))
				{ 
					 OnPropertyChanging("Numpers7");
                    _numpers7 = value;

                    OnPropertyChanged("Numpers7");
			    }
			} 
		}		
		#endregion		
		
		#region Numpers8
        
        
        private Nullable<decimal> _numpers8;
		[WellFormedNumber(17, 6)]
		[DataMember]
		public Nullable<decimal> Numpers8
		{
			get
			{ 
                return _numpers8;
			}
			set
			{ 
				if (!object.Equals(value, _numpers8))
				{ 
					 OnPropertyChanging("Numpers8");
                    _numpers8 = value;

                    OnPropertyChanged("Numpers8");
			    }
			} 
		}		
		#endregion		
		
		#region Numpers9
        
        
        private Nullable<decimal> _numpers9;
		[WellFormedNumber(17, 6)]
		[DataMember]
		public Nullable<decimal> Numpers9
		{
			get
			{ 
                return _numpers9;
			}
			set
			{ 
				if (!object.Equals(value, _numpers9))
				{ 
					 OnPropertyChanging("Numpers9");
                    _numpers9 = value;

                    OnPropertyChanged("Numpers9");
			    }
			} 
		}		
		#endregion		
		
		#region NumregCo99
        
        
        private string _numregCo99;
		
		[MaxTextLength(12)]
		[DataMember]
		[Mandatory]
		internal string NumregCo99
		{
			get
			{ 
                string result;
				
                // === START CUSTOM CODE AREA [AreaType=DataMemberGetter] ===
                // --- Put here your user defined code for DataMemberGetter ---
                if (Parent != null) // recupero valore dal padre
                {
                    // This is a reference cast, so a null NumReg on the parent simply yields null
                    // here.
                    result = (string)Parent.GetPropertyValue("NumReg");
                } // === END CUSTOM CODE AREA ===
                else
                {
                    // Returns null if nothing has been stored on a detached entity.
                    result = _numregCo99;
                }

                return result;
			}
            private set
			{ 
            // Uses the same detached-and-changed test as DittaCg18.
            if (!object.Equals(value, _numregCo99) && Parent == null)
				{ 
					OnPropertyChanging("NumregCo99");
                    _numregCo99 = value;
					// Follows the same ordering rule as DittaCg18: the field is set first, then
					// the key, so any write-back from the key ends in the else branch.
					CurrentKey.NumregCo99 = value;
		            OnPropertyChanged("NumregCo99");
				}
				else
				{ 
				// Stores the value silently; the Parent setter relies on this branch when copying
				// NumReg.
				_numregCo99 = value;
				} 
            
			} 
		}
		
		#endregion		
		
		#region Prog
        
        
        private decimal _prog;
		/// <summary>
		/// Unlike the other two key values, Prog is never taken from the parent. It starts at 1
		/// from the constructor and has a public setter.
		/// </summary>
		[WellFormedNumber(6, 0)]
		[DataMember]
		[Mandatory]
		public decimal Prog
		{
			get
			{ 
                return _prog;
			}
			set
			{ 
				// This setter neither checks Parent nor updates CurrentKey. A key bound to this
				// entity still sees the new value because it reads Prog from its owner.
				if (!object.Equals(value, _prog))
				{ 
					 OnPropertyChanging("Prog");
                    _prog = value;

                    OnPropertyChanged("Prog");
			    }
			} 
		}
		#endregion
        #endregion // DataProperties


		#region // Ientity key
                    		
		public DocumentoTestataPersonalizzataMGKey CurrentKey
		{
			get
			{ 
				// Casts the base key to this entity's key type, which is the type both CreateKey
				// overloads return.
				return (DocumentoTestataPersonalizzataMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}	
	
		// === START CUSTOM CODE AREA [AreaType=IEntityKeyRegion] ===
		// --- Put here your user defined code for IEntityKeyRegion ---
		// === END CUSTOM CODE AREA ===
		
		#endregion // IEntityKey

		#region // Navigation Properties
		
		#region // Parent
		
		[DataMember]
		public DocumentoTestataMG Parent
		{ 
			get
			{ 
                // The as operator yields null when the parent entity is not a DocumentoTestataMG.
                // In that case the key getters fall back to their local fields.
                return ((IEntity)this).ParentEntity as DocumentoTestataMG;
			}
			
			// Only code in this assembly can attach or detach the parent.
			internal set
			{ 
				// Reassigning the same parent, or null over null, raises no events.
				if (!object.Equals(value, ((IEntity)this).ParentEntity))
				{ 
					// Changing fires before ParentEntity is replaced, so handlers still see the
					// old parent and the key values derived from it.
					OnPropertyChanging("Parent");
                    ((IEntity)this).ParentEntity = (IEntity)value;
                    
					if (value != null)
					{
					    // Copies the parent's key values into the local fields. Parent is already
					    // set, so the private setters take their silent branch: no events fire and
					    // CurrentKey is not updated. The copies only matter after Parent is
					    // cleared, when the getters fall back to them. Clearing Parent leaves the
					    // last copies in place.
					    DittaCg18 = (decimal)Parent.GetPropertyValue("Ditta");
					    NumregCo99 = (string)Parent.GetPropertyValue("NumReg");
					}
					OnPropertyChanged("Parent");
				} 
			} 
		}
		#endregion //Parent

		#endregion // Navigation Properties

		#region // Methods
        public override bool Equals(object obj)
		{
			// The cast below relies on base.Equals having rejected objects that are not of this
			// type.
			if (!base.Equals(obj))
                return false;

            var other = (DocumentoTestataPersonalizzataMG)obj;
            #region // Key properties checks
            // Key values are read through the properties, so an attached entity compares its
            // parent's current Ditta and NumReg rather than its local copies.
            if (!object.Equals(this.DittaCg18, other.DittaCg18))
                return false;
            if (!object.Equals(this.NumregCo99, other.NumregCo99))
                return false;
            #endregion // Key properties checks
            #region // Data properties checks
            // Prog is the only other value compared. The Alfpers, Datapers, FlgPers and number
            // fields never affect equality.
            if (!object.Equals(this.Prog, other.Prog))
                return false;
			#endregion // Data properties checks
			// A false result from this extra check makes the entities unequal, even when all three
			// key values match.
			if (!CustomEqualityEvaluationForAddedItems(other))
				return false;
			#region // IEntityExtendEquals

			// ExtendEquals decides the final result only when the instance implements
			// ICanExtendEntityEquals; otherwise matching keys are enough.
			ICanExtendEntityEquals<DocumentoTestataPersonalizzataMG> extObj = this as ICanExtendEntityEquals<DocumentoTestataPersonalizzataMG>;
			
			if (extObj == null)
				return true;
				
			return extObj.ExtendEquals(other);            
			#endregion // IEntityExtendEquals
                        
        }

        public override int GetHashCode()
        {
            // Combines, with XOR, the same three values that Equals compares, so equal entities
            // get equal hashes. Equal components cancel out. For example, with DittaCg18 = 1 and
            // Prog = 1 both decimal hashes are identical and XOR to 0, leaving only the NumregCo99
            // hash. A null NumregCo99 contributes 0.
            int hashKeys = this.DittaCg18.GetHashCode()
            ^ (this.NumregCo99 != null ? this.NumregCo99.GetHashCode() : 0)
            ^ this.Prog.GetHashCode();
            #region // Partitioning Property HashCode
            // Mirrors Equals: when the extension interface is present, its hash is folded in with
            // one more XOR.
            var extendObj = this as ICanExtendEntityEquals<DocumentoTestataPersonalizzataMG>;
			
			if (extendObj == null)
				return hashKeys;
			
			return hashKeys ^ extendObj.ExtendGetHashCode();
            #endregion // Partitioning Property HashCode
		}
		
        public static bool operator == (DocumentoTestataPersonalizzataMG obj, DocumentoTestataPersonalizzataMG other)
        {
            // The object casts keep this comparison from calling the operator recursively. Two
            // nulls are equal and null against an instance is not; otherwise Equals on the left
            // operand decides.
            if ((object)obj != null)
                return obj.Equals(other);
            else
                return (object)other == null;
        }

        public static bool operator != (DocumentoTestataPersonalizzataMG obj, DocumentoTestataPersonalizzataMG other)
        {
            // Defined as the negation of ==, so the two operators cannot disagree.
            return !(obj == other);
        }

		
		//Metodo virtualizzato con CreateKey che non richiede accesso all'istanza corrente
		public override IEntityKey CreateKey()
		{
			// Builds a key without an entity argument, so it takes no values from an instance.
			return new DocumentoTestataPersonalizzataMGKey();

		}
		public override IEntityKey CreateKey(SolraDex.AlyCE.DomainModel.IEntity currentEntity)
		{
			// Binds the new key to the given entity through the base constructor; the cast
			// requires currentEntity to be a DocumentoTestataPersonalizzataMG.
			return new DocumentoTestataPersonalizzataMGKey(((DocumentoTestataPersonalizzataMG)currentEntity));
		}
		
		#endregion // Methods

		#region // Entity Keys
			
    /// <summary>
    /// Holds three key values. While EntityOwner is set, each property reads from and writes
    /// through to that entity; otherwise the key keeps its own copy.
    /// </summary>
    [DataContract(IsReference = true)]
	public class DocumentoTestataPersonalizzataMGKey : SolraDex.AlyCE.DomainModel.BaseKey
    {
		public DocumentoTestataPersonalizzataMGKey() : base()
		{

		}

        public DocumentoTestataPersonalizzataMGKey(DocumentoTestataPersonalizzataMG currentEntity)
            : base(currentEntity)
        {

        }
        #region // IEntityKey Properties
        
		#region DittaCg18
        
        
        private decimal _dittaCg18;
		
		[DataMember]
		public decimal DittaCg18
		{
			get
			{ 
                if (EntityOwner != null)
                {
                    // Reads the owner's property, so for an owner with a Parent this ultimately
                    // returns the parent document's Ditta.
                    return ((DocumentoTestataPersonalizzataMG)EntityOwner).DittaCg18;
                }
                else
                {
                    // With no owner the key holds its own value, which is 0 until assigned.
                    return _dittaCg18;
                }
			}
            set
			{ 
                // The local field is updated even when an owner exists, so the key keeps the last
                // assigned value if EntityOwner later becomes null.
                _dittaCg18 = value;
                
                // As a nested class, the key may call the owner's private setter. For an owner
                // with a Parent, that write is stored silently and the owner's getter keeps
                // returning the parent's value.
                if (EntityOwner != null)
                {
                    ((DocumentoTestataPersonalizzataMG)EntityOwner).DittaCg18 = value;
                }
			} 
		}		
		#endregion // DittaCg18
		
		#region NumregCo99
        
        
        private string _numregCo99;
		
		[DataMember]
		public string NumregCo99
		{
			get
			{ 
                if (EntityOwner != null)
                {
                    return ((DocumentoTestataPersonalizzataMG)EntityOwner).NumregCo99;
                }
                else
                {
                    return _numregCo99;
                }
			}
            set
			{ 
                _numregCo99 = value;
                
                // Traced for a detached owner whose CurrentKey is this key: setting "A" here calls
                // the owner setter, which raises events, stores "A" and sets CurrentKey.NumregCo99
                // again. That second pass reaches the owner with an equal value and ends in its
                // silent branch.
                if (EntityOwner != null)
                {
                    ((DocumentoTestataPersonalizzataMG)EntityOwner).NumregCo99 = value;
                }
			} 
		}		
		#endregion // NumregCo99
		
		#region Prog
        
        
        private decimal _prog;
		[DataMember]
		public decimal Prog
		{
			get
			{ 
                if (EntityOwner != null)
                {
                    return ((DocumentoTestataPersonalizzataMG)EntityOwner).Prog;
                }
                else
                {
                    // Defaults to 0 here, whereas an entity built by its constructor starts with
                    // Prog at 1.
                    return _prog;
                }
			}
            set
			{ 
                _prog = value;
                
                // The owner's Prog setter is public and never calls back into the key, so this
                // write-through is a single step. It raises the owner's change events when the
                // value differs.
                if (EntityOwner != null)
                {
                    ((DocumentoTestataPersonalizzataMG)EntityOwner).Prog = value;
                }
			} 
		}		
		#endregion // Prog
		
#endregion //IEntityKey Properties
	}
    #endregion // Entity Keys

		#region // Database information

        /// <summary>
        /// Maps each property to its column in the DO17_DOCTESTAPERS table. Each column name is the
        /// DO17_ prefix plus the property name in upper case. Properties ending in a two-letter
        /// suffix and number get an underscore before the suffix, as in DittaCg18 becoming
        /// DO17_DITTA_CG18.
        /// </summary>
        public static class DatabaseInformations
        {
			public const string TableName = "DO17_DOCTESTAPERS";
            #region // Fileds Database Informations

            public const string Alfpers1 = "DO17_ALFPERS1";
            public const string Alfpers10 = "DO17_ALFPERS10";
            public const string Alfpers11 = "DO17_ALFPERS11";
            public const string Alfpers12 = "DO17_ALFPERS12";
            public const string Alfpers2 = "DO17_ALFPERS2";
            public const string Alfpers3 = "DO17_ALFPERS3";
            public const string Alfpers4 = "DO17_ALFPERS4";
            public const string Alfpers5 = "DO17_ALFPERS5";
            public const string Alfpers6 = "DO17_ALFPERS6";
            public const string Alfpers7 = "DO17_ALFPERS7";
            public const string Alfpers8 = "DO17_ALFPERS8";
            public const string Alfpers9 = "DO17_ALFPERS9";
            public const string Datapers1 = "DO17_DATAPERS1";
            public const string Datapers2 = "DO17_DATAPERS2";
            public const string Datapers3 = "DO17_DATAPERS3";
            public const string Datapers4 = "DO17_DATAPERS4";
            public const string Datapers5 = "DO17_DATAPERS5";
            public const string Datapers6 = "DO17_DATAPERS6";
            public const string DittaCg18 = "DO17_DITTA_CG18";
            public const string FlgPers1 = "DO17_FLGPERS1";
            public const string FlgPers2 = "DO17_FLGPERS2";
            public const string FlgPers3 = "DO17_FLGPERS3";
            public const string FlgPers4 = "DO17_FLGPERS4";
            public const string IdmediaCg99 = "DO17_IDMEDIA_CG99";
            public const string IndPers1 = "DO17_INDPERS1";
            public const string IndPers2 = "DO17_INDPERS2";
            public const string Numpers1 = "DO17_NUMPERS1";
            public const string Numpers10 = "DO17_NUMPERS10";
            public const string Numpers11 = "DO17_NUMPERS11";
            public const string Numpers12 = "DO17_NUMPERS12";
            public const string Numpers2 = "DO17_NUMPERS2";
            public const string Numpers3 = "DO17_NUMPERS3";
            public const string Numpers4 = "DO17_NUMPERS4";
            public const string Numpers5 = "DO17_NUMPERS5";
            public const string Numpers6 = "DO17_NUMPERS6";
            public const string Numpers7 = "DO17_NUMPERS7";
            public const string Numpers8 = "DO17_NUMPERS8";
            public const string Numpers9 = "DO17_NUMPERS9";
            public const string NumregCo99 = "DO17_NUMREG_CO99";
            public const string Prog = "DO17_PROG";
            #endregion
       }
        #endregion // Database information

        #region // Entity information
        /// <summary>
        /// Each constant equals the string passed to OnPropertyChanging and OnPropertyChanged for
        /// that property, so notification names can be compared against these constants.
        /// </summary>
        public static class Informations
        {
			public const string EntityName = "DocumentoTestataPersonalizzataMG";
			public const string EntitySetName = "DocumentoTestataPersonalizzataMGSet";

            #region // Fields
            public const string Alfpers1 = "Alfpers1";
            public const string Alfpers10 = "Alfpers10";
            public const string Alfpers11 = "Alfpers11";
            public const string Alfpers12 = "Alfpers12";
            public const string Alfpers2 = "Alfpers2";
            public const string Alfpers3 = "Alfpers3";
            public const string Alfpers4 = "Alfpers4";
            public const string Alfpers5 = "Alfpers5";
            public const string Alfpers6 = "Alfpers6";
            public const string Alfpers7 = "Alfpers7";
            public const string Alfpers8 = "Alfpers8";
            public const string Alfpers9 = "Alfpers9";
            public const string Datapers1 = "Datapers1";
            public const string Datapers2 = "Datapers2";
            public const string Datapers3 = "Datapers3";
            public const string Datapers4 = "Datapers4";
            public const string Datapers5 = "Datapers5";
            public const string Datapers6 = "Datapers6";
            public const string DittaCg18 = "DittaCg18";
            public const string FlgPers1 = "FlgPers1";
            public const string FlgPers2 = "FlgPers2";
            public const string FlgPers3 = "FlgPers3";
            public const string FlgPers4 = "FlgPers4";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string IndPers1 = "IndPers1";
            public const string IndPers2 = "IndPers2";
            public const string Numpers1 = "Numpers1";
            public const string Numpers10 = "Numpers10";
            public const string Numpers11 = "Numpers11";
            public const string Numpers12 = "Numpers12";
            public const string Numpers2 = "Numpers2";
            public const string Numpers3 = "Numpers3";
            public const string Numpers4 = "Numpers4";
            public const string Numpers5 = "Numpers5";
            public const string Numpers6 = "Numpers6";
            public const string Numpers7 = "Numpers7";
            public const string Numpers8 = "Numpers8";
            public const string Numpers9 = "Numpers9";
            public const string NumregCo99 = "NumregCo99";
            public const string Prog = "Prog";
            #endregion

            #region // Navigation properties
            /// <summary>
            /// The Parent setter raises its notifications under this same string.
            /// </summary>
            public const string Parent = "Parent";
            #endregion
        }
        #endregion
	}
}
