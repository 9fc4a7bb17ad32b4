/*
 * Upload request body: the content with its file name, flow type, sender, transmitter and
 * annotation. Options holds three optional string slots, and the property names serve as JSON
 * keys.
 */
using Newtonsoft.Json;

public class OrdersUpload
{
    public string annotation { get; set; }
    public string content { get; set; }
    public string fileName { get; set; }
    public string flowType { get; set; }
    public Options options { get; set; }
    public string senderId { get; set; }
    public string transmitterId { get; set; }
}

public class Options
{
    public string additionalProp1 { get; set; }
    public string additionalProp2 { get; set; }
    public string additionalProp3 { get; set; }
}
