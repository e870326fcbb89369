' Stand-in for the Windows speech voice (ProgId SAPI.SPVoice), a host service that is not on this
' machine. AdministerDigiSpanTest creates it with CreateObject and calls nothing on it.
<System.Runtime.InteropServices.ProgId("SAPI.SPVoice")>
Public Class SpVoice
End Class
