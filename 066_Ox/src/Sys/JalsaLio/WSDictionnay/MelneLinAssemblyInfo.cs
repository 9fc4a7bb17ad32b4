using System;
using System.Collections.Generic;
using System.Reflection;
using System.Xml.Serialization;
using System.Security.Permissions;

using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    [Serializable]
    public sealed class MelneLinAssemblyInfo : _MelneLinInfo<MelneLinAssemblyContratAttribute>, IMelneLinAssemblyInfo
    {
        private PRISATROList<IMelneLinInfos> _WebServices;


        [XmlIgnore()]
        public override Version Version
        {
            get { return _Version; }
        }
        protected override void ExpliciteDispose()
        {

            try
            {
                // on libére les composants internes
                ClassUtils.FreeAndNull(ref _WebServices);

            }
            finally
            {
                // on appelle le code parent en dernier
                base.ExpliciteDispose();
            }
        }
       
               #region Constructeur
       
        public MelneLinAssemblyInfo(MelneLinAssemblyContratAttribute wsAssemblyContract)
            : base(wsAssemblyContract)
        {
            SetVersion(wsAssemblyContract.Version, StandardAttributeUtils.GetSignificantAssemblyVersion(AssemblyContrat));
            _WebServices = new PRISATROList<IMelneLinInfos>(OxRuntimeWSDictionnary.FactoryWSInfos.NewGetWSInfos(this));
        }
        #endregion


        #region Impémentation de l'IMelneLinAssemblyInfo

       
        public IMelneLinInfos[] WebServices
        {
            get { return _WebServices.ToArray(); }
        }


        public Assembly AssemblyContrat
        {
            get { return this._WSInfoAttribute.AssemblyContrat; }
        }
        #endregion

        #region Méthode public de recherche

        // recherche par nom, les services etatns en simple exemplaires
        public IMelneLinInfos Find(string name)
        {
            using (FindByName find = new FindByName(name, _WebServices))
            {
                return find.Find();
            }
        }

      
        public IMelneLinInfos Find(Type typeOfContractService)
        {
            using (FindMelneLinInfosByTypeOf find = new FindMelneLinInfosByTypeOf(typeOfContractService, _WebServices))
            {
                return find.Find();
            }
        }
        // recherche par groupeId les services etants en multi instance exemplaires
        public IMelneLinInfos[] FindAll(int oxGroupId)
        {
            using (FindMelneLinInfosByOxGroupId find = new FindMelneLinInfosByOxGroupId(oxGroupId, _WebServices))
            {
                return find.FindAll();
            }
        }
        #endregion
        #region Class


        private sealed class FindByName : PRISATROAbstractPredicate<IMelneLinInfos, String>
        {
            #region TDAbstractPredicate<IMelneLinInfos,string> Membres

            protected override bool FctPredicate(IMelneLinInfos val)
            {
                return OxRuntimeWSDictionnary.Comparer .Equals( val.Name, Value);
            }


            #endregion

            public FindByName(string value, IEnumerable<IMelneLinInfos> wsInfos)
                :base(value, wsInfos)
            { }
        }

        #endregion
    }
}
