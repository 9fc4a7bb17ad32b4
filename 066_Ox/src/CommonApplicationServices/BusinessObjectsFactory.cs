/*
 * Exposes one shared factory each for address, contact and order business objects through static
 * properties typed by their interfaces. The factories are private nested classes, each created
 * once in a static readonly field, so every caller gets the same factory instance. Each call on a
 * factory builds a new business object.
 */
using System;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Services;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Repository;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// StandardBusinessObjectFactory
    /// </summary> 
    public static class BusinessObjectsFactory
    {
        private sealed class InnerAddressBOFactory
        : AbstractEntityFactory<IAddressBO>, IAddressBOFactory
        {
            public IAddressBO NewAdressBO()
            {
                return new AddressBO();
            }
        }

        /// <summary>
        /// Created once when the type initializes and never replaced.
        /// </summary>
        private static readonly IAddressBOFactory _AddressBOFactory = new InnerAddressBOFactory();

        private sealed class InnerContactBOFactory
        : AbstractEntityFactory<IContactBO>, IContactBOFactory
        {
            /// <summary>
            /// When createAdress is true, the contact is built around a fresh AddressBO. When it is
            /// false, the call falls back to the parameterless overload, which uses ContactBO's
            /// default constructor.
            /// </summary>
            public IContactBO NewContactBO(Boolean createAdress)
            {
                if (createAdress)
                {
                    return new ContactBO(new AddressBO());
                }
                else
                {
                    return this.NewContactBO();
                }
            }

            public IContactBO NewContactBO()
            {
                return new ContactBO();
            }
        }

        private static readonly IContactBOFactory _ContactBOFactory = new InnerContactBOFactory();

        private sealed class InnerOrderBOFactory
        : AbstractEntityFactory<IOrderBO>, IOrderBOFactory
        {
            public IOrderBO NewOrderBO()
            {
                return new OrderBO();
            }

            /// <summary>
            /// The order factory also builds order items, so one factory serves both levels of an
            /// order.
            /// </summary>
            public IOrderItemBO NewOrderItemBO()
            {
                return new OrderItemBO();
            }
        }

        private static readonly IOrderBOFactory _OrderBOFactory = new InnerOrderBOFactory();

        /// <summary>
        /// Factory pour creer les ibusinessobject pour la gestion des commandes
        /// </summary>
        public static IOrderBOFactory OrderBOFactory
        {
            // Returns the same instance on every call, so any state a factory keeps is shared by
            // all its callers.
            get { return _OrderBOFactory; }
        }
        /// <summary>
        /// Factory pour créer les ibusinessobject pour la gestion des contacts
        /// </summary>
        public static IContactBOFactory ContactBOFactory
        {
            get { return _ContactBOFactory; }
        }
        /// <summary>
        /// Factory pour créer les ibusinessobject pour la gestion des adresses
        /// </summary>
        public static IAddressBOFactory AddressBOFactory
        {
            get { return _AddressBOFactory; }
        }



    }
}
