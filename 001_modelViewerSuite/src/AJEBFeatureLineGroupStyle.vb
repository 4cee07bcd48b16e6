' Style type for feature line groups; it holds no data or behaviour.
Imports LANTERIXApi

Public Class AJEBFeatureLineGroupStyle

End Class
