using System;
using System.Collections.Generic;


namespace SolraDex.AlyCE.Common.Messages
{
    /// <summary>  
    ///  Clase para los c&#243;digos de mensaje  
    /// </summary>  
    public class MessageCodes
    {
        /// <summary>
        /// Valor  
        /// </summary>
        public Int64 Value { get; private set; }

        /// <summary>  
        /// Inicializa una nueca instancia de la clase <see cref="MessageCodes"/>.  
        /// </summary>  
        protected MessageCodes() { }

        /// <summary>  
        /// Inicializa una nueca instancia de la clase <see cref="MessageCodes"/>.  
        /// </summary>  
        /// <param name="value">Valor</param>  
        public MessageCodes(Int64 value) { Value = value; }

        /// <summary>  
        /// Operador impl&#237;cito de conversi&#243;n a <see cref="long"/> desde una instancia   
        /// de <see cref="MessageCodes"/>
        /// </summary>  
        /// <param name="value">Instancia de <see cref="MessageCodes"/> a convertir</param>  
        public static implicit operator Int64(MessageCodes value) { return value.Value; }

        /// <summary>  
        /// Operador impl&#237;cito de conversi&#243;n a <see cref="MessageCodes"/> desde un long  
        /// </summary>  
        /// <param name="value">Instancia de <see cref="long"/> a convertir</param>  
        public static implicit operator MessageCodes(Int64 value) { return new MessageCodes(value); }

        /// <summary>
        /// Each code is a reference-type instance created from a long through the implicit
        /// conversion, so two fields with the same number are still different objects; compare them
        /// through Value or the long conversion, not by reference.
        /// </summary>
        public static readonly MessageCodes Unknown = 25207;

        public static readonly MessageCodes UserNameOrPasswordNotValid = 19832;//The user name and password doesn't exists

        public static readonly MessageCodes UserSessionNotValid = 72964;//The user session has expired, please login in again

        public static readonly MessageCodes InvalidBSAssociationCode = 84171;//BS-0001 : No se ha categorizado esta entidad o su relación con

        public static readonly MessageCodes InvalidRootAssociationCode = 84172;//BS-0002 : Los objetos agregados pertenecen a una entidad del tipo {0}

        public static readonly MessageCodes UnhandledException = 25201;//Unhandled Exception

        public static readonly MessageCodes InvalidTPHInheritance = 84173;//DE-0001 : El atributo TablePerHierarchy solo puede usarse en clases hijas de un tipo que herede de DataEntity

        public static readonly MessageCodes InvalidTPHPropertyType = 84174;//DE-0002: El establecimiento de propiedades TablePerHierarchy en una clase sin atributo TablePerHierarchy permitidas

        /// <summary>
        /// Shares the number 25201 with UnhandledException, so once converted to long the two
        /// cannot be told apart.
        /// </summary>
        public static readonly MessageCodes StackTrace = 25201;//Stack Trace

        public static readonly MessageCodes InvalidAlphaNumericType = 84178;//DE-0006 : La propiedad AlphaNumeric solo puede usarse en propiedades de tipo cadena

        public static readonly MessageCodes InvalidAllowedCharsAttribute = 84179;//DE-0007 : La propiedad solo permite indicar caracteres admitidos y no admitidos en propiedades de tipo cadena

        public static readonly MessageCodes GreaterThanOrEqualZeroRequired = 84180;//DE-0008 : El campo '{0}' debe ser mayor o igual que cero

        public static readonly MessageCodes GreaterThanZeroRequired = 84181;//DE-0009 : El campo '{0}' debe ser mayor que cero

        public static readonly MessageCodes LessThanOrEqualZeroRequired = 84182;//DE-0010 : El campo '{0}' debe ser menor o igual que cero

        public static readonly MessageCodes LessThanZeroRequired = 84183;//DE-0011 : El campo '{0}' debe ser menor que cero

        public static readonly MessageCodes NotEqualZeroRequired = 84184;//DE-0012 : El campo '{0}' debe ser distinto que cero

        public static readonly MessageCodes InvalidCurrencyType = 84185;//DE-0013 : La propiedad AlyCECurrecnyFormatAttribute solo es válida en propiedades decimales

        public static readonly MessageCodes EntityInfoDivisaNotAvailable = 84186;//DSL-0013 : Debe obtener los datos de divisas antes de poder modificar la entidad

        /// <summary>
        /// Codes 84180 to 84197 form a consecutive block of field checks; LowerCaseRequired takes
        /// 84188, so 84187 is not used by any field here.
        /// </summary>
        public static readonly MessageCodes LowerCaseRequired = 84188;

        public static readonly MessageCodes MandatoryRequired = 84189;//DE-0016 : El campo '{0}' es obligtorio

        public static readonly MessageCodes InvalidMaxTextLength = 84190;//DE-0017 : La propiedad AlyCEMaxTextLength solo se puede usar en cadenas

        public static readonly MessageCodes PaddingRequired = 84191;//DE-0018 : No se han indicado los valores de PaddingChar y PaddingType o no son válidos

        public static readonly MessageCodes UpperCaseRequired = 84192;

        public static readonly MessageCodes InvalidFormedNumber = 84193;

        public static readonly MessageCodes InvalidPercentage = 84194;

        public static readonly MessageCodes TrimRequired = 84195;

        public static readonly MessageCodes ValidIdentifier = 84196;

        public static readonly MessageCodes DuplicatedProperty = 84197;

        /// <summary>
        /// Sits outside the 842xx and 841xx ranges used by the neighbouring field-check codes.
        /// </summary>
        public static readonly MessageCodes OutOfRangeValue = 59931;//Out Of Range Value

        public static readonly MessageCodes InvalidQuantityType = 84198;//DE-0035 : La propiedad AlyCEQuantityFormatAttribute solo es válida en propiedades decimales

        public static readonly MessageCodes InvalidExclusiveGroup = 84199;//SDDL-0001: Los diferentes valores de ExclusiveGroup para una propiedad no son consistentes

        public static readonly MessageCodes AmbiguousMapping = 84200;//SDDL-0002: Ambiguous mapping found. Target: '{0}' and '{1}' properties on Entity '{2}'

        public static readonly MessageCodes InvalidFlagAttribute = 84228;//DE-0025 : El atributo Flag solo es válido en el ID de una entidad

        public static readonly MessageCodes InvalidEditPathAttribute = 84229;//DE-0037 : El atributo AlyCEEditPath solo es válido en el ID de una entidad

        /// <summary>
        /// Numbered 84175 although it is declared after 84229; numbers are not kept in declaration
        /// order, so check every field before reusing a value.
        /// </summary>
        public static readonly MessageCodes InvalidEntityStateForOperation = 84175;//DE-0003 : Esta operación sólo está permitida hasta contabilizar la entidad

        public static readonly MessageCodes InvalidEntityDLForOperation = 84201;//SDDL-0003: Requested Data Layer is not available, current available Data Layers are '{0}'\n

        public static readonly MessageCodes MetaDataIsRemoved = 84203;//SDDL-0005: Metadata of the entity is removed

        public static readonly MessageCodes InvalidEntityGraph = 84205;

        public static readonly MessageCodes ErrorReadingData = 25414; // Internal error

        public static readonly MessageCodes BizConcurrency = 84219; // Concurrency exception

        public static readonly MessageCodes OperationFailed = 42144; // Operation failed

        public static readonly MessageCodes UserWithoutPermission = 59443; // User without permission

        public static readonly MessageCodes UserCanNotDelete = 85754; // Can't be deleted

        public static readonly MessageCodes UserCanNotAdd = 34817; // Can't be added

        /// <summary>
        /// Same number as UserWithoutPermission (59443), so a failed update yields the same code as
        /// a permission failure.
        /// </summary>
        public static readonly MessageCodes UserCanNotUpdate = 59443; // User without permission

        public static readonly MessageCodes Value_Not_Allowed = 59985; // Value not allowed for {0}

        public static readonly MessageCodes ArgumentOutOfRange_Index = 84176; // Index is out of range

        public static readonly MessageCodes ArgumentOutOfRange_Count = 84177; // Count is out of range

        /// <summary>
        /// The ArgumentOutOfRange codes are not consecutive: 84176, 84177, 84202 and 84204, with
        /// 84203 taken by MetaDataIsRemoved.
        /// </summary>
        public static readonly MessageCodes ArgumentOutOfRange_NeedNonNegNum = 84202;

        /// <summary>  
        /// Mensaje que indica que no se puede a&#241;adir la linea a la posici&#243;n indicada porque es superior al numero de elementos de la  
        /// colecci&#243;n  
        /// </summary>  
        public static readonly MessageCodes ArgumentOutOfRange_BiggerThanCollection = 84204; // Position {0} is bigger than collection count

        /// <summary>
        /// The three Entity_ codes below all use 84206, so a caller receiving this number cannot
        /// tell which publishing rule failed.
        /// </summary>
        public static readonly MessageCodes Entity_CannotChangeThisPropertyOncePublished = 84206; // Can't set this property once published

        public static readonly MessageCodes Entity_CannotDeleteThisPropertyBeforePublishing = 84206;

        public static readonly MessageCodes Entity_CannotSetThisPropertyBeforePublishing = 84206; // Can't set this property until entity publish

        public static readonly MessageCodes Plugin_Not_Registered = 84207; // Plugin not registered

        public static readonly MessageCodes Multiple_Registered_Implementation_Found = 84208; // Multiple registered implementation found

        public static readonly MessageCodes Provided_Implementation_Does_Not_Match_Interface = 84209;

        public static readonly MessageCodes Plugin_Implementation_Creation_Error = 84210; // Error creating plugin implementation


        /// <summary>
        /// Codes 84211 to 84216 are used for the descriptor and description entries, so new codes
        /// should start above this block or in a free gap.
        /// </summary>
        public static readonly MessageCodes EntityDescriptor = 84211;

        public static readonly MessageCodes EntityDescriptions = 84212;

        public static readonly MessageCodes PropertyDescriptor = 84213;

        public static readonly MessageCodes PropertyDescriptions = 84214;

        public static readonly MessageCodes InternalRelationDescriptor = 84215;

        public static readonly MessageCodes ExternalRelationDescriptor = 84216;


        /// <summary>
        /// Conversion to long dereferences the instance, so converting a null MessageCodes throws
        /// NullReferenceException.
        /// </summary>
        public static readonly MessageCodes ConfirmAllChanges = 80858; // Confirm all changes
    }
}
