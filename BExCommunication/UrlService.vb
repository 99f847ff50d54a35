'-Use this enum to decide in case of multiple Urls
Public Enum UrlService

    ''' <summary>
    ''' Zero is the value of an unassigned UrlService, so a field that was never set reads as
    ''' None rather than as a real Url kind.
    ''' </summary>
    None = 0 ' The Urls are empty

    HttpxBExDefault = 1 ' Used whenever the bi documents (broadcasting or url navigation) need to be changed, by default it is a https call
    Http = 2 ' Used whenever the Listcube will be used
    HttpBEx = 3 ' Used whenever the bi documents (broadcasting or url navigation) need to be Checked/Opened/Published (i.e not changed)
    Https = 4 ' Used for the secure connection (so basically the users and the password are transmitted with this url) (i.e for login)
    HttpsBEx = 5 ' same as the above for few components, same as https for all other components
    HttpPortal = 6 ' used only to trace the portal
    WebApplication
    Monitor

End Enum
