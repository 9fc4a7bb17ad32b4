    /// <summary>
    /// Address of a subject: postal code plus street, city and province objects.
    /// </summary>
    public class AddressInfo
    {
        public string postal_code { get; set; }
        public Street street { get; set; }
        public City city { get; set; }
        public Province province { get; set; }
    }
