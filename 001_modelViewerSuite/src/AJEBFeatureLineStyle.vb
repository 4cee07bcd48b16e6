' Serializable style type used by feature lines and groups; no members.
Imports LANTERIXApi

<Serializable()>
Public Class AJEBFeaturelineStyle

End Class
