namespace OBRILOR.FileTransfer {
    using System.Runtime.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdIFileType", Namespace="http://schemas.datacontract.org/2004/07/KnosCS.KnownValues")]
    internal enum PdIFileType : int {
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        pdf = 1,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        pdf_p7m = 2,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        pdf_m7m = 3,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        tiff = 4,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        tiff_p7m = 5,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        tiff_m7m = 6,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        jpg = 7,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        jpg_p7m = 8,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        jpg_m7m = 9,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        xml = 10,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        xml_p7m = 11,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        xml_m7m = 12,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        txt = 13,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        txt_p7m = 14,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        txt_m7m = 15,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        eml = 16,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        eml_p7m = 17,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        eml_m7m = 18,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        tif = 19,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        tif_p7m = 20,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        tif_m7m = 21,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        jpeg = 22,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        jpeg_p7m = 23,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        jpeg_m7m = 24,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        xbrl = 25,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        xbrl_p7m = 26,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        xbrl_m7m = 27,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        ccf = 28,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        ccf_p7m = 29,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        ccf_m7m = 30,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        fcf = 31,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        fcf_p7m = 32,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        fcf_m7m = 33,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        rcc = 34,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        rcc_p7m = 35,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        rcc_m7m = 36,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Altro = 37,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        gif = 38,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        gif_p7m = 39,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        gif_m7m = 40,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        rel = 41,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        rel_p7m = 42,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        rel_m7m = 43,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        dcm = 44,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        dcm_p7m = 45,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        dcm_m7m = 46,

        [System.Runtime.Serialization.EnumMemberAttribute()]
        mp3 = 47,

        [System.Runtime.Serialization.EnumMemberAttribute()]
        mp3_p7m = 48,

        [System.Runtime.Serialization.EnumMemberAttribute()]
        mp3_m7m = 49,

        [System.Runtime.Serialization.EnumMemberAttribute()]
        mp4 = 50,

        [System.Runtime.Serialization.EnumMemberAttribute()]
        mp4_p7m = 51,

        [System.Runtime.Serialization.EnumMemberAttribute()]
        mp4_m7m = 52,

        [System.Runtime.Serialization.EnumMemberAttribute()]
        enc = 53,

        [System.Runtime.Serialization.EnumMemberAttribute()]
        enc_p7m = 54,

        [System.Runtime.Serialization.EnumMemberAttribute()]
        enc_m7m = 55,
    }
}
