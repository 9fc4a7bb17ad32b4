' Missing own code of the product: the message that CLSFW_VBRSOCKET.DataArrival hands on.
<System.Runtime.InteropServices.ComVisible(False)>
Public Class VBRSocketEventArgs
    Inherits FWBOResourceEventArgs
End Class
