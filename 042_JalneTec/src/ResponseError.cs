/// <summary>
/// Error body of a non-OK reply; a positive status makes DrameliaServiceCom throw.
/// </summary>
public class ResponseError
{
    public int status { get; set; }
    public string errorCode { get; set; }
    public string errorDescription { get; set; }
}
