namespace Ox.Sys.JalsaLio.Entity 
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;

    using Ox.Framework.Sys;


    /// <remarks>
    /// [assembly:EntityAssemblyAttribute()]
    /// </remarks>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    public sealed class EntityAssemblyAttribute : PRISATROBaseAttribute
    {

    }
}
