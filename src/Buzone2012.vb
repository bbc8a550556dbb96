''' <summary>
''' This class declares no members, so an instance carries no state or behavior.
''' </summary>
Public Class Buzone2012


End Class
