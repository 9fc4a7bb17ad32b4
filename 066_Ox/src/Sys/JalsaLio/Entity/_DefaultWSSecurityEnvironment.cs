/*
 * Default security environment whose rights grant full access, built once when the type
 * initializes. Its dictionary and access controller properties read live from
 * OxRuntimeWSDictionnary on each call. Default always returns the shared all-access rights.
 */
using System;
using System.Collections.Generic;

using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.WSDictionnay;



namespace Ox.Sys.JalsaLio.Entity
{
  [Serializable]
    sealed internal class _DefaultWSSecurityEnvironment : OxObject, IMelneLinSecurityEnvironment
    {
      private static readonly IOxAccessRights _AllAccessRights = init();

      public static IOxAccessRights AllAccessRights
      {
        get { return _AllAccessRights; }
      }

      /// <summary>
      /// Sets AllAccess first. Then, only when both a factory and a dictionary are available, it
      /// adds one definition per public service; otherwise WServices is left as constructed.
      /// </summary>
      static private IOxAccessRights init()
      {
        var rez=new OxAccessRights();
        rez.AllAccess=true;
        if (OxRuntimeWSDictionnary.FactoryWSDictonary!=null)
        {
          var dico=OxRuntimeWSDictionnary.FactoryWSDictonary.GetWSDictonary();
          if (dico!=null)
          {
            List<MelneLinDefinition> lst=new List<MelneLinDefinition>();
            foreach (IMelneLinInfos item in dico.WSInfos)
            {
              // The factory result is cast to MelneLinDefinition to match the array type assigned
              // to WServices.
              if (item.Public) lst.Add((MelneLinDefinition)EntitySecurityFactories.WSDefinitionFactory.NewWSDefinition(item));
            }
            rez.WServices=lst.ToArray();
          }
        }
        return rez;
        
      }
      
      internal _DefaultWSSecurityEnvironment()
      {
       
      }

      public IMelneLinDictonary WSDictionnay
      {
        get { return OxRuntimeWSDictionnary.ServiceAccessController.WSDitionary; }
      }

      public IOxServiceAccessController ServiceAccessController
      {
        get { return OxRuntimeWSDictionnary.ServiceAccessController; }
      }

      public IOxAccessRights Default
      {
        get
        {
         return AllAccessRights; 
        }
      }
    }

}
