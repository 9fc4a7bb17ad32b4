/*
 * Checks an order progress state log entry with a static list of handlers that init builds once
 * and ValidateHandlers returns; each handler inspects the entity and records any failure on the
 * shared ResultService. A failing check appends a localized message and marks the result either
 * with StatusCode 500 or with IsError, depending on the handler. The two file name handlers also
 * trim AttachmentFileName and InvoiceFileName and write the trimmed value back to the entity, so
 * validating changes those fields.
 */
using System;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;
using Ox.Sys.OxSecurity;

namespace Ox.CommonApplicationServices
{
	internal sealed class OrderProgressStateLogValidator : AbstractServiceValidatorBase<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity>
	{
		/// <summary>
		/// Maximum lengths in characters, used by the comment, mnemonic name and invoice ID checks
		/// below.
		/// </summary>
		const int cst_ProgressStateCommentLength = 4096;
		const int cst_ProgressStateMnemonicNameLength = 16;
		const int cst_OrderInvoiceID = 25;
		const int cst_TrackingNumber = 10;

		/// <summary>
		/// Inclusive bounds for InvoiceDate, used only by ValidateInvoiceDate.
		/// </summary>
		private static DateTime _MinDate = new DateTime(1901, 1, 1);
		private static DateTime _MaxDate = new DateTime(2100, 12, 31);

		/// <summary>
		/// Lists every check in the order it is registered; this list is stored once in the static
		/// handlers field.
		/// </summary>
		private static EntityValidateHandlers<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity> init()
		{
            return new EntityValidateHandlers<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity> { 
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity, ResultService>(CheckFluxProgressState),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId),
                new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity, ResultService>(ValidateCreateInvoice),
				new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity, ResultService>(ValidateComment),
				new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity, ResultService>(ValidateOrderId),
				new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity, ResultService>(ValidateOrderProgressStateId),
				new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity, ResultService>(ValidateOrderInvoiceID),
				new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity, ResultService>(ValidateOrderInvoicetFileName),
				new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity, ResultService>(ValidateOrderProgressAttachmentFileName),
				new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity, ResultService>(ValidateTrackingNumber),
				new ValidateHandler<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity, ResultService>(ValidateInvoiceDate)
			};
		}
		/// <summary>
		/// When CreateInvoice is true, InvoiceID must be null or empty and InvoiceDate must be
		/// null. For example, CreateInvoice true with an InvoiceDate set fails, while CreateInvoice
		/// null or false skips the check entirely.
		/// </summary>
		private static void  ValidateCreateInvoice(Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity progressState, ResultService result)
		{
			if(progressState.CreateInvoice != null && progressState.CreateInvoice == true)
			{
				if (!STRUtils.IsNullOrEmpty(progressState.InvoiceID) || progressState.InvoiceDate != null)
				{
					result.AppendLine(SR.CreatingInvoice);
					result.StatusCode = 500;// InternalError
					return;
				}
			}
		}

		/// <summary>
		/// Checks the attachment first and then the invoice, and returns on the first failure, so
		/// the invoice is not examined once the attachment has failed. Content of 10 encoded
		/// characters or fewer is never checked here.
		/// </summary>
		private static void CheckFluxProgressState(Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity progressState,  ResultService result)
		{
			string attachmentfilename = STRUtils.Trim(progressState.AttachmentFileName);
			string invoicefilename = STRUtils.Trim(progressState.InvoiceFileName);

			// Content of more than 10 encoded characters supplied without a name is refused.
			if (progressState.Attachment != null && progressState.Attachment.StrBytes != null && progressState.Attachment.StrBytes.Length > 10)
			{
				if (STRUtils.IsNullOrEmpty(attachmentfilename) || progressState.Attachment.StrBytes.Length < 10)
				{
					result.AppendLine(SR.AttachmentFileMustBeCompleted);
					result.StatusCode = 500;// InternalError
					return;
				}
			}

            if (progressState.Invoice != null && progressState.Invoice.StrBytes != null && progressState.Invoice.StrBytes.Length > 10)
            {
                if (STRUtils.IsNullOrEmpty(invoicefilename) || progressState.Invoice.StrBytes.Length < 10)
                {
                    result.AppendLine(SR.InvoiceFileMustBeCompleted);
                    result.StatusCode = 500;// InternalError
                    return;
                }
            }
        }

		/// <summary>
		/// A null comment passes; a 4097-character comment fails with the 4096 limit in the
		/// message.
		/// </summary>
		private static void ValidateComment(Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity ProgressState, ResultService result)
		{
			if (ProgressState.Comment != null && ProgressState.Comment.Length > cst_ProgressStateCommentLength)
			{
				result.AppendLine(STRUtils.Format(SR.ProgressStateCommentTooLong, ProgressState.Comment, cst_ProgressStateCommentLength));
				result.StatusCode = 500;// InternalError
			}
		}

		private static void ValidateOrderInvoiceID(Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity ProgressState, ResultService result)
		{
			if (!STRUtils.IsNullOrEmpty(ProgressState.InvoiceID) && ProgressState.InvoiceID.Length > cst_OrderInvoiceID)
			{
				result.AppendLine(STRUtils.Format(SR.ProgressStateCommentTooLong, ProgressState.Comment, cst_ProgressStateCommentLength));
				result.StatusCode = 500;// InternalError
			}
		}

		/// <summary>
		/// An OrderID of 0 counts as no order and is refused.
		/// </summary>
		private static void ValidateOrderId(Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity ProgressState, ResultService result)
		{
			if (ProgressState.OrderID == 0)
			{
				result.AppendLine(STRUtils.Format(SR.ProgressOrderIdNull));
				result.StatusCode = 500;// InternalError
			}
		}

		/// <summary>
		/// A state may be identified either by mnemonic name or by a non-zero ID, and it is an
		/// error only when neither is given. The mnemonic length check runs independently, so both
		/// messages can be appended for the same entity.
		/// </summary>
		private static void ValidateOrderProgressStateId(Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity ProgressState, ResultService result)
		{
			if (STRUtils.IsNullOrEmpty(ProgressState.ProgressStateMnemonicName ) && (ProgressState.ProgressStateID == null || ProgressState.ProgressStateID == 0))
			{
				result.AppendLine(STRUtils.Format(SR.ProgressStateId));
				result.StatusCode = 500;// InternalError
			}

            if (!STRUtils.IsNullOrEmpty(ProgressState.ProgressStateMnemonicName) && ProgressState.ProgressStateMnemonicName.Length > cst_ProgressStateMnemonicNameLength)
			{
				result.AppendLine(STRUtils.Format(SR.ProgressStateMnemonicNameTooLong, ProgressState.ProgressStateMnemonicName, cst_ProgressStateMnemonicNameLength));
				result.StatusCode = 500;// InternalError
			}
		}

		/// <summary>
		/// Returns true for a null or empty name without a lookup. Otherwise the extension is
		/// checked against the supported list, and on failure the message and IsError are set here,
		/// which is why callers put this call inside their &amp;&amp; chain.
		/// </summary>
		private static bool IsValidExtension(string fileName, ResultService result)
		{

			if (!STRUtils.IsNullOrEmpty(fileName))
			{
				if (!MelneLinInformations.FilesSupported.IsSuppoted(FilesUtils.ExtractExtFileName(fileName)))
				{
					result.AppendLine(STRUtils.Format(SR.FileTypeNnotAuthorized, FilesUtils.ExtractExtFileName(fileName)));
					result.IsError = true;
					return false;
				}
			}

			return true;
		}

		/// <summary>
		/// The size limit of 512000 bytes (500 × 1024) is applied only when the trimmed name is
		/// non-empty, its extension is supported, the attachment has a stream and IsValid is false.
		/// For example, a 600000-byte stream under those conditions fails.
		/// </summary>
		private static void ValidateOrderProgressAttachmentFileName(Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity ProgressState, ResultService result)
		{
			ProgressState.AttachmentFileName = STRUtils.Trim(ProgressState.AttachmentFileName);
			if (!STRUtils.IsNullOrEmpty(ProgressState.AttachmentFileName) && IsValidExtension(ProgressState.AttachmentFileName, result)
				&& ProgressState.Attachment != null && ProgressState.Attachment.ManagerStream != null && !ProgressState.Attachment.IsValid &&
				(ProgressState.Attachment.ManagerStream.Length > 512000L))
			{
				result.AppendLine(STRUtils.Format(SR.FileSizeExceedsMax, ProgressState.AttachmentFileName));
				result.IsError = true;
			}
		}

		/// <summary>
		/// Follows the same trim-then-check rule as the attachment, with the same 512000-byte limit
		/// applied to the invoice stream.
		/// </summary>
		private static void ValidateOrderInvoicetFileName(Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity ProgressState, ResultService result)
		{
			ProgressState.InvoiceFileName = STRUtils.Trim(ProgressState.InvoiceFileName);
			if (!STRUtils.IsNullOrEmpty(ProgressState.InvoiceFileName) && IsValidExtension(ProgressState.InvoiceFileName, result) 
				&& ProgressState.Invoice != null && ProgressState.Invoice.ManagerStream != null && !ProgressState.Invoice.IsValid &&
				(ProgressState.Invoice.ManagerStream.Length > 512000L))
			{
				result.AppendLine(STRUtils.Format(SR.FileSizeExceedsMax, ProgressState.InvoiceFileName));
				result.IsError = true;
			}
		}

		private static void ValidateTrackingNumber(Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity ProgressState, ResultService result)
		{
		}

		/// <summary>
		/// A null date passes. Otherwise both bounds are inclusive when compared in CompareDate
		/// mode: 1900-12-31 fails and 2100-12-31 passes.
		/// </summary>
		private static void ValidateInvoiceDate(Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity ProgressState, ResultService result)
		{
			if (ProgressState.InvoiceDate != null )
			{
				if(DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, (DateTime)ProgressState.InvoiceDate, _MinDate) < 0 ||
					DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, (DateTime)ProgressState.InvoiceDate, _MaxDate) > 0 )
				{
					result.AppendLine(STRUtils.Format(SR.InvoiceDateMinMax, ProgressState.InvoiceDate, _MinDate.ToShortDateString(), _MaxDate.ToShortDateString()));
					result.IsError = true;
				}
			}
		}

		/// <summary>
		/// Every instance returns the same static list, so the handlers are shared and never
		/// rebuilt.
		/// </summary>
		protected override EntityValidateHandlers<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity> ValidateHandlers
		{
			get { return handlers; }
		}

        static EntityValidateHandlers<Ox.CommonApplicationServices.Contracts.IOrderProgressStateLogEntity> handlers = init();
    }
}
