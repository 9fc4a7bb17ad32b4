using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

// Missing own code: the response DTOs that _ICLS_BILANCIWS fills. Property names are the JSON names.
namespace RALRAREN
{
    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class LoginResponseDTO : _LoginResponseDTO
    {
        public string accessToken { get; set; }
        public string refreshToken { get; set; }
        public string token { get; set; }
        public string albenixId { get; set; }
        public string idCorrelation { get; set; }
        public string idRequest { get; set; }
    }

    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class FinStatInsResponseDTO : _FinStatInsResponseDTO
    {
        public string id { get; set; }
    }

    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class TreasuryDataInsResponseDTO : _TreasuryDataInsResponseDTO
    {
        public string id { get; set; }
    }

    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class AnalysesResponseDTO : _AnalysesResponseDTO
    {
        private List<AnalysesResponse> _outData;

        public AnalysesResponseDTO(List<AnalysesResponse> outData, int totalRows)
        {
            _outData = outData;
            this.totalRows = totalRows;
        }

        public IEnumerable OutData
        {
            get { return _outData; }
        }

        public int totalRows { get; set; }
    }

    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class SitCont1ResponseDTO : _SitContResponseDTO
    {
        public string content { get; set; }
    }

    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class SitCont2ResponseDTO : _SitContResponseDTO
    {
        public string content { get; set; }
    }

    [ComVisible(true), ClassInterface(ClassInterfaceType.None)]
    public class SitContFullResponseDTO : _SitContResponseDTO
    {
        public string content { get; set; }
    }
}
