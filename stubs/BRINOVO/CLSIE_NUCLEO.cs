// Stand-in for the VB6 COM server BRINOVO: the ERP's core object CLSIE_NUCLEO (coclass
// 6af223c3-06be-4bd5-a77a-12e0f72044af), which the Service Bus service (052) creates for each database and
// company and whose ServiceBus it drives. It keeps the session's connection data and company, builds the
// session's global object (FWBO_LibSrv) from them in Inizializza, and hands out the service bus (049's
// ClsServiceBus) initialized with it. The ERP's user sign-in is not rebuilt: Inizializza only needs the
// server, the database and the company.
using System;
using System.Runtime.InteropServices;
using FWBO_LibSrv;
using QUARINIA;

namespace BRINOVO
{
    [ComImport]
    [Guid("D77A03FA-B3A3-429B-8051-81A6F8D0A57B")]
    [CoClass(typeof(CLSIE_NUCLEOClass))]
    public interface CLSIE_NUCLEO : _CLSIE_NUCLEO
    {
    }

    [Guid("6af223c3-06be-4bd5-a77a-12e0f72044af")]
    [ClassInterface(ClassInterfaceType.None)]
    public class CLSIE_NUCLEOClass : CLSIE_NUCLEO
    {
        private string _codiceDitta, _nomeServer, _nomeDB, _userIdDB, _passwordDB, _gruppoUtenti, _utenteCorrente, _pwdUtente;
        private CLSFW_Global _global;
        private ClsServiceBus _serviceBus;

        public void set_CodiceDitta(ref string value) => _codiceDitta = value;
        public void set_NomeServer(ref string value) => _nomeServer = value;
        public void set_NomeDB(ref string value) => _nomeDB = value;
        public void set_UserIdDB(ref string value) => _userIdDB = value;
        public void set_PasswordDB(ref string value) => _passwordDB = value;
        public void set_GruppoUtenti(ref string value) => _gruppoUtenti = value;
        public void set_UtenteCorrente(ref string value) => _utenteCorrente = value;
        public void set_PwdUtente(ref string value) => _pwdUtente = value;

        public bool Inizializza(bool SingolaCrittografia = true)
        {
            int ditta;
            if (string.IsNullOrEmpty(_nomeServer) || string.IsNullOrEmpty(_nomeDB) || !int.TryParse(_codiceDitta, out ditta))
            {
                return false;
            }
            _global = new CLSFW_GlobalClass
            {
                Gcls_LibConnect = new CLSFW_LibConnectClass(_nomeServer, _nomeDB, _userIdDB, _passwordDB),
                Gcls_DittaCorrente = new CALNELIN_ANAGDITTA.CLSCO_DITTABASEClass { CodDitta = ditta },
            };
            _serviceBus = null;
            return true;
        }

        /// <summary>The service bus of the session (none before Inizializza).</summary>
        public object ServiceBus
        {
            get
            {
                if (_serviceBus == null && _global != null)
                {
                    var bus = new ClsServiceBus();
                    var global = _global;
                    bus.Initialize(ref global);
                    _serviceBus = bus;
                }
                return _serviceBus;
            }
        }
    }
}
