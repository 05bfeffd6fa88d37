Option Explicit On

<Serializable()> _
Public Class SHClass : Inherits ConfigBase

End Class
