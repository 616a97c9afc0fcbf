''' <summary>
''' Asks for the proxy user name (optionally DOMAIN\user) and password after the version check
''' failed (funkce.CheckVersion); the caller reads both boxes after OK.
''' </summary>
Public Class ProxyLogin

End Class
