''' <summary>
''' Values of the session's "SiteClosedMode". A session without one compares as 0, which is none of these.
''' </summary>
Public Enum SiteModes
    FullyOpen = 1
End Enum
