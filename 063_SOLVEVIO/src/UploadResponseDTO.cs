/*
 * Plain holder for the hubId, batchId and url strings, with no COM attributes of its own.
 */
namespace SOLVEVIO
{
    public class UploadResponseDTO
    {
        public string hubId { get; set; }
        public string batchId { get; set; }
        public string url { get; set; }
    }
}
