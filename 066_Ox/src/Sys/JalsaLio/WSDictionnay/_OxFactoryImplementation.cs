/*
 * Factories that turn attributes found through OxControlerWebServiceInfo into the description
 * objects. The assembly factory returns null for an assembly without a contract attribute. The
 * service factory builds one MelneLinInfos per service attribute. The method factory builds
 * methods, their OxId entries and virtual methods. The method factory reports missing data in two
 * ways: no method attributes, or MultiOxId without id attributes, throws, while no virtual
 * methods, or MultiOxId not set, returns null, which the callers check before use.
 */
using System.Collections.Generic;
using System.Reflection;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;

namespace Ox.Sys.JalsaLio.WSDictionnay
{

    internal sealed class _OxFactoryWSAssemblyInfos : IOxFactoryWSAssemblyInfos
    {
        #region IOxFactoryWSAssemblyInfos Members

        public IMelneLinAssemblyInfo NewWSAssemblyInfo(Assembly assembly)
        {
            MelneLinAssemblyContratAttribute rule = OxControlerWebServiceInfo.GetWSAssemblyContract(assembly);
            if (rule != null)
            {
                return new MelneLinAssemblyInfo(rule);
            }

            return null;
        }

        #endregion
    }

    internal sealed class _OxFactoryWSInfos : IOxFactoryWSInfos
    {
        #region IOxFactoryWSInfos Members

        public IMelneLinInfos NewWSInfos(IMelneLinAssemblyInfo assemblyInfo, MelneLinInfosAttribute rule)
        {
            return new MelneLinInfos(assemblyInfo, rule);
        }

        public IMelneLinInfos[] NewGetWSInfos(IMelneLinAssemblyInfo assemblyInfo)
        {
            // The result is used without a null check, so an empty set of rules must come back as
            // an empty array.
            MelneLinInfosAttribute[] rules = OxControlerWebServiceInfo.GetWebSericeInfos(assemblyInfo.AssemblyContrat);

            List<IMelneLinInfos> aux = new List<IMelneLinInfos>(rules.Length);
            
            foreach (MelneLinInfosAttribute r in rules)
            {
                aux.Add(NewWSInfos(assemblyInfo, r));
            }

            return aux.ToArray();
        }

        #endregion
    }

    internal sealed class _OxFactoryWSMethodInfo : IOxFactoryWSMethodInfo
    {
        #region IOxFactoryWSMethodInfo Members

        /// <summary>
        /// Builds one OxIdMethodInfo per OxIdWSMethodInfosAttribute on the reflected method, each
        /// carrying that attribute's OxId. MelneLinMethodInfos treats the null return for
        /// non-MultiOxId methods as having no extra ids.
        /// </summary>
        public IOxIdMethodInfo[] NewGetIdsMethodInfo(IMelneLinMethodInfos methodInfos)
        {
            if (methodInfos.MultiOxId)
            {
                OxIdWSMethodInfosAttribute[] att = OxControlerWebServiceInfo.GetIdWSMethodInfos(methodInfos.WSMethodInfo);
                if (CollectionUtils.IsElementArray(att))
                {
                    List<IOxIdMethodInfo> aux = new List<IOxIdMethodInfo>(att.Length);

                    foreach (OxIdWSMethodInfosAttribute a in att)
                    {
                        aux.Add(new OxIdMethodInfo(methodInfos, a.OxId));
                    }
                    
                    return aux.ToArray();
                }
                else 
                {
                    throw new OxTechnicalException("OxIdWSMethodInfosAttribute is empty : methodInfos.MultiOxId = true");
                }
            }

            return null;
        }

        public IOxIdMethodInfo NewGetIdMethodInfo(IMelneLinMethodInfos methodInfos)
        {
            return new OxIdMethodInfo(methodInfos);
        }

        #endregion

        #region IOxFactoryWSMethodInfo Members

        public IMelneLinMethodInfos NewWSMethodInfos(IMelneLinInfos wsInfos, MelneLinMethodInfosAttribute rule)
        {
            return new MelneLinMethodInfos(wsInfos, rule);
        }

        /// <summary>
        /// Constructs MelneLinMethodInfos directly, which gives the same object NewWSMethodInfos
        /// would; each one reads wsInfos.Version in its constructor.
        /// </summary>
        public IMelneLinMethodInfos[] NewGetWSMethodInfos(IMelneLinInfos wsInfos)
        {
            MelneLinMethodInfosAttribute[] rules = OxControlerWebServiceInfo.GetWebServiceMethods(wsInfos.TypeOfContract);
            if (CollectionUtils.IsElementArray(rules))
            {
                List<IMelneLinMethodInfos> aux = new List<IMelneLinMethodInfos>(rules.Length);
                foreach (MelneLinMethodInfosAttribute rule in rules)
                {
                    aux.Add(new MelneLinMethodInfos(wsInfos, rule));
                }

                return aux.ToArray();
            }
            else 
            {
                throw new OxTechnicalException("MelneLinMethodInfosAttribute not defined");
            }
        }

        #endregion

        #region IOxFactoryWSMethodInfo Members


        public IMelneLinVirtualMethodInfos NewGetVirtualWSMethod(IMelneLinMethodInfos wsMethodInfos, MelneLinVirtualMethodAttribute rule)
        {
            return new MelneLinVirtualMethodInfos(wsMethodInfos, rule);
        }

        /// <summary>
        /// Reads wsInfo.WSMethod, so the service's real methods must already be stored when this is
        /// called, as MelneLinInfos arranges.
        /// </summary>
        public IMelneLinVirtualMethodInfos[] NewGetVirtualWSMethods(IMelneLinInfos wsInfo)
        {
            MelneLinVirtualMethodAttribute[] rules = OxControlerWebServiceInfo.GetWSVirtualMethod(wsInfo.TypeOfContract);
            if (CollectionUtils.IsElementArray(rules))
            {
                List<IMelneLinVirtualMethodInfos> aux = new List<IMelneLinVirtualMethodInfos>(rules.Length);

                // One predicate instance is reused for every rule; SetValue swaps in the
                // identifier before each Find.
                using (FindByMelneLinMethodInfosIdentifier f = new FindByMelneLinMethodInfosIdentifier(wsInfo.WSMethod))
                {
                    foreach (MelneLinVirtualMethodAttribute rule in rules)
                    {
                        f.SetValue(rule.Identifier);

                        IMelneLinMethodInfos methodInfos = f.Find();
                        if (methodInfos != null)
                        {
                            aux.Add(NewGetVirtualWSMethod(methodInfos, rule));
                        }
                        else
                        {
                            // A virtual method whose Identifier matches no real method aborts the
                            // whole build rather than being skipped.
                            throw new OxTechnicalException("not found method : " + rule.Identifier);
                        }
                    }

                    return aux.ToArray();
                }
            }
            else
            {
                return null;
            }
        }
        #endregion
    }
}
