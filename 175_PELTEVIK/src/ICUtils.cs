/*
 * COM dispatch interface that pairs a string-to-operations-list deserializer with a
 * single-operation serializer, for late-bound IDispatch callers.
 */
using System.Runtime.InteropServices;
using VO = PELTEVIK;
using TSA = PELTEVIK;
using PELTEVIK.Models.ComInteropDTO;

namespace PELTEVIK
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ICUtils
    {
        OperationsList DeserializeOpListDTO(string serializedList);
        
        string SerializeOperation(OperationMaster operation);
        
    }
}
