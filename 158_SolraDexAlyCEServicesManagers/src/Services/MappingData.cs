using System;
using System.Collections.Generic;
using System.Linq.Expressions;
using System.Reflection;
using AutoMapper;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Managers.Services {
    #region IMappingData
    /// <summary>
    /// definisce le caratteristiche del dominio contenente le informazioni
    /// necessarie a effettuare tutti i controlli sulle proprietà fornite dal DTO (definisce un singolo elemento della map)
    /// </summary>
    internal interface IMappingData {
        /// <summary>
        /// restutisce il nome della proprietà del DTO che sta definendo attualmente
        /// </summary>
        string SourcePropertyName { get; }
        /// <summary>
        /// restutisce l'info della proprietà (dell'entity) attualmente in corso di definizione
        /// </summary>
        PropertyInfo Property { get; }
        /// <summary>
        /// restutisce il valore relativo alla proprietà del DTO che sta definendo attualmente
        /// </summary>
        object Value { get; }
        /// <summary>
        /// fornito il contesto di valori sui quali operare, esegue il predicato richiesto
        /// per tutte le entities di lnk --> lnk.firstChild... lnk.firstChild.secondChild .... lnk.firstChild.secondChild.nThChild
        /// </summary>
        MappingDataResult Apply(BaseEntity root, Func<BaseEntity, PropertyInfo, bool> predicate);
    }

    /// <summary>
    /// One map entry: a DTO property name, its value and the source member from the AutoMapper
    /// property map, plus the member-access chain when a custom expression is configured.
    /// </summary>
    internal class MappingData : IMappingData {
        //--------------------------------------------------------------------------
        #region << Constructor >>
        internal MappingData(string sourcePropertyName , PropertyMap propertyMap, object value) {
            if (string.IsNullOrEmpty(sourcePropertyName)) {
                throw new ArgumentNullException("sourcePropertyName");
            }
            if (propertyMap == null) {
                throw new ArgumentNullException("propertyMap");
            }
            //
            SourcePropertyName = sourcePropertyName;
            //
            // solo se è stata definita una "CustomExpression", mi farò
            //  carico di eseguire le dovute validazioni
            //
            // lo faccio poichè, nella mia esperienza, ho notato che definire delle custom-expressions
            //  per proprietà di childs (es.   opt.MapFrom(src => src.Country.Description)
            //  sposta il lavoro di validazione di parecchie eccezioni da parte del framework
            //  che dovrebbero essere convertite in "error 400" piuttosto che come genericissimi "error 500"
            //  approfittando di questa configurazione, prendo in carico il mio lavoro di convalida ...
            //
            if (propertyMap.CustomMapExpression != null) {
                // Only the body is kept, e.g. src.Country.Description; Apply walks it as a chain
                // of member accesses from the root entity.
                Expression = propertyMap.CustomMapExpression.Body;
            }
            //
            // questa proprietà dovrebbe sempre contenere delle PropertyInfo
            //  in caso fosse un FieldInfo (?) mi aspetterei un'eccezione di casting nel chiamante
            //
            Property = (PropertyInfo)propertyMap.SourceMember;
            // Value is stored as received; conversion to the target property type happens later,
            // in ValidationPropertiesService.
            Value = value;
        }
        #endregion
        //--------------------------------------------------------------------------
        #region << IMappingData >>
        public string SourcePropertyName { get; private set; }

        public PropertyInfo Property { get; private set; }

        public object Value { get; private set; }
        #endregion
        //--------------------------------------------------------------------------
        #region << MappingData >>
        private Expression Expression { get; set; }

        /// <summary>
        /// Runs predicate on the entity that owns the final property of the chain. Without a custom
        /// expression that entity is root and the property is the mapped source member.
        /// </summary>
        public MappingDataResult Apply(BaseEntity root, Func<BaseEntity, PropertyInfo, bool> predicate) {
            if (root == null) {
                throw new ArgumentNullException("root");
            }
            if (predicate == null) {
                throw new ArgumentNullException("predicate");
            }
            if (Expression == null) {
                return new MappingDataResult(predicate(root, Property));
            }
            //
            // creo una serie di memberExpression partendo dal nodo
            //  selezionato fino ad arrivare al primo dato disponibile dalla
            //  chiamata predicate (action) da parte del chiamante ...
            //
            var childs = new List<MemberExpression>();
            // The walk starts at the last member, e.g. Description, and moves outward to Country,
            // stopping at the first node that is not a member access, i.e. the lambda parameter.
            Expression node = Expression;
            do {
                //
                // mi aspetto che il child corrente sia una member-expression
                //  se questa non lo fosse, sollacceverei l'eccezione relativa nel chiamante
                //
                MemberExpression child = (MemberExpression)node;

                // A custom expression whose body is not a member access, e.g. a method call, fails
                // this cast with InvalidCastException.
                childs.Add(child);
                node = child.Expression;
            } while (node.NodeType == ExpressionType.MemberAccess);
            //
            // rimescolo tutto quanto in maniera da avere un rapporto 1:1 fra
            // childs e origin ...
            //
            childs.Reverse();
            // After the reverse, childs[0] is the member read directly from root, e.g. Country,
            // and the last item is the target property.
            BaseEntity origin = root;
            //
            // attraverso tutti i childs, per eseguire il casting
            //  delle singole entities
            //
            for (int i = 0; i < childs.Count; i++) {
                MemberExpression child = childs[i];
                //
                // mi aspetto che il child corrente sia rappresentato da una member-expression
                // di una property
                //  se questa non lo fosse, sollacceverei l'eccezione relativa nel chiamante
                //
                var relationInfo = (PropertyInfo)child.Member;

                if (Logger.IsTraceEnabled()) {
                    Logger.Trace("MappingData.Apply => relationName='{0}'", 
                        relationInfo.Name);
                }
                //
                // se l'entità target ancora da cercare è quella
                //  riferita dalla finale "full member access" che rappresenta
                //  appunto uno dei "campi" passati fra i custom properties
                //  eseguo "predicate(origin,targetEntityProp), altrimenti prendo l'entity corrente
                //  per la prossima iterazione dell'enumerazione
                //
                if (i == childs.Count - 1) {
                    // The last member is not read here; predicate gets its owning entity and its
                    // PropertyInfo.
                    return new MappingDataResult(predicate(origin, relationInfo));
                }
                //
                // cerco un eventuale valore rispetto alla proprietà corrente
                //
                object prop = origin.GetPropertyValue(relationInfo.Name);
                if (prop == null) {
                    //
                    // potrei avere una property NULL quando uno dei childs
                    //  è NULL: in questo caso il predicato viene ignorato
                    //
                    if (Logger.IsDebugEnabled()) {
                        Logger.Debug("MappingData.Apply => relation '{0}' NULL: predicate ignored", 
                            relationInfo.Name);
                    }
                    // A null intermediate relation skips the predicate, and the result counts as
                    // success (RetVal true, Ignored true).
                    return new MappingDataResult(relationInfo.Name);
                }
                // A non-null intermediate value that is not a BaseEntity cannot be walked further,
                // so it is reported as a 400 error.
                origin = prop as BaseEntity;
                if (origin == null) {
                    var message = string.Format("Unable to validate '{0}' property", 
                        SourcePropertyName);

                    if (Logger.IsErrorEnabled()) {
                        Logger.Error("MappingData.Apply => relation '{0}' NOT 'BaseEntity': error '{1}' thrown", 
                            relationInfo.Name, message);
                    }

                    throw new BadRequestException(message);
                }
            }
            //
            // nel caso degenerato in cui non sia possibile eseguire
            //  le conversioni necessarie, sollevo l'eccezione in maniera critica
            //
            throw new InvalidOperationException("should never reach here!");
        }
        #endregion
        //--------------------------------------------------------------------------
        #region FIELDERS
        private static readonly ILogManager Logger = FrameworkServices.FwLogger;
        #endregion
    }
    #endregion

    #region MappingDataResult
    /// <summary>
    /// Outcome of one Apply. An ignored result always has RetVal true, so a skipped property never
    /// fails validation.
    /// </summary>
    internal class MappingDataResult {
        internal bool RetVal { get; private set; }

        internal bool Ignored { get; private set; }

        internal string IgnoredProperty { get; private set; }

        public MappingDataResult(bool retVal) {
            RetVal = retVal;
        }

        public MappingDataResult(string ignoredProperty) {
            RetVal = true;
            Ignored = true;
            IgnoredProperty = ignoredProperty;
        }
    }
    #endregion
}
