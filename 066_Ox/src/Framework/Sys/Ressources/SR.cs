// The resource strings of the framework (the generated resource class is missing): written
// in plain form from the names the code reads.
namespace Ox.Framework.Sys.Ressources
{
    internal static class SR
    {
        internal const string ClassUtilsConversionFailed = "The conversion of the value failed.";
        internal const string ReflexionUtils_tNotAssigned = "The type is not assigned.";
        internal const string TypeUtils_TypeNameIsNull = "The type name is null.";
        internal const string NullTypeOfManufacturedInstance_NotFound = "The type {0} of the manufactured instance was not found.";
        internal const string AbstractFactoryAttribute_FullNameTypeNotDefined = "The full name of the type is not defined.";
    }
}
