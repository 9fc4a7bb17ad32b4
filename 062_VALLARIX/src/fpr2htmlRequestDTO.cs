/*
 * Request contract of three strings; DataContract serialization includes only members marked
 * DataMember, which here covers all three properties.
 */
using System.Runtime.Serialization;

[DataContract]
public class fpr2htmlRequestDTO {

    [DataMember]
    public string xmlFattura { get; set; }

    [DataMember]
    public string qualecontenuto { get; set; }

    [DataMember]
    public string modo { get; set; }

    public fpr2htmlRequestDTO() {
    }
}
