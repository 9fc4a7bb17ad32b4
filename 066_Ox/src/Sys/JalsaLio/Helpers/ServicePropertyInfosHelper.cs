/*
 * Builds reflection metadata for service and entity types. Public, writable instance fields and
 * properties, including inherited ones, are collected, and members flagged by
 * IgnoreServicePropertyInfosAttribute are skipped. Each remaining member is turned into property
 * infos from its ServicePropertyInfosAttribute: name, options, default value and order. The result
 * is sorted by that order. GetDescriptionMemberEntity then walks a DescriptionEntity tree and
 * rewrites member names so that nested entity members carry their parent's path. The remaining
 * methods read single attributes for validators, provider member names and display options, each
 * with a fallback when the attribute is absent.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using Ox.Sys.JalsaLio.Entity;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity.ServiceConfiguration;
using System.Diagnostics.CodeAnalysis;

namespace Ox.Sys.JalsaLio.Helpers
{
    /// <summary>
    /// Helper de définition de type.
    /// </summary>
    [SuppressMessage("Microsoft.StyleCop.CSharp.MaintainabilityRules", "SA1401:FieldsMustBePrivate", Justification = "Reviewed. Suppression is OK here.")]
    [SuppressMessage("Microsoft.StyleCop.CSharp.ReadabilityRules", "SA1636:FileHeaderCopyrightTextMustMatch", Justification = "Reviewed. Suppression is OK here.")]
    public static class ServicePropertyInfosHelper
    {
        /// <summary>
        /// Reference type for IsEntityType and TypeOfContratEntity; a type counts as an entity when
        /// it relates to IEntity.
        /// </summary>
        static readonly Type typeOfContratEntity;

        /// <summary>
        /// Shared empty result returned when a type has no service members, so no new array is
        /// allocated per call.
        /// </summary>
        static readonly IServicePropertyInfos[] emptyIServicePropertyInfosArray;

        /// <summary>
        /// Shared empty result of GetServiceMembers.
        /// </summary>
        static readonly MemberInfo[] emptyMemberInfo;

        /// <summary>
        /// Public instance members, including those inherited from base types, used for both the
        /// field and the property scan.
        /// </summary>
        static readonly BindingFlags _BindingFilter;

        static ServicePropertyInfosHelper()
        {
            typeOfContratEntity = typeof(IEntity);
            emptyIServicePropertyInfosArray = CollectionUtils.EmptyArray<IServicePropertyInfos>();
            emptyMemberInfo = CollectionUtils.EmptyArray<MemberInfo>();
            _BindingFilter = BindingFlags.FlattenHierarchy | BindingFlags.Public | BindingFlags.Instance;
        }

        /// <summary>
        /// Définie les options du membre du type d'un type et leur noms.
        /// </summary>
        private static IServicePropertyInfos GetServicePropertyInfos(MemberInfo member)
        {
            // on récupère l'attribut de ServicePropertyInfosAttribute du membre
            ServicePropertyInfosAttribute[] atts = StandardAttributeUtils.GetCustomAttributes<ServicePropertyInfosAttribute, MemberInfo>(member, true);

            // When several attributes are found, only the first one is used.
            ServicePropertyInfosAttribute att;
            // Récupération des informations du ServicePropertyInfos
            if (CollectionUtils.IsElementArray(atts))
            {
                att = atts[0];
            }
            else
            {
                // With no attribute, the member keeps its own name, no options and a null default,
                // which the default-value logic below then resolves.
                att = new ServicePropertyInfosAttribute(null, ServicePropertyOptions.None);
            }

            // En fonction du type d'objet membre récupéré pour définir le type de retour
            string name;
            Type type;
            // Fields and properties are named by the attribute or else by the member name. Types
            // are named by the attribute or else by their XML root name. Methods, events and any
            // other member kind raise OxTechnicalException carrying the member kind.
            switch (member.MemberType)
            {
                case MemberTypes.Field:
                    name = (STRUtils.IsNullOrEmpty(att.Name) ? member.Name : att.Name);
                    type = ((FieldInfo)member).FieldType;
                    break;
                case MemberTypes.Property:
                    name = (STRUtils.IsNullOrEmpty(att.Name) ? member.Name : att.Name);
                    type = ((PropertyInfo)member).PropertyType;
                    break;
                case MemberTypes.TypeInfo:
                case MemberTypes.NestedType:
                    type = (Type)member;
                    name = (STRUtils.IsNullOrEmpty(att.Name) ? SerializationUtils.GetNameXmlRootAttribute(type) : att.Name);
                    break;
                default:
                    // non traitement ? envoi d'une exception
                    throw new OxTechnicalException(member.MemberType.ToString());
            }

            object defaultValue;
            // A nullable type keeps the attribute's default, even if it is null. A non-nullable
            // type with no attribute default takes the default of its TypeUtils definition, so it
            // never ends up with null unless that definition supplies null.
            if (ReflexionUtils.IsNullable(type))
            {
                defaultValue = att.DefaultValue;
            }
            else
            {
                if (att.DefaultValue == null)
                {
                    defaultValue = TypeUtils.Get_DefinitionType(type).ValeurDefaut;
                }
                else
                {
                    defaultValue = att.DefaultValue;
                }
            }

            // on définit les infos de retour
            return new InnerServicePropertyInfos(name, type, defaultValue, att.Options, att.Order);
        }

        /// <summary>
        /// Renome les identifiants de description des membres pour respecter la hierarchie de déclaration
        /// </summary>
        private static void RenameMemberEntity(DescriptionEntity ownerEntity, string name, IDescriptionEntity descriptionEntity)
        {
            // Each Infos must be an InnerServicePropertyInfos, otherwise the casts throw. For
            // prefix "Address" and member "City", newName is "AddressCity" and FieldName is
            // "Address.City". Name holds "AddressCity" when ownerEntity.GetName is called, and its
            // result then replaces Name.
            foreach (DescriptionMemberEntity memberEntity in descriptionEntity)
            {
                string newName = name + ((InnerServicePropertyInfos)memberEntity.Infos).Name;
                ((InnerServicePropertyInfos)memberEntity.Infos).FieldName = name + "." + ((InnerServicePropertyInfos)memberEntity.Infos).Name;
                ((InnerServicePropertyInfos)memberEntity.Infos).Name = newName;
                ((InnerServicePropertyInfos)memberEntity.Infos).IdentifName = newName;
                ((InnerServicePropertyInfos)memberEntity.Infos).Name = ownerEntity.GetName(memberEntity);

                // Recursion passes the concatenated newName as the prefix. A member "Zip" under
                // "City" therefore gets FieldName "AddressCity.Zip" and IdentifName
                // "AddressCityZip". Every level is named through the root owner's GetName.
                if (memberEntity.DescriptionType.IsEntity)
                {
                    RenameMemberEntity(ownerEntity, newName, (IDescriptionEntity)memberEntity.DescriptionType);
                }
                else if (memberEntity.DescriptionType.IsArray && memberEntity.DescriptionType.ElementDescriptionType.IsEntity)
                {
                    RenameMemberEntity(ownerEntity, newName, (IDescriptionEntity)memberEntity.DescriptionType.ElementDescriptionType);
                }
            }
        }

        /// <summary>
        /// Instance de comparaison.
        /// </summary>
        private static int Comparison(IServicePropertyInfos x, IServicePropertyInfos y)
        {
            // Ascending by Order. List.Sort is not stable, so members that share an Order may come
            // out in any relative order.
            return x.Order.CompareTo(y.Order);
        }

        /// <summary>
        /// Retourne un nouvel infos de service.
        /// </summary>
        public static IServicePropertyInfos NewServicePropertyInfos(Type type, string name, ServicePropertyOptions options, object defaultValue)
        {
            // Infos built here always have Order 0, so they sort among other order-0 members.
            return new InnerServicePropertyInfos(name, type, defaultValue, options, 0);
        }

        /// <summary>
        /// Récupérer si le membre est ignoré.
        /// </summary>
        public static bool IgnoreServicePropertyInfos(MemberInfo member)
        {
            // The first attribute decides. A member with no attribute is never ignored; one with
            // the attribute is ignored only if its Ignore value is true.
            IgnoreServicePropertyInfosAttribute[] atts = StandardAttributeUtils.GetCustomAttributes<IgnoreServicePropertyInfosAttribute, MemberInfo>(member, true);
            if (!CollectionUtils.IsElementArray(atts))
            {
                return false;
            }

            return atts[0].Ignore;
        }

        /// <summary>
        /// Définie les options du membre du type d'un type et leur noms.
        /// </summary>
        public static IServicePropertyInfos[] GetServicePropertiesInfosMembers(Type typeOfClass)
        {
            // Ignored members are already filtered out by GetServiceMembers.
            MemberInfo[] members = GetServiceMembers(typeOfClass);
            if (CollectionUtils.IsElementArray(members))
            {
                List<IServicePropertyInfos> lst = new List<IServicePropertyInfos>(members.Length);
                foreach (MemberInfo member in members)
                {
                    lst.Add(GetServicePropertyInfos(member));
                }

                // Sorting happens after all fields and properties are merged, so Order, not
                // declaration kind, sets the final sequence.
                lst.Sort(Comparison);
                return lst.ToArray();
            }
            return emptyIServicePropertyInfosArray;
        }

        /// <summary>
        /// Retourne les informations de service d'un membre.
        /// </summary>
        public static IServicePropertyInfos GetServiceMemberInfos(MemberInfo member)
        {
            // Unlike the private builder, this returns null for ignored members, so callers must
            // check for null.
            if (!IgnoreServicePropertyInfos(member))
            {
                return GetServicePropertyInfos(member);
            }

            return null;
        }

        /// <summary>
        /// Définie les options du membre du type d'un type et leur noms.
        /// </summary>
        public static IServicePropertyInfos[] GetServicePropertiesInfosMembers<T>()
        {
            return GetServicePropertiesInfosMembers(typeof(T));
        }

        /// <summary>
        /// Récupérer les membres d'une classe de service.
        /// </summary>
        public static MemberInfo[] GetServiceMembers(Type typeOfClass)
        {
            // Fields are added before properties. This order holds only until a caller sorts by
            // Order.
            List<MemberInfo> lst = new List<MemberInfo>();
            // Only members that the CanWrite access filter keeps are considered, so read-only
            // members are not collected.
            MemberInfo[] members = ReflexionUtils.GetFields(typeOfClass, _BindingFilter, MemberInfosAccess.CanWrite);
            if (CollectionUtils.IsElementArray(members))
            {
                foreach (MemberInfo member in members)
                {
                    if (!IgnoreServicePropertyInfos(member))
                    {
                        // On rajoute que si le membre n'est pas ignoré
                        lst.Add(member);
                    }
                }
            }

            members = ReflexionUtils.GetProperties(typeOfClass, _BindingFilter, MemberInfosAccess.CanWrite);
            if (CollectionUtils.IsElementArray(members))
            {
                foreach (MemberInfo member in members)
                {
                    if (!IgnoreServicePropertyInfos(member))
                    {
                        // On rajoute que si le membre n'est pas ignoré
                        lst.Add(member);
                    }
                }
            }

            if (CollectionUtils.IsElementListe(lst))
            {
                return lst.ToArray();
            }
            // An empty result is the shared static array, not a new one.
            return emptyMemberInfo;
        }

        /// <summary>
        /// Construire l'entité de description des membres d'une entité.
        /// </summary>
        public static IDescriptionEntity GetDescriptionMemberEntity<T>() where T : class, IEntity
        {
            return GetDescriptionMemberEntity(typeof(T));
        }

        /// <summary>
        /// Construire l'entité de description des membres d'une entité.
        /// </summary>
        public static IDescriptionEntity GetDescriptionMemberEntity(Type entity)
        {
            // The root entity has a null owner and serves as the naming owner for the whole tree.
            DescriptionEntity rootEntity = new DescriptionEntity(null, entity);
            // Top-level entity members, and arrays of entities, use their own Name as the prefix
            // for their children. Plain members are renamed directly by GetName. An array whose
            // elements are not entities falls into neither branch and keeps its name unchanged.
            foreach (DescriptionMemberEntity memberEntity in rootEntity)
            {
                if (memberEntity.DescriptionType.IsEntity)
                {
                    RenameMemberEntity(rootEntity, memberEntity.Infos.Name, (IDescriptionEntity)memberEntity.DescriptionType);
                }
                else if (memberEntity.DescriptionType.IsArray)
                {
                    if (memberEntity.DescriptionType.ElementDescriptionType.IsEntity)
                    {
                        RenameMemberEntity(rootEntity, memberEntity.Infos.Name, (IDescriptionEntity)memberEntity.DescriptionType.ElementDescriptionType);
                    }
                }
                else
                {
                    ((InnerServicePropertyInfos)memberEntity.Infos).Name = rootEntity.GetName(memberEntity);
                }
            }

            return rootEntity;
        }

        /// <summary>
        /// Récupère le type de la classe d'entité.
        /// </summary>
        public static Type TypeOfContratEntity
        {
            get
            {
                return typeOfContratEntity;
            }
        }

        /// <summary>
        /// Indique si le type passé en paramétre est de type entité donc hérite du contrat IEntity.
        /// </summary>
        public static bool IsEntityType(Type typeOf)
        {
            // Delegates the IEntity relationship test to ClassUtils.ClassIs.
            return ClassUtils.ClassIs(typeOfContratEntity, typeOf);
        }

        /// <summary>
        /// Récupère l'association de description des membres d'une entité.
        /// </summary>
        public static IProviderMemberNameEntity GetProviderMemberName(Type typeOf)
        {
            ProviderMemberNameEntityAttribute[] atts = StandardAttributeUtils.GetCustomAttributes<ProviderMemberNameEntityAttribute, Type>(typeOf, true);
            if (CollectionUtils.IsElementArray(atts))
            {
                // Only the first provider attribute on the type is used; without one the result is
                // null.
                return atts[0].GetProviderMemberNameEntity();
            }
            return null;
        }

        /// <summary>
        /// Récuperér le validateur du membre d'un object.
        /// </summary>
        public static IServiceValidator GetValidatorClass(MemberInfo member)
        {
            ServiceValidatorAttribute[] atts = StandardAttributeUtils.GetCustomAttributes<ServiceValidatorAttribute, MemberInfo>(member, true);
            if (CollectionUtils.IsElementArray(atts))
            {
                // Returns the validator instance held by the first attribute, or null when the
                // member has none.
                return atts[0].ValidatorInstance;
            }

            return null;
        }

        /// <summary>
        /// Récupérer les options de vérification d'un membre.
        /// </summary>
        public static IOxMemberOptions GetMemberOptionsEntity(IDescriptionMemberEntity memberEntity)
        {
            if (memberEntity == null)
            {
                throw new OxArgumentNullException("memberEntity");
            }

            // Options are built from the whole member description, so a null argument is rejected
            // first.
            return new OxMemberOptions(memberEntity);
        }

        /// <summary>
        /// Récupèrer les options d'affichage par défaut d'un membre.
        /// </summary>
        public static IMemberDisplayOptions GetDefaultMemberDisplayOptions(IDescriptionMemberEntity memberEntity)
        {
            if (memberEntity == null)
            {
                throw new OxArgumentNullException("memberEntity");
            }

            // The type-level default is read from the member's declaring type, not from the member
            // itself.
            OxDefaultMemberDisplayOptionsAttribute att = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxDefaultMemberDisplayOptionsAttribute, Type>(memberEntity.DeclaringDescriptionType.TypeOf, true);
            if (att != null)
            {
                return att.GetDisplayOption();
            }

            // With no type-level attribute, the global default display options apply.
            return OxDefaultMemberDisplayOptionsAttribute.GetDefaultDisplayOptions();
        }

        /// <summary>
        /// Récupèrer les options d'affichage d'un membre.
        /// </summary>
        public static IMemberDisplayOptions GetMemberDisplayOptions(IDescriptionMemberEntity memberEntity)
        {
            if (memberEntity == null)
            {
                throw new OxArgumentNullException("memberEntity");
            }

            // Lookup order is the member attribute, then the declaring type attribute, then the
            // global default.
            OxMemberDisplayOptionsAttribute att = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxMemberDisplayOptionsAttribute, MemberInfo>(memberEntity.MemberInfos, true);
            if (att != null)
            {
                return att.GetDisplayOption();
            }

            return GetDefaultMemberDisplayOptions(memberEntity);
        }
    }
}
