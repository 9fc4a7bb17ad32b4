/*
 * Builds and prepares the business object that runs a long operation, chosen by the operation's
 * biz name. Create rejects a null operation, gets an instance from CreateBiz, then calls Setup
 * with the operation. CreateBiz first looks in a static name-to-type table filled by RegisterType
 * and creates the type through its parameterless constructor. Otherwise it asks the descriptor
 * provider for the name, activates from the descriptor's activation info and attaches the
 * descriptor to the new biz. Each method logs its failure and rethrows it.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.LongOperationEngine.Exceptions;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.LongOperationEngine.Biz
{
	public class LongOperationBizFactory : ILongOperationBizFactory
	{
        static readonly ILogManager Logger = FrameworkServices.Logger;
        /// <summary>
        /// Holds the types added through RegisterType. A name found here is never looked up through
        /// the descriptor provider.
        /// </summary>
        private static readonly Dictionary<string, Type> TypeRepository = new Dictionary<string, Type>();

        internal static  void RegisterType(string longOperationBizName, Type t)
        {
            // The first registration for a name wins, and a later call with the same name is
            // ignored without any error.
            if (!TypeRepository.ContainsKey(longOperationBizName))
            {
                TypeRepository.Add(longOperationBizName, t);
            }
        }

		/// <summary>
		/// new() on a type parameter creates the object through reflection, so a throwing
		/// constructor can arrive wrapped in TargetInvocationException. That case is logged apart
		/// from other failures.
		/// </summary>
		internal TLonOperationBiz CreateBiz<TLonOperationBiz>()
			where TLonOperationBiz : class, ILongOperationBiz, new()
		{
			try
			{
				return new TLonOperationBiz();
			}
            catch (TargetInvocationException ex)
			{
				Logger.Error("CreateBiz<TLonOperationBiz>() TargetInvocationException exception", ex);
				throw;
			}
			catch (Exception ex)
			{
				Logger.Error("CreateBiz<TLonOperationBiz>() exception", ex);
				throw;
			}
		}
        
        internal ILongOperationBiz CreateBiz(string longOperationBizName)
        {
            try
            {
                if (TypeRepository.ContainsKey(longOperationBizName))
                {
                    // The as cast turns a registered type that does not implement
                    // ILongOperationBiz into null rather than an exception. Create then returns
                    // that null. Registered types never get BizDescription set.
                    return Activator.CreateInstance(TypeRepository[longOperationBizName]) as ILongOperationBiz;
                }
                IBizDescriptor bizDescriptor = FrameworkServices.DescriptorProvider.FindDescriptorsFromBizName(longOperationBizName);
                if (bizDescriptor == null)
                {
                    Logger.Error("Unable to find bizdescriptr for bizname {0}",
                                 longOperationBizName);
                    // An unknown name is reported with InvalidBSAssociationCode, with the name as
                    // the message argument.
                    throw new AlyCEException(
                        Common.Messages.MessageCodes.InvalidBSAssociationCode,
                        new[] { longOperationBizName });
                }

                // This is a direct cast, so an activated object that is not an ILongOperationBiz
                // throws InvalidCastException, which the catch below logs and rethrows.
                ILongOperationBiz biz = (ILongOperationBiz)CreateInstance(bizDescriptor);
                biz.BizDescription = bizDescriptor;
                return biz;
            }
            catch (Exception ex)
            {
                Logger.Error("CreateBiz<TLonOperationBiz>() exception", ex);
                throw;
            }
        }

        /// <summary>
        /// Requires both the type info and its Activation on the descriptor and raises a plain
        /// Exception if either is missing. It then leaves construction to FactoryBase.
        /// </summary>
        private static object CreateInstance(IBizDescriptor bd)
        {
            try
            {
                if (bd.TypeInfoDescriptor == null)
                {
                    throw new Exception("Biz descriptor does not contains TypeInfoDescritor");
                }
                if (bd.TypeInfoDescriptor.Activation == null)
                {
                    throw new Exception("Biz descriptor does not contains TypeInfoDescritor.Activation");
                }
                return FactoryBase.CreateInstance(bd.TypeInfoDescriptor.Activation);
            }
            catch (Exception ex)
            {
                Logger.Error("CreateInstance exception", ex);
                throw;
            }
        }

		public ILongOperationBiz Create(LongOperation longOperation)
		{
			try
			{
				// per ora non consentiamo che l'oggetto biz sia null
				if (longOperation == null)
				{
					// This throw is inside the try, so it is logged as "Create exception" before
					// it reaches the caller.
					throw new ArgumentNullException("longOperation", "Unable to prepare biz for a null longOperation");
				}
				var longOperationBizName = longOperation.BizName;
				
				var ilongOperationBiz = CreateBiz(longOperationBizName);
				// A null here only comes from the registered-type path when the type does not
				// implement the interface.
				if (ilongOperationBiz == null)
				{
					return null;
                }
                
                
                try
				{
					ilongOperationBiz.Setup(longOperation);
				}
				catch (Exception ex)
				{
					// Wrapping lets callers tell a Setup failure apart from a creation failure.
					// The outer catch still logs it and rethrows the BizSetupException unchanged.
					throw new BizSetupException(ex);
				}

				return ilongOperationBiz;
			}
            catch (Exception ex)
			{
				Logger.Error("Create exception", ex);
				throw;
			}
		}
	}
}
