/*
 * Declares plain data carriers for module operations: installing a page, loading process details,
 * publishing or updating a menu, changing a DSN or web API parameters, creating groups and users,
 * and reading API service replies. No class holds logic, and each property only stores what a
 * caller or serializer sets. An unset int therefore reads 0, an unset bool false and an unset
 * reference null. Variable key/value data travels as a DataObject, a list of DataItem k/v pairs
 * that several requests and both API responses reuse, so renaming or retyping a property changes
 * the shape every caller depends on.
 */
namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    public class InstallPageRequest
    {
        /// <summary>
        /// The page travels inline as an AlyantePageFile holding a filename and the whole content
        /// as one string; nothing here checks that either is set.
        /// </summary>
        public AlyantePageFile xml_page { get; set; }
        public int id_proc { get; set; }
    }

    public class InstallPageResponse
    {
        public int codice { get; set; }
        public string descrizione { get; set; }
    }

    public class AlyantePageFile
    {
        public string filename { get; set; }
        public string content { get; set; }
    }

    public class CaricaDettagliRequest
    {
        public int id_proc { get; set; }
        public string hexcolor { get; set; }
        public string icon { get; set; }
        public bool annuale { get; set; }
        public bool mdi { get; set; }
        public bool has_homepage { get; set; }
        /// <summary>
        /// Titles arrive as k/v pairs; DataObject never creates its list, so items stays null until
        /// the sender fills it.
        /// </summary>
        public DataObject traduzioni_titolo { get; set; }
        public int ordine { get; set; }
        
        
        public string codice_funzione { get; set; }
    }

    /// <summary>
    /// One key/value pair; both strings may be null, and nothing here trims or validates them.
    /// </summary>
    public class DataItem
    {
        private string kField;
        private string vField;

        public string k
        {
            get
            {
                return this.kField;
            }
            set
            {
                this.kField = value;
            }
        }

        public string v
        {
            get
            {
                return this.vField;
            }
            set
            {
                this.vField = value;
            }
        }
    }

    public class DataObject
    {
        /// <summary>
        /// Starts null because no constructor creates the list, so readers must check for null
        /// before enumerating; being a List, it keeps duplicate k values side by side rather than
        /// merging them.
        /// </summary>
        private System.Collections.Generic.List<DataItem> itemsField;
        
        public System.Collections.Generic.List<DataItem> items
        {
            get
            {
                return this.itemsField;
            }
            set
            {
                this.itemsField = value;
            }
        }
    }

    public class ResponseGetVer
    {
        public string Application { get; set; }
        public int Version { get; set; }
    }

    /// <summary>
    /// Every setting is a string except the two flags, which read false when the sender omits them;
    /// nothing here parses versione or checks the URLs.
    /// </summary>
    public class PublishMenuRequest
    {
        public string ambiente{ get; set; }
        public string dbname{ get; set; }
        public string sigla{ get; set; }
        public string versione{ get; set; }
        public string descrizione_proc{ get; set; }
        public string ip_server{ get; set; }
        public string cmd_startup{ get; set; }
        public string gruppo{ get; set; }
        public string desc_gruppo{ get; set; }
        public string menu { get; set; }
        public string mod{ get; set; }
        public string rsa_key{ get; set; }
        public string url_auth{ get; set; }
        public string dsn { get; set; }
        public string tipodb { get; set; }
        public string url_servizio { get; set; }
        public bool disable_crypt{ get; set; }
        public bool rm_tmp_dir{ get; set; }
    }

    /// <summary>
    /// Carries menu and mod like PublishMenuRequest, but identifies the target only by id_proc.
    /// </summary>
    public class UpdateMenuRequest
    {
        public int id_proc { get; set; }
        public string menu { get; set; }
        public string mod { get; set; }
    }

    public class UpdateDSNRequest
    {
        public int id_proc { get; set; }
        public string dsn { get; set; }
    }

    public class UpdateWebAPIParamsRequest
    {
        public int id_bp090 { get; set; }
        public string protocol { get; set; }
        public string ip_address { get; set; }
        /// <summary>
        /// An int, so a missing port reads as 0 rather than failing.
        /// </summary>
        public int port { get; set; }
        public string basepath { get; set; }
        public string master_user { get; set; }
        public string master_pwd { get; set; }
    }
    
    /// <summary>
    /// Repeats errcod and retcod from BaseMenuResponse instead of inheriting them and adds
    /// bp090_id, so a change to those two fields has to be made in both classes.
    /// </summary>
    public class PublishMenuResponse
    {
        public string errcod { get; set; }
        public int retcod { get; set; }
        public int bp090_id { get; set; }
    }

    public class BaseMenuResponse
    {
        public string errcod { get; set; }
        public int retcod { get; set; }
    }

    public class CreateGroupRequest
    {
        public int id_proc { get; set; }
        public string code_group { get; set; }
        public DataObject data{ get; set;}
    }

    public class CreateUserRequest
    {
        public string login_name { get; set; }
        public DataObject data{ get; set;}
    }
    
    /// <summary>
    /// Paged reply: recs holds the records as DataObject items, while count_recs, page, page_len
    /// and total_recs are separate numbers that nothing here keeps consistent with recs.Count. Both
    /// lists start null.
    /// </summary>
    public class ResponseGetApiServices
    {
        private System.Collections.Generic.List<Message> _messages;
        private System.Collections.Generic.List<DataObject> _recs;

        public System.Collections.Generic.List<Message> messages
        {
            get
            {
                return this._messages;
            }
            set
            {
                this._messages = value;
            }
        }

        public System.Collections.Generic.List<DataObject> recs
        {
            get
            {
                return this._recs;
            }
            set
            {
                this._recs = value;
            }
        }
        
        public int count_recs
        {
            get;
            set;
        }

        public int page
        {
            get;
            set;
        }
        
        public int page_len
        {
            get;
            set;
        }
        
        public int status
        {
            get;
            set;
        }
        public int total_recs
        {
            get;
            set;
        }
    }

    /// <summary>
    /// Single-record reply in which status and statusSpecified are independent: setting status
    /// leaves statusSpecified false unless it is set as well.
    /// </summary>
    public class ResponseApiServices
    {
        private DataObject dataField;
        private System.Collections.Generic.List<Message> messagesField;
        private int statusField;
        private bool statusFieldSpecified;

        public DataObject data
        {
            get
            {
                return this.dataField;
            }
            set
            {
                this.dataField = value;
            }
        }

        public System.Collections.Generic.List<Message> messages
        {
            get
            {
                return this.messagesField;
            }
            set
            {
                this.messagesField = value;
            }
        }

        public int status
        {
            get
            {
                return this.statusField;
            }
            set
            {
                this.statusField = value;
            }
        }

        public bool statusSpecified
        {
            get
            {
                return this.statusFieldSpecified;
            }
            set
            {
                this.statusFieldSpecified = value;
            }
        }
    }
    
    public class Message
    {

        private string msgField;

        public string msg
        {
            get
            {
                return this.msgField;
            }
            set
            {
                this.msgField = value;
            }
        }
    }
}
