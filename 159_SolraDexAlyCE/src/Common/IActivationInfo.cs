/*
 * Names a class by namespace, class name and assembly, and resolves it to a runtime Type.
 */
using System;
using System.Reflection;

namespace SolraDex.AlyCE.Common
{
  public interface IActivationInfo
  {
    string FullClassName { get; set; }
    string ClassName { get; set; }
    string AssemblyName { get; set; }
    string Namespace { get; set; }
    Type ResolveType();
  }
}
