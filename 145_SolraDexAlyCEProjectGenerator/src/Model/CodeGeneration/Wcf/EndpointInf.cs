using System.Collections.Generic;
using SolraDex.AlyCE.ProjectGenerator.Extension;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Wcf
{
    /// <summary>
    ///     Service config info
    /// </summary>
    public class ServiceConfigInfo
    {
        /// <summary>
        ///     File name
        /// </summary>
        public string FileName { get; set; }

        /// <summary>
        ///     Constructor
        /// </summary>
        public ServiceConfigInfo()
        {
            // All lists are created up front so that callers add items without null checks.
            Endpoints = new List<EndpointInfo>();
            Bindings = new List<BindingInfo>();
            Behaviours = new List<BehaviourInfo>();
            Addresses = new List<AddressInfo>();
            Services = new List<ServiceInfo>();
        }

        /// <summary>
        ///     Collection of Services
        /// </summary>
        public ICollection<ServiceInfo> Services { get; private set; }

        /// <summary>
        ///     Collection of Addresses
        /// </summary>
        public ICollection<AddressInfo> Addresses { get; private set; }

        /// <summary>
        ///     Endpoint
        /// </summary>
        public ICollection<EndpointInfo> Endpoints { get; private set; }

        /// <summary>
        ///     Binding
        /// </summary>
        public ICollection<BindingInfo> Bindings { get; private set; }

        /// <summary>
        ///     Bheaviours
        /// </summary>
        public ICollection<BehaviourInfo> Behaviours { get; private set; }
    }

    /// <summary>
    ///     Address config info
    /// </summary>
    public class AddressInfo : ConfigInfo
    {
        /// <summary>
        ///     Address
        /// </summary>
        public string Address { get; set; }

        /// <summary>
        ///     Service
        /// </summary>
        public string Service { get; set; }

        /// <summary>
        ///     Returns xml logic representation
        /// </summary>
        public override string ToConfigString()
        {
            // The output is an insert transform element. With Address "Orders" and Service
            // "X.OrderService" it gives relativeAddress="~/Orders.svc" service="X.OrderService".
            return string.Format("<add relativeAddress=\"~/{0}.svc\" service=\"{1}\" xdt:Transform=\"Insert\" />", Address, Service);
        }
    }

    /// <summary>
    ///     Service info
    /// </summary>
    public class ServiceInfo : ConfigInfo
    {
        private readonly string _serviceInfo;

        /// <summary>
        ///     Constructor
        /// </summary>
        /// <param name="serviceInfo"></param>
        public ServiceInfo(string serviceInfo)
        {
            // The text is stored as given; it is wrapped and formatted only when the config string
            // is built.
            _serviceInfo = serviceInfo;
        }

        /// <summary>
        ///     Returns xml logic representation
        /// </summary>
        public override string ToConfigString()
        {
            // The stored text is the inner XML of the service element. If it is not well formed
            // XML, formatting can fail.
            return string.Format("<service>{0}</service>", _serviceInfo).ToFormattedInnerXml();
        }
    }

    /// <summary>
    ///     Endpoint config information
    /// </summary>
    public class EndpointInfo : ConfigInfo
    {
        private readonly string _endpointInfo;

        /// <summary>
        ///     Constructor
        /// </summary>
        /// <param name="endpointInfo"></param>
        public EndpointInfo(string endpointInfo)
        {
            _endpointInfo = endpointInfo;
        }

        /// <summary>
        ///     Returns xml logic representation
        /// </summary>
        public override string ToConfigString()
        {
            // The endpoint text goes inside an endpoints wrapper before formatting.
            return string.Format("<endpoints>{0}</endpoints>", _endpointInfo).ToFormattedInnerXml();
        }
    }

    /// <summary>
    ///     BindingInfo
    /// </summary>
    public class BindingInfo : ConfigInfo
    {
        private readonly string _bindingInfo;

        /// <summary>
        ///     Constructor
        /// </summary>
        /// <param name="bindingInfo"></param>
        public BindingInfo(string bindingInfo)
        {
            _bindingInfo = bindingInfo;
        }

        /// <summary>
        ///     Returns xml logic representation
        /// </summary>
        public override string ToConfigString()
        {
            // The binding text goes inside a bindings wrapper before formatting.
            return string.Format("<bindings>{0}</bindings>", _bindingInfo).ToFormattedInnerXml();
        }
    }

    /// <summary>
    ///     Behaviour info
    /// </summary>
    public class BehaviourInfo : ConfigInfo
    {
        private readonly string _bahaviourInfo;

        /// <summary>
        ///     Constructor
        /// </summary>
        /// <param name="bahaviourInfo"></param>
        public BehaviourInfo(string bahaviourInfo)
        {
            _bahaviourInfo = bahaviourInfo;
        }

        /// <summary>
        ///     Returns xml logic representation
        /// </summary>
        public override string ToConfigString()
        {
            // The element is spelled "behaviours"; whatever reads the output must expect that
            // name.
            return string.Format("<behaviours>{0}</behaviours>", _bahaviourInfo).ToFormattedInnerXml();
        }
    }
}
