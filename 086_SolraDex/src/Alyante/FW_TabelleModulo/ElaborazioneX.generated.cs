/*
 * Builds a long-operation record of elaboration type "X" for the EntityLopFWBiz business
 * component. The record gets a fresh Guid id, the current session user, the local request time and
 * an empty EntityLopFW startup parameter, and is flagged runnable and not reserved.
 */
using System;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.LongOperationEngine;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.DomainModel.Services;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.AlyCE.Common.EntityOperations;
using SolraDex.AlyCE.Common.Reports;
using SolraDex.Alyante.FW_TabelleModulo;

namespace SolraDex.Alyante.FW_TabelleModulo {
    public class ElaborazioneX : LongOperation {
        public ElaborazioneX() {
        	this.Id = new LongOperationId { OperationId = Guid.NewGuid() };
        	this.ElaborationType = "X";
        	this.Description = "Descrizione Elaborazione X";
        	this.BizName = "EntityLopFWBiz";
        	// This reads Session.Current.UserAccount when the object is constructed, so an
        	// instance can only be built where a session with a user account exists.
        	this.StarterUserName = Session.Current.UserAccount.UserName;
        	this.RequestDateTime = DateTime.Now;
        	this.StartupParameter = new EntityLopFW();
        	this.IsRunnable = true;
        	this.IsReserved = false;
        }
    }
}
