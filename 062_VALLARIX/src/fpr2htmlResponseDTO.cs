/// <summary>
/// Response carrying a single html string, without the DataContract attributes the request uses.
/// </summary>
public class fpr2htmlResponseDTO {

    public string html { get; set; }

    public fpr2htmlResponseDTO() {
                
    }
}
