// Written from the callers in this part (the original file is missing): the contracts and
// small types of this namespace that the code uses.

using Ox.CommonApplicationServices;
using Ox.Framework.Sys.AOP;
using Ox.Framework.Sys.PRISATROFactoryServices.Classes;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Framework.Sys.Utils;
using Ox.InternalConstants.Resources;
using Ox.InternalConstants.WebServices;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxComponentModel;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;

namespace Ox.Sys.JalsaLio
{
    public interface IServicePropertyInfos
    {
        string Name { get; }
        string IdentifName { get; }
        string FieldName { get; }
        Type TypeOfValue { get; }
        object DefaultValue { get; }
        ServicePropertyOptions Options { get; }
        int Order { get; }
    }

    public interface IServiceValidator
    {
        /// <summary>The result of the rules of the validator for the instance.</summary>
        IResult Validate(object instance);
        /// <summary>Whether the validator checks values described by the property information.</summary>
        bool CanValidate(IServicePropertyInfos propertyInfos);
        /// <summary>The result of the rules of the validator for the value.</summary>
        IResult Validate(IServicePropertyInfos propertyInfos, object value);
    }
}
