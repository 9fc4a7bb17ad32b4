namespace BRANOVIK.ServizioFEPassiva {
    using System.Runtime.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="SearchClauseArgType", Namespace="http://schemas.datacontract.org/2004/07/KnosFE.KnownValues")]
    internal enum SearchClauseArgType : int {
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        FieldName = 1,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        InnerSearchClause = 2,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        IntValue = 3,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        StringValue = 4,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        BooleanValue = 5,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        DoubleValue = 6,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        DateTimeValue = 7,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="SearchClauseOperator", Namespace="http://schemas.datacontract.org/2004/07/KnosFE.KnownValues")]
    internal enum SearchClauseOperator : int {
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        IsNull = 1,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        IsNotNull = 2,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        AND = 3,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        OR = 4,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        NOT = 5,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        LessThan = 6,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        LessEqual = 7,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Equal = 8,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        NotEqual = 9,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        GreaterEqual = 10,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        GreaterThan = 11,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        StringLike = 12,

        [System.Runtime.Serialization.EnumMemberAttribute()]
        StringStartWith = 13,

        [System.Runtime.Serialization.EnumMemberAttribute()]
        StringEndWith = 14,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        StringContains = 15,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="TipoMessaggioSdI", Namespace="http://schemas.datacontract.org/2004/07/KnosFE.KnownValues")]
    internal enum TipoMessaggioSdI : int {
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        RC = 1,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        NS = 2,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        MC = 3,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        NE = 4,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        DT = 5,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        AT = 6,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        MT = 7,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        SE = 8,
    }
}
