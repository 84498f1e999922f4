''' <summary>
''' Empty public class with no members, so instances hold no state.
''' </summary>
Public Class EverySpecialDirectory
End Class
