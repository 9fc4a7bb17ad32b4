/*
 * Gives the implementation side of a long operation empty virtual lifecycle steps that
 * BaseLongOperationBiz calls in its phases. Initialize runs once after creation, then Execute,
 * OutputIssue, Clean, CloseLongOperation and TryValidate are called by the matching biz phases. It
 * keeps a back-reference to the owning biz, set when the biz creates it. It also reads the session
 * user account and IdAziendaCorrente from FrameworkServices.Session.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;

namespace SolraDex.AlyCE.LongOperationEngine
{
    public abstract class LongOperationBaseImpl<TOpParams> : ILongOpImplementation, IDisposable
        where TOpParams : BaseEntity, new()
    {
        private ILongOperationBiz _ownerBiz;
        protected abstract string MetaDataBizName { get; }

        ILongOperationBiz ILongOpImplementation.OwnerBiz
        {
            get
            {
                return _ownerBiz;
            }
            set
            {
                _ownerBiz = value;
            }
        }

        /// <summary>
        /// Shares _ownerBiz with OwnerBiz. The getter casts it, so an owner with a different
        /// parameter type throws InvalidCastException.
        /// </summary>
        public BaseLongOperationBiz<TOpParams> CurrentBiz
        {
            get
            {
                return (BaseLongOperationBiz<TOpParams>)_ownerBiz;
            }
            set
            {
                _ownerBiz = value;
            }
        }

        public virtual void Initialize()
        {
            
        }

        public virtual void Execute()
        {
            
        }

        public virtual void OutputIssue()
        {
            
        }

        public virtual void Clean()
        {
            
        }

        public virtual void CloseLongOperation()
        {
            
        }

        /// <summary>
        /// As an iterator the body runs only when the caller enumerates it, not when the method is
        /// called.
        /// </summary>
        public virtual IEnumerable<ValidationResult> TryValidate()
        {
            yield break;
        }

        /// <summary>
        /// Non utilizzato al momento
        /// </summary>
        public virtual void Dispose()
        {
            
        }

        public virtual void ApplyInstanceDefaultsImplementation(TOpParams entity)
        {
            
        }

        /// <summary>
        /// The biz passes a freshly created TOpParams, so the cast holds on that path.
        /// </summary>
        void ILongOpImplementation.ApplyInstanceDefaultsImplementation(BaseEntity entity)
        {
            ApplyInstanceDefaultsImplementation((TOpParams)entity);
        }

        protected IUserAccount UserAccount
        {
            get
            {
                return FrameworkServices.Session.UserAccount;
            }
        }

        protected int IdAziendaCorrente
        {
            get
            {
                // Each read queries the session again, and a missing configuration throws
                // InvalidOperationException.
                IAppConfigInfo configurationSection = FrameworkServices.Session.ApplicationConfiguration.GetConfiguration("BasicSessionDataAppConfigInfo");
                if (configurationSection == null)
                {
                    throw new InvalidOperationException("Expected 'BasicSessionDataAppConfigInfo' not found in session");
                }
                return ((BasicSessionDataAppConfigInfo)configurationSection).IdAziendaCorrente;
            }
        }
    }
}
