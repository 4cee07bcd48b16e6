' Style type for feature line regions, used by AJEBFeatureLineRegion.Style; holds no members.
Imports LANTERIXApi

Public Class AJEBFeatureLineRegionStyle

End Class
