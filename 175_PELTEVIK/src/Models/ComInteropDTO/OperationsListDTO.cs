/*
 * Root data contract for a serialized list of movement headers, plus the converter that turns it
 * into the OperationsList model. ToOperationsList walks each OperationMasterDTO and builds an
 * OperationMaster from it. It then converts that header's OperationDetailDTO rows into
 * OperationDetail objects and attaches them as an array, and finally stores all finished headers
 * as the Operations array. Each iteration works on fresh objects, and the DTOs are only read,
 * never modified.
 */
using System.Collections.Generic;
using System.Linq;
using PELTEVIK.ExtensionMethods;

namespace PELTEVIK.Models.ComInteropDTO
{
    [System.Runtime.Serialization.DataContract(Namespace = "")]
    public class OperationsListDTO
    {
        /// <summary>
        /// Must be non-null before ToOperationsList runs, because the foreach over it throws
        /// NullReferenceException otherwise. An empty list yields an empty Operations array.
        /// </summary>
        [System.Runtime.Serialization.DataMember]
        public List<OperationMasterDTO> WhMovMasterList { get; set; }

        /// <summary>
        /// Collects results in lists and converts them to arrays only at the end, so Operations and
        /// each Details array are fixed-size. Headers keep their input order, and details keep
        /// their order within each header.
        /// </summary>
        public OperationsList ToOperationsList()
        {
            OperationsList operations = new OperationsList();

            List<OperationMaster> operationsList = new List<OperationMaster>();

            foreach (var operation in WhMovMasterList)
            {
                // Nullable header fields collapse to 0 or an empty string, so absent and zero
                // cannot be told apart afterwards. Company is a decimal cast to int, which drops
                // fractions (7.9 gives 7) and throws OverflowException outside int range.
                // ProcessId and Refdocnr are long values that must fit in int to arrive unchanged.
                // Details starts as null and is replaced only when the DTO carries a detail list.
                OperationMaster opMaster = new OperationMaster()
                {
                    Company = (int)operation.Company,
                    Cstype = operation.Cstype ?? 0,
                    Custsupp = operation.Custsupp ?? 0,
                    Erpclos = operation.Erpclos ?? 0,
                    ProcessId = (int)(operation.ProcessId ?? 0),
                    ProcessMasterkey = operation.ProcessMasterkey ?? string.Empty,
                    ProcessType = operation.ProcessType ?? string.Empty,
                    StepProgrDet = operation.StepProgrDet ?? 0,
                    Whopertype = operation.Whopertype ?? string.Empty,
                    Details = null,
                    IndEv = operation.IndEv ?? 0,
                    Refdate = operation.Refdate.NullableDateTimeToString(),
                    Refdocnr = (int)(operation.Refdocnr ?? 0),
                    Regdate = operation.Regdate.NullableDateTimeToString(),
                    Refnote = operation.Refnote ?? string.Empty,
                };
                // Created fresh for each header so that every master gets its own array. It is
                // simply not used when the DTO has no detail list.
                List<OperationDetail> operationDetails = new List<OperationDetail>();
                // A null detail list leaves Details null, while an empty list produces a
                // zero-length array, so the two cases remain distinguishable in the result.
                if (operation.WhMovDetailList != null) 
                { 
                    foreach (var operationDetail in operation.WhMovDetailList)
                    {
                        // Strings are copied as they are, including nulls. Decimal? quantities go
                        // through float, with null becoming 0f; the inline (float?)x ?? 0 casts on
                        // the Blockqty, Contresqty and Custresqty fields give the same result as
                        // NullableDecimalToFloat. Phasecode and ProcessRowPhaseCode truncate
                        // toward zero, so 3.8 gives 3. Id and Whoper narrow long to int. Dates
                        // become yyyy-MM-dd text or an empty string, and LotGuid becomes its
                        // hyphenated text.
                        var opDetail = new OperationDetail()
                        {
                            Bath = operationDetail.Bath,
                            Blockqty1 = (float?)operationDetail.Blockqty1 ?? 0,
                            Blockqty2 = (float?)operationDetail.Blockqty2 ?? 0,
                            Container = operationDetail.Container,
                            Contresqty1 = (float?)operationDetail.Contresqty1 ?? 0,
                            Contresqty2 = (float?)operationDetail.Contresqty2 ?? 0,
                            Custresqty1 = (float?)operationDetail.Custresqty1 ?? 0,
                            Custresqty2 = (float?)operationDetail.Custresqty2 ?? 0,
                            Id = (int)operationDetail.Id,
                            IsLoadForTransfer = operationDetail.IsLoadForTransfer,
                            IsUnloadForTransfer = operationDetail.IsUnloadForTransfer,
                            Line = operationDetail.Line,
                            Lot = operationDetail.Lot,
                            LotCredate = operationDetail.LotCredate.NullableDateTimeToString(),
                            LotDescription = operationDetail.LotDescription,
                            LotExpdate = operationDetail.LotExpdate.NullableDateTimeToString(),
                            LotGuid = operationDetail.LotGuid.ToString(),
                            LotIndSource = operationDetail.LotIndSource,
                            LotMadedate = operationDetail.LotMadedate.NullableDateTimeToString(),
                            LotNote = operationDetail.LotNote,
                            LotRetestdate = operationDetail.LotRetestdate.NullableDateTimeToString(),
                            LotSuppLot = operationDetail.LotSuppLot,
                            Movdate = operationDetail.Movdate.DateTimeToString(),
                            Node = operationDetail.Node,
                            Note = operationDetail.Note,
                            OperatorCode = operationDetail.OperatorCode,
                            OperatorName = operationDetail.OperatorName,
                            OperatorSurname = operationDetail.OperatorSurname,
                            Package = operationDetail.Package,
                            Parentcont = operationDetail.Parentcont,
                            Part = operationDetail.Part,
                            PartConfig = operationDetail.PartConfig,
                            Pers1qty1 = operationDetail.Pers1qty1.NullableDecimalToFloat(),
                            Pers1qty2 = operationDetail.Pers1qty2.NullableDecimalToFloat(),
                            Pers2qty1 = operationDetail.Pers2qty1.NullableDecimalToFloat(),
                            Pers2qty2 = operationDetail.Pers2qty2.NullableDecimalToFloat(),
                            Pers3qty1 = operationDetail.Pers3qty1.NullableDecimalToFloat(),
                            Pers3qty2 = operationDetail.Pers3qty2.NullableDecimalToFloat(),
                            Pers4qty1 = operationDetail.Pers4qty1.NullableDecimalToFloat(),
                            Pers4qty2 = operationDetail.Pers4qty2.NullableDecimalToFloat(),
                            Pers5qty1 = operationDetail.Pers5qty1.NullableDecimalToFloat(),
                            Pers5qty2 = operationDetail.Pers5qty2.NullableDecimalToFloat(),
                            Persfield1 = operationDetail.Persfield1,
                            Persfield2 = operationDetail.Persfield2,
                            Persfield3 = operationDetail.Persfield3,
                            Persfield4 = operationDetail.Persfield4,
                            Persfield5 = operationDetail.Persfield5,
                            Persresqty1 = operationDetail.Persresqty1.NullableDecimalToFloat(),
                            Persresqty2 = operationDetail.Persresqty2.NullableDecimalToFloat(),
                            Phasecode = operationDetail.Phasecode.NullableDecimalToInt(),
                            Piece = operationDetail.Piece,
                            Pieceheight = operationDetail.Pieceheight.NullableDecimalToFloat(),
                            ProcessRow = operationDetail.ProcessRow.NullableLongToInt(),
                            ProcessRowPhaseCode = operationDetail.ProcessRowPhaseCode.NullableDecimalToInt(),
                            ProcessRowProg = operationDetail.ProcessRowProg ?? 0,
                            ProcessRowProgSubrow = operationDetail.ProcessRowProgSubrow ?? 0,
                            ProcessRowRegNr = operationDetail.ProcessRowRegNr,
                            ProcessRowRegNrGen = operationDetail.ProcessRowRegNrGen,
                            Prodresqty1 = operationDetail.Prodresqty1.NullableDecimalToFloat(),
                            Prodresqty2 = operationDetail.Prodresqty2.NullableDecimalToFloat(),
                            ProgRow = operationDetail.ProgRow ?? 0,
                            ProgSubrow = operationDetail.ProgSubrow ?? 0,
                            Project = operationDetail.Project,
                            Qcresqty1 = operationDetail.Qcresqty1.NullableDecimalToFloat(),
                            Qcresqty2 = operationDetail.Qcresqty2.NullableDecimalToFloat(),
                            Qty1 = operationDetail.Qty1.NullableDecimalToFloat(),
                            Qty2 = operationDetail.Qty2.NullableDecimalToFloat(),
                            Reason = operationDetail.Reason,
                            ReasonSign = operationDetail.ReasonSign,
                            Regnr = operationDetail.Regnr,
                            Regnrgen = operationDetail.Regnrgen,
                            Season = operationDetail.Season,
                            Sn = operationDetail.Sn,
                            SnDescription = operationDetail.SnDescription,
                            SnNote = operationDetail.SnNote,
                            Sproject = operationDetail.Sproject,
                            Stockqty1 = operationDetail.Stockqty1.NullableDecimalToFloat(),
                            Stockqty2 = operationDetail.Stockqty2.NullableDecimalToFloat(),
                            Sworkorder = operationDetail.Sworkorder,
                            Um1 = operationDetail.Um1,
                            Um2 = operationDetail.Um2,
                            Whdep = operationDetail.Whdep,
                            Whoper = (int)operationDetail.Whoper,
                            Workorder = operationDetail.Workorder,

                        };
                        operationDetails.Add(opDetail);
                    }
                    // Assigned after the inner loop, so Details holds every converted row for this
                    // header, in input order.
                    opMaster.Details = operationDetails.ToArray();
                }
                operationsList.Add(opMaster);
            }
            // Set only once every header has been converted. An exception in any row propagates,
            // so no partially filled result is returned.
            operations.Operations = operationsList.ToArray();
            return operations;
        }
    }
}
