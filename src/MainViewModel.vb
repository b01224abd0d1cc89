''' <summary>
''' Holds one nullable number, Value, which is Nothing when unset.
''' </summary>
Public Class MainViewModel

    Public Property Value As Double?

End Class
