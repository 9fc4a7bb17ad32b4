/// <summary>
/// Wraps the transformation input as datain in the request and the output as dataout in the
/// response.
/// </summary>
public class NSOOrderTransformationRequestDTO
{
	public string datain { get; set; }
}

public class NSOOrderTransformationResponseDTO
{

	public string dataout { get; set; }
}
