#region

using System.Runtime.Serialization;

#endregion

namespace SolraDex.AlyCE.Protocol
{
	/// <summary>
	/// Direzioni di ordinamento
	/// </summary>
	[DataContract]
	public enum OrderDirections
	{
		/// <summary>
		/// Crescente
		/// </summary>
		[EnumMember]
		Ascending,

		/// <summary>
		/// Descrescente
		/// </summary>
		[EnumMember]
		Descending
	}

	/// <summary>
	/// Condizioni di filtro
	/// </summary>
	[DataContract]
	public enum CompareOperators
	{
		/// <summary>
		/// Maggiore
		/// </summary>
		[EnumMember]
		GreaterThan,
		/// <summary>
		/// Minore
		/// </summary>
		[EnumMember]
		LessThan,
		/// <summary>
		/// Maggiore o uguale
		/// </summary>
		[EnumMember]
		GreaterThanOrEqual,
		/// <summary>
		/// Minore o uguale
		/// </summary>
		[EnumMember]
		LessThanOrEqual,
		/// <summary>
		/// Contiene
		/// </summary>
		[EnumMember]
		Contains,
		/// <summary>
		/// Non contiene
		/// </summary>
		[EnumMember]
		NotContains,
		/// <summary>
		/// Inizia con
		/// </summary>
		[EnumMember]
		StartWith,
		/// <summary>
		/// Finisce con
		/// </summary>
		[EnumMember]
		EndWith,        
		/// <summary>
		/// Uguale a
		/// </summary>
		[EnumMember]
		EqualTo,
		/// <summary>
		/// Diverso da
		/// </summary>
		[EnumMember]
		NotEqualTo,
		/// <summary>
		/// E' nullo
		/// </summary>
		[EnumMember]
		IsNull,
		/// <summary>
		/// Non è nullo
		/// </summary>
		[EnumMember]
		IsNotNull,
		/// <summary>
		/// C'è in
		/// </summary>
		[EnumMember]
		In,
		/// <summary>
		/// Non c'è in
		/// </summary>
		[EnumMember]
		NotIn,
		/// <summary>
		/// Compreso tra
		/// </summary>
		[EnumMember]
		Between,
		/// <summary>
		/// Non compreso tra
		/// </summary>
		[EnumMember]
		NotBetween,
        /// <summary>
        /// Unknown
        /// </summary>
        [EnumMember]
        Unknown,
        [EnumMember] Equal = EqualTo,
        [EnumMember] Different = NotEqualTo,
        [EnumMember] NotEqualsTo = NotEqualTo,
        [EnumMember] NoContains = NotContains,
        [EnumMember] StartsWith = StartWith,
        [EnumMember] EndsWith = EndWith,
        [EnumMember] Start = StartWith,
        [EnumMember] LargerThan = GreaterThan,
        [EnumMember] LargerThanEqual = GreaterThanOrEqual,
        [EnumMember] SmallerThan = LessThan,
        [EnumMember] SmallerThanEqual = LessThanOrEqual,
        [EnumMember] Null = IsNull,
        [EnumMember] NotNull = IsNotNull,
        [EnumMember] Includes = Contains,
        [EnumMember] Exists = 17,
        [EnumMember] Is = 18,
        [EnumMember] IsTrue = 19,
        [EnumMember] IsFalse = 20,
        [EnumMember] AddEsatly = 21,
        [EnumMember] StartLike = StartWith,
        [EnumMember] EndsLike = EndWith
	}

	/// <summary>
	/// Tipologia dei valori della picklist
	/// </summary>
	[DataContract]
	public enum RangeValueType
	{
		/// <summary>
		/// Non definita
		/// </summary>
		[EnumMember]
		None,
		/// <summary>
		/// Enumeratore
		/// </summary>
		[EnumMember]
		Enum,
		/// <summary>
		/// Stringa
		/// </summary>
		[EnumMember]
		String,
		/// <summary>
		/// Intero
		/// </summary>
		[EnumMember]
		Int
	}
}
